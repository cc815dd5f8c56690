Imports com.sap.bi.et.common

Partial Class WADpnlReusableWebItemPane

    Public WithEvents mnuItem As com.sap.bi.et.wad.ui.Forms.ContextMenu
    Public WithEvents mnuItemOpen As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemClose As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemSep1 As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemRename As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemSep2 As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemPublish As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemEdit As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemDelete As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemDocs As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents mnuItemSetProps As com.sap.bi.et.wad.ui.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ocxLibraryItemTree As XSAPC1TreeSimple
    Public WithEvents rtfDescription As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents Label1 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents mnuItemSep3 As com.sap.bi.et.wad.ui.Forms.MenuItem
    Friend WithEvents mnuSep4 As com.sap.bi.et.wad.ui.Forms.MenuItem
    Public WithEvents ocxSplitter As com.sap.bi.et.wad.ui.Forms.Splitter

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New com.sap.bi.et.wad.ui.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuItem = New com.sap.bi.et.wad.ui.Forms.ContextMenu
        Me.mnuItemOpen = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemClose = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemSep1 = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemRename = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemEdit = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemDocs = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuSep4 = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemDelete = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemPublish = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemSep3 = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuItemSetProps = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.rtfDescription = New com.sap.bi.et.wad.ui.Forms.Label
        Me.ocxLibraryItemTree = New XSAPC1TreeSimple
        Me.ocxSplitter = New com.sap.bi.et.wad.ui.Forms.Splitter
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Bisque
        Me.Label1.Location = New System.Drawing.Point(32, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(4, 4)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mnuItem
        '
        Me.mnuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemOpen, Me.mnuItemClose, Me.mnuItemSep1, Me.mnuItemRename, Me.mnuItemEdit, Me.mnuItemDocs, Me.mnuSep4, Me.mnuItemDelete, Me.mnuItemPublish, Me.mnuItemSep3, Me.mnuItemSetProps})
        '
        'mnuItemOpen
        '
        Me.mnuItemOpen.Index = 0
        Me.mnuItemOpen.Text = "Open Item"
        '
        'mnuItemClose
        '
        Me.mnuItemClose.Index = 1
        Me.mnuItemClose.Text = "Close Item"
        '
        'mnuItemSep1
        '
        Me.mnuItemSep1.Index = 2
        Me.mnuItemSep1.Text = "-"
        '
        'mnuItemRename
        '
        Me.mnuItemRename.Index = 3
        Me.mnuItemRename.Text = "Change description"
        '
        'mnuItemEdit
        '
        Me.mnuItemEdit.Index = 4
        Me.mnuItemEdit.Text = "Edit Item"
        '
        'mnuItemDocs
        '
        Me.mnuItemDocs.Index = 5
        Me.mnuItemDocs.Text = "Documents"
        '
        'mnuSep4
        '
        Me.mnuSep4.Index = 6
        Me.mnuSep4.Text = "-"
        '
        'mnuItemDelete
        '
        Me.mnuItemDelete.Index = 7
        Me.mnuItemDelete.Text = "Delete Item"
        '
        'mnuItemPublish
        '
        Me.mnuItemPublish.Index = 8
        Me.mnuItemPublish.Text = "Publish Item into Role"
        '
        'mnuItemSep3
        '
        Me.mnuItemSep3.Index = 9
        Me.mnuItemSep3.Text = "-"
        '
        'mnuItemSetProps
        '
        Me.mnuItemSetProps.Index = 10
        Me.mnuItemSetProps.Text = "Set properties for template"
        '
        'rtfDescription
        '
        Me.rtfDescription.BackColor = System.Drawing.SystemColors.Control
        Me.rtfDescription.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.rtfDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.rtfDescription.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtfDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rtfDescription.Location = New System.Drawing.Point(0, 250)
        Me.rtfDescription.Name = "rtfDescription"
        Me.rtfDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rtfDescription.Size = New System.Drawing.Size(320, 145)
        Me.rtfDescription.TabIndex = 6
        Me.rtfDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rtfDescription.Visible = False
        '
        'ocxLibraryItemTree
        '
        Me.ocxLibraryItemTree.AllowEditing = False
        Me.ocxLibraryItemTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ocxLibraryItemTree.BuildUpMode = CType(0, com.sap.bi.et.common.BExTree.BExTreeConst.BuildupMode)
        Me.ocxLibraryItemTree.ExtendLastCol = True
        Me.ocxLibraryItemTree.HasHeader = True
        Me.ocxLibraryItemTree.HierarchyColumnIndex = -1
        Me.ocxLibraryItemTree.HierarchyColumnName = Nothing
        Me.ocxLibraryItemTree.HierarchyHeaderWidth = 0
        Me.ocxLibraryItemTree.ImageIndex = -1
        Me.ocxLibraryItemTree.Location = New System.Drawing.Point(0, 0)
        Me.ocxLibraryItemTree.Name = "ocxLibraryItemTree"
        Me.ocxLibraryItemTree.ScreenUpdate = False
        Me.ocxLibraryItemTree.SelectedImageIndex = -1
        Me.ocxLibraryItemTree.SelectionMode = CType(1, com.sap.bi.et.common.BExTree.BExTreeConst.SelectionMode)
        Me.ocxLibraryItemTree.SetColNumber = 1
        Me.ocxLibraryItemTree.Size = New System.Drawing.Size(320, 395)
        Me.ocxLibraryItemTree.SortColName = Nothing
        Me.ocxLibraryItemTree.TabIndex = 7
        Me.ocxLibraryItemTree.WithHeader = True
        '
        'ocxSplitter
        '
        Me.ocxSplitter.Dock = System.Windows.Forms.DockStyle.Top
        Me.ocxSplitter.Location = New System.Drawing.Point(0, 0)
        Me.ocxSplitter.Name = "ocxSplitter"
        Me.ocxSplitter.Size = New System.Drawing.Size(320, 2)
        Me.ocxSplitter.TabIndex = 1
        '
        'WADpnlReusableWebItemPane
        '
        Me.Controls.Add(Me.rtfDescription)
        Me.Controls.Add(Me.ocxSplitter)
        Me.Controls.Add(Me.ocxLibraryItemTree)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WADpnlReusableWebItemPane"
        Me.Size = New System.Drawing.Size(320, 395)
        Me.ResumeLayout(False)

    End Sub

End Class
