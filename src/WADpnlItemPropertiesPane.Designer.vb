Imports System.Resources
Imports System.ComponentModel
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.ui.Controls

Partial Class WADpnlItemPropertiesPane
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ocxPropTab = New com.sap.bi.et.wad.ui.Forms.TabControl
        Me.tbpGeneral = New com.sap.bi.et.wad.ui.Forms.TabPage
        Me.ctlItemPropGeneral = New com.sap.bi.et.wad.man.WADctlItemGeneralProperties
        Me.ctlTemplateProps = New com.sap.bi.et.wad.man.WADctlWebTemplatePropertiesGeneral
        Me.tbpItem = New com.sap.bi.et.wad.ui.Forms.TabPage
        Me.ctlPropertyTableForm = New com.sap.bi.et.wad.man.WADctlItemPropertyTable
        Me.cmbItemTags = New com.sap.bi.et.wad.ui.Controls.BExImageListBox
        Me.btnRename = New com.sap.bi.et.wad.ui.Forms.Button
        Me.ocxPropTab.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        Me.tbpItem.SuspendLayout()
        Me.SuspendLayout()
        '
        'ocxPropTab
        '
        Me.ocxPropTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ocxPropTab.Controls.Add(Me.tbpGeneral)
        Me.ocxPropTab.Controls.Add(Me.tbpItem)
        Me.ocxPropTab.Location = New System.Drawing.Point(0, 25)
        Me.ocxPropTab.Name = "ocxPropTab"
        Me.ocxPropTab.SelectedIndex = 0
        Me.ocxPropTab.Size = New System.Drawing.Size(200, 295)
        Me.ocxPropTab.TabIndex = 92
        '
        'tbpGeneral
        '
        Me.tbpGeneral.Controls.Add(Me.ctlItemPropGeneral)
        Me.tbpGeneral.Controls.Add(Me.ctlTemplateProps)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Size = New System.Drawing.Size(192, 269)
        Me.tbpGeneral.TabIndex = 90
        Me.tbpGeneral.Text = "General"
        '
        'ctlItemPropGeneral
        '
        Me.ctlItemPropGeneral.BackColor = System.Drawing.SystemColors.Window
        Me.ctlItemPropGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlItemPropGeneral.Location = New System.Drawing.Point(0, 0)
        Me.ctlItemPropGeneral.Name = "ctlItemPropGeneral"
        Me.ctlItemPropGeneral.Size = New System.Drawing.Size(192, 269)
        Me.ctlItemPropGeneral.TabIndex = 92
        '
        'ctlTemplateProps
        '
        Me.ctlTemplateProps.BackColor = System.Drawing.SystemColors.Window
        Me.ctlTemplateProps.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlTemplateProps.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlTemplateProps.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTemplateProps.Location = New System.Drawing.Point(0, 0)
        Me.ctlTemplateProps.MyTemplate = Nothing
        Me.ctlTemplateProps.Name = "ctlTemplateProps"
        Me.ctlTemplateProps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlTemplateProps.Size = New System.Drawing.Size(192, 269)
        Me.ctlTemplateProps.TabIndex = 93
        '
        'tbpItem
        '
        Me.tbpItem.Controls.Add(Me.ctlPropertyTableForm)
        Me.tbpItem.Location = New System.Drawing.Point(4, 22)
        Me.tbpItem.Name = "tbpItem"
        Me.tbpItem.Size = New System.Drawing.Size(192, 269)
        Me.tbpItem.TabIndex = 94
        Me.tbpItem.Text = "Web Template Properties"
        '
        'ctlPropertyTableForm
        '
        Me.ctlPropertyTableForm.ActWebItemTag = Nothing
        Me.ctlPropertyTableForm.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlPropertyTableForm.AutoScroll = True
        Me.ctlPropertyTableForm.BackColor = System.Drawing.Color.White
        Me.ctlPropertyTableForm.Location = New System.Drawing.Point(0, 0)
        Me.ctlPropertyTableForm.MyTemplate = Nothing
        Me.ctlPropertyTableForm.Name = "ctlPropertyTableForm"
        Me.ctlPropertyTableForm.Size = New System.Drawing.Size(192, 269)
        Me.ctlPropertyTableForm.TabIndex = 95
        '
        'cmbItemTags
        '
        Me.cmbItemTags.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbItemTags.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbItemTags.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbItemTags.ItemHeight = 14
        Me.cmbItemTags.Location = New System.Drawing.Point(1, 1)
        Me.cmbItemTags.Name = "cmbItemTags"
        Me.cmbItemTags.Size = New System.Drawing.Size(174, 20)
        Me.cmbItemTags.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cmbItemTags, "Web Items List")
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.WindowsXP
        Me.btnRename.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnRename.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRename.Location = New System.Drawing.Point(175, 1)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(24, 20)
        Me.btnRename.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnRename, "Rename Web Item")
        Me.btnRename.UseVisualStyle = True
        '
        'WADpnlItemPropertiesPane
        '
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.cmbItemTags)
        Me.Controls.Add(Me.ocxPropTab)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 20)
        Me.Name = "WADpnlItemPropertiesPane"
        Me.Size = New System.Drawing.Size(200, 320)
        Me.ocxPropTab.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.tbpItem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ocxPropTab As com.sap.bi.et.wad.ui.Forms.TabControl
    Friend WithEvents ctlTemplateProps As com.sap.bi.et.wad.man.WADctlWebTemplatePropertiesGeneral
    Friend WithEvents tbpGeneral As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents tbpItem As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents ctlPropertyTableForm As com.sap.bi.et.wad.man.WADctlItemPropertyTable
    Public WithEvents cmbItemTags As com.sap.bi.et.wad.ui.Controls.BExImageListBox
    Friend WithEvents ctlItemPropGeneral As com.sap.bi.et.wad.man.WADctlItemGeneralProperties
    Friend WithEvents btnRename As com.sap.bi.et.wad.ui.Forms.Button

End Class
