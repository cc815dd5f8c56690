Option Explicit On 
Option Strict On
Option Infer Off

Partial Public Class WADpnlItemPane
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents mnuItemEdit As ui.Forms.MenuItem
    Public WithEvents mnuItemDelete As ui.Forms.MenuItem
    Public WithEvents mnuItemDocs As ui.Forms.MenuItem
    Public WithEvents mnuItemSep0 As ui.Forms.MenuItem
    Public WithEvents mnuItemSetProps As ui.Forms.MenuItem
    Public WithEvents mnuItem As ui.Forms.ContextMenu
    Friend WithEvents grpWebItems As Syncfusion.Windows.Forms.Tools.GroupBar
    Friend WithEvents splItemsSplitter As ui.Forms.Splitter
    Friend WithEvents txtItemInformation As ui.Forms.Label
    Public WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtAccessibility As ui.Forms.TextBox

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.toolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuItem = New ui.Forms.ContextMenu
        Me.mnuItemEdit = New ui.Forms.MenuItem
        Me.mnuItemDelete = New ui.Forms.MenuItem
        Me.mnuItemDocs = New ui.Forms.MenuItem
        Me.mnuItemSep0 = New ui.Forms.MenuItem
        Me.mnuItemSetProps = New ui.Forms.MenuItem
        Me.grpWebItems = New Syncfusion.Windows.Forms.Tools.GroupBar
        Me.splItemsSplitter = New ui.Forms.Splitter
        Me.txtItemInformation = New ui.Forms.Label
        Me.txtAccessibility = New ui.Forms.TextBox
        Me.SuspendLayout()
        '
        'mnuItem
        '
        Me.mnuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuItemEdit, Me.mnuItemDelete, Me.mnuItemDocs, Me.mnuItemSep0, Me.mnuItemSetProps})
        '
        'mnuItemEdit
        '
        Me.mnuItemEdit.Index = 0
        Me.mnuItemEdit.Text = "Edit Item"
        '
        'mnuItemDelete
        '
        Me.mnuItemDelete.Index = 1
        Me.mnuItemDelete.Text = "Delete Item"
        '
        'mnuItemDocs
        '
        Me.mnuItemDocs.Index = 2
        Me.mnuItemDocs.Text = "Documents"
        '
        'mnuItemSep0
        '
        Me.mnuItemSep0.Index = 3
        Me.mnuItemSep0.Text = "-"
        '
        'mnuItemSetProps
        '
        Me.mnuItemSetProps.Index = 4
        Me.mnuItemSetProps.Text = "Set properties for template"
        '
        'grpWebItems
        '
        Me.grpWebItems.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.grpWebItems.AllowDrop = True
        Me.grpWebItems.BackColor = System.Drawing.Color.White
        Me.grpWebItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpWebItems.GroupBarItemCursor = System.Windows.Forms.Cursors.Hand
        Me.grpWebItems.Location = New System.Drawing.Point(0, 0)
        Me.grpWebItems.Name = "grpWebItems"
        Me.grpWebItems.SelectedItem = 0
        Me.grpWebItems.Size = New System.Drawing.Size(376, 343)
        Me.grpWebItems.TabIndex = 20100
        Me.grpWebItems.Text = "Item Selection"
        Me.grpWebItems.TextAlign = Syncfusion.Windows.Forms.Tools.TextAlignment.Center
        '
        'splItemsSplitter
        '
        Me.splItemsSplitter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splItemsSplitter.Location = New System.Drawing.Point(0, 343)
        Me.splItemsSplitter.Name = "splItemsSplitter"
        Me.splItemsSplitter.Size = New System.Drawing.Size(376, 2)
        Me.splItemsSplitter.TabIndex = 30010
        Me.splItemsSplitter.TabStop = False
        Me.splItemsSplitter.Visible = False
        '
        'txtItemInformation
        '
        Me.txtItemInformation.BackColor = System.Drawing.Color.White
        Me.txtItemInformation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtItemInformation.Location = New System.Drawing.Point(0, 345)
        Me.txtItemInformation.Name = "txtItemInformation"
        Me.txtItemInformation.Size = New System.Drawing.Size(376, 50)
        Me.txtItemInformation.TabIndex = 40010
        Me.txtItemInformation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtItemInformation.Visible = False
        '
        'txtAccessibility
        '
        Me.txtAccessibility.Location = New System.Drawing.Point(20, 10)
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.ReadOnly = True
        Me.txtAccessibility.Size = New System.Drawing.Size(200, 20)
        Me.txtAccessibility.TabIndex = 20010
        Me.txtAccessibility.Text = "If you want to insert Web items into the active Web Template, use the Insert menu " & Global.Microsoft.VisualBasic.ChrW(46)
        '
        'WADpnlItemPane
        '
        Me.Controls.Add(Me.grpWebItems)
        Me.Controls.Add(Me.splItemsSplitter)
        Me.Controls.Add(Me.txtItemInformation)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WADpnlItemPane"
        Me.Size = New System.Drawing.Size(376, 395)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
