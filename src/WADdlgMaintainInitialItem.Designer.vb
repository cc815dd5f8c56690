<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class WADdlgMaintainInitialItem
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnOK As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents lblName2 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents btnDelete As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents txtName As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Friend WithEvents ctlDPAssignment As WADctlWADDPAssignmentComboNewButton
    Friend WithEvents lblAssignDP As com.sap.bi.et.wad.ui.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgMaintainInitialItem))
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.lblName2 = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnDelete = New com.sap.bi.et.wad.ui.Forms.Button
        Me.ctlDPAssignment = New WADctlWADDPAssignmentComboNewButton
        Me.lblAssignDP = New com.sap.bi.et.wad.ui.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(312, 88)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(232, 88)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Size = New System.Drawing.Size(64, 24)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "&OK"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoSize = False
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Charlist = ""
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.InitReg = "Text1"
        Me.txtName.Location = New System.Drawing.Point(72, 8)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RegKeyAppKey = ""
        Me.txtName.RegKeyValueKey = ""
        Me.txtName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.Custom
        Me.txtName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Custom
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(304, 19)
        Me.txtName.TabIndex = 21
        Me.txtName.Text = "Text1"
        Me.ToolTip1.SetToolTip(Me.txtName, "The Technical Name of the Item, must be unique within Template")
        '
        'lblName2
        '
        Me.lblName2.Location = New System.Drawing.Point(8, 8)
        Me.lblName2.Name = "lblName2"
        Me.lblName2.Size = New System.Drawing.Size(48, 16)
        Me.lblName2.TabIndex = 18
        Me.lblName2.Text = "Name"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(8, 88)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(64, 24)
        Me.btnDelete.TabIndex = 19
        Me.btnDelete.Text = "&Delete"
        '
        'ctlDPAssignment
        '
        Me.ctlDPAssignment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDPAssignment.Location = New System.Drawing.Point(128, 48)
        Me.ctlDPAssignment.Name = "ctlDPAssignment"
        Me.ctlDPAssignment.Size = New System.Drawing.Size(248, 24)
        Me.ctlDPAssignment.TabIndex = 22
        '
        'lblAssignDP
        '
        Me.lblAssignDP.Location = New System.Drawing.Point(8, 48)
        Me.lblAssignDP.Name = "lblAssignDP"
        Me.lblAssignDP.Size = New System.Drawing.Size(112, 24)
        Me.lblAssignDP.TabIndex = 23
        Me.lblAssignDP.Text = "Assign Dataprovider"
        '
        'WADdlgMaintainInitialItem
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 117)
        Me.Controls.Add(Me.lblAssignDP)
        Me.Controls.Add(Me.ctlDPAssignment)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lblName2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtName)
        Me.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaintainInitialItem"
        Me.Text = "New Item"
        Me.ResumeLayout(False)

    End Sub

End Class
