Imports com.sap.bi.et.wad.wadconst

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class WADRenameItemForm
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnOK As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnDelete As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents txtDPName As com.sap.bi.et.common.BExControls.BExBCTextBox
    Friend WithEvents lblOldName As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents txtOldName As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Friend WithEvents lblNewName As com.sap.bi.et.wad.ui.Forms.Label


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.txtDPName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblOldName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnDelete = New com.sap.bi.et.wad.ui.Forms.Button
        Me.txtOldName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.lblNewName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(375, 66)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(307, 66)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(64, 24)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "&OK"
        '
        'txtDPName
        '
        Me.txtDPName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDPName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtDPName.Charlist = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
        Me.txtDPName.InitReg = ""
        Me.txtDPName.Location = New System.Drawing.Point(104, 32)
        Me.txtDPName.MaxLength = 32
        Me.txtDPName.Name = "txtDPName"
        Me.txtDPName.RegKeyAppKey = ""
        Me.txtDPName.RegKeyValueKey = ""
        Me.txtDPName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.[Nothing]
        Me.txtDPName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.alphanumAndSpace
        Me.txtDPName.Size = New System.Drawing.Size(335, 20)
        Me.txtDPName.TabIndex = 15
        Me.txtDPName.Text = ""
        '
        'lblOldName
        '
        Me.lblOldName.Location = New System.Drawing.Point(8, 8)
        Me.lblOldName.Name = "lblOldName"
        Me.lblOldName.Size = New System.Drawing.Size(88, 16)
        Me.lblOldName.TabIndex = 18
        Me.lblOldName.Text = "old description"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(8, 65)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(64, 24)
        Me.btnDelete.TabIndex = 19
        Me.btnDelete.Text = "&Delete"
        '
        'txtOldName
        '
        Me.txtOldName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOldName.BackColor = System.Drawing.SystemColors.InactiveBorder
        CType(Me.txtOldName, com.sap.bi.et.common.BExControls.BExBCTextBox).Charlist = ""
        Me.txtOldName.Enabled = False
        Me.txtOldName.ForeColor = System.Drawing.Color.Red
        CType(Me.txtOldName, com.sap.bi.et.common.BExControls.BExBCTextBox).InitReg = "OLDNAME"
        Me.txtOldName.Location = New System.Drawing.Point(104, 8)
        Me.txtOldName.MaxLength = 32
        Me.txtOldName.Name = "txtOldName"
        CType(Me.txtOldName, com.sap.bi.et.common.BExControls.BExBCTextBox).RegKeyAppKey = ""
        CType(Me.txtOldName, com.sap.bi.et.common.BExControls.BExBCTextBox).RegKeyValueKey = ""
        CType(Me.txtOldName, com.sap.bi.et.common.BExControls.BExBCTextBox).RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.[Nothing]
        CType(Me.txtOldName, com.sap.bi.et.common.BExControls.BExBCTextBox).RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.cAnyTextRE
        Me.txtOldName.Size = New System.Drawing.Size(335, 20)
        Me.txtOldName.TabIndex = 21
        Me.txtOldName.Text = "OLDNAME"
        '
        'lblNewName
        '
        Me.lblNewName.Location = New System.Drawing.Point(8, 32)
        Me.lblNewName.Name = "lblNewName"
        Me.lblNewName.Size = New System.Drawing.Size(80, 16)
        Me.lblNewName.TabIndex = 23
        Me.lblNewName.Text = "new description"
        '
        'WADRenameForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(442, 94)
        Me.Controls.Add(Me.lblNewName)
        Me.Controls.Add(Me.txtOldName)
        Me.Controls.Add(Me.txtDPName)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lblOldName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WADRenameForm"
        Me.Text = "Alter description of library ABC"
        Me.ResumeLayout(False)

    End Sub
End Class
