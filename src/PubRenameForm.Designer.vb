Partial Friend Class PubRenameForm

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdCancel As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents cmdOK As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents edtOldDesc As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents edtName As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents edtNewDesc As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents lblName As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents lblNewDesc As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents lblOldDesc As com.sap.bi.et.wad.ui.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PubRenameForm))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.cmdCancel = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.cmdOK = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.edtOldDesc = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.edtName = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.edtNewDesc = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.lblName = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblNewDesc = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblOldDesc = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.Text = "Change Object Description"
        Me.ClientSize = New System.Drawing.Size(312, 129)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Icon = CType(resources.GetObject("PubRenameForm.Icon"), System.Drawing.Icon)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "PubRenameForm"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CancelButton = Me.cmdCancel
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.Size = New System.Drawing.Size(89, 25)
        Me.cmdCancel.Location = New System.Drawing.Point(216, 96)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = True
        Me.cmdCancel.Enabled = True
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.TabStop = True
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdOK.Text = "Save"
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.Size = New System.Drawing.Size(89, 25)
        Me.cmdOK.Location = New System.Drawing.Point(112, 96)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.CausesValidation = True
        Me.cmdOK.Enabled = True
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.TabStop = True
        Me.cmdOK.Name = "cmdOK"
        Me.edtOldDesc.AutoSize = False
        Me.edtOldDesc.BackColor = System.Drawing.SystemColors.Control
        Me.edtOldDesc.Size = New System.Drawing.Size(185, 21)
        Me.edtOldDesc.Location = New System.Drawing.Point(120, 40)
        Me.edtOldDesc.ReadOnly = True
        Me.edtOldDesc.TabIndex = 5
        Me.edtOldDesc.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtOldDesc.AcceptsReturn = True
        Me.edtOldDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.edtOldDesc.CausesValidation = True
        Me.edtOldDesc.Enabled = True
        Me.edtOldDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtOldDesc.HideSelection = True
        Me.edtOldDesc.MaxLength = 0
        Me.edtOldDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtOldDesc.Multiline = False
        Me.edtOldDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtOldDesc.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.edtOldDesc.TabStop = True
        Me.edtOldDesc.Visible = True
        Me.edtOldDesc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edtOldDesc.Name = "edtOldDesc"
        Me.edtName.AutoSize = False
        Me.edtName.BackColor = System.Drawing.SystemColors.Control
        Me.edtName.Size = New System.Drawing.Size(185, 21)
        Me.edtName.Location = New System.Drawing.Point(120, 8)
        Me.edtName.ReadOnly = True
        Me.edtName.TabIndex = 4
        Me.edtName.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtName.AcceptsReturn = True
        Me.edtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.edtName.CausesValidation = True
        Me.edtName.Enabled = True
        Me.edtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtName.HideSelection = True
        Me.edtName.MaxLength = 0
        Me.edtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtName.Multiline = False
        Me.edtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.edtName.TabStop = True
        Me.edtName.Visible = True
        Me.edtName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edtName.Name = "edtName"
        Me.edtNewDesc.AutoSize = False
        Me.edtNewDesc.Size = New System.Drawing.Size(185, 21)
        Me.edtNewDesc.Location = New System.Drawing.Point(120, 64)
        Me.edtNewDesc.TabIndex = 2
        Me.edtNewDesc.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtNewDesc.AcceptsReturn = True
        Me.edtNewDesc.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.edtNewDesc.BackColor = System.Drawing.SystemColors.Window
        Me.edtNewDesc.CausesValidation = True
        Me.edtNewDesc.Enabled = True
        Me.edtNewDesc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtNewDesc.HideSelection = True
        Me.edtNewDesc.ReadOnly = False
        Me.edtNewDesc.MaxLength = 0
        Me.edtNewDesc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtNewDesc.Multiline = False
        Me.edtNewDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtNewDesc.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.edtNewDesc.TabStop = True
        Me.edtNewDesc.Visible = True
        Me.edtNewDesc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.edtNewDesc.Name = "edtNewDesc"
        Me.lblName.Text = "Name"
        Me.lblName.Size = New System.Drawing.Size(113, 17)
        Me.lblName.Location = New System.Drawing.Point(8, 10)
        Me.lblName.TabIndex = 3
        Me.lblName.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblName.BackColor = System.Drawing.SystemColors.Control
        Me.lblName.Enabled = True
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.UseMnemonic = True
        Me.lblName.Visible = True
        Me.lblName.AutoSize = False
        Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblName.Name = "lblName"
        Me.lblNewDesc.Text = "New description"
        Me.lblNewDesc.Size = New System.Drawing.Size(113, 17)
        Me.lblNewDesc.Location = New System.Drawing.Point(8, 67)
        Me.lblNewDesc.TabIndex = 1
        Me.lblNewDesc.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewDesc.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblNewDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblNewDesc.Enabled = True
        Me.lblNewDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNewDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNewDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNewDesc.UseMnemonic = True
        Me.lblNewDesc.Visible = True
        Me.lblNewDesc.AutoSize = False
        Me.lblNewDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblNewDesc.Name = "lblNewDesc"
        Me.lblOldDesc.Text = "Old description"
        Me.lblOldDesc.Size = New System.Drawing.Size(113, 17)
        Me.lblOldDesc.Location = New System.Drawing.Point(8, 42)
        Me.lblOldDesc.TabIndex = 0
        Me.lblOldDesc.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOldDesc.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblOldDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblOldDesc.Enabled = True
        Me.lblOldDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOldDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOldDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOldDesc.UseMnemonic = True
        Me.lblOldDesc.Visible = True
        Me.lblOldDesc.AutoSize = False
        Me.lblOldDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblOldDesc.Name = "lblOldDesc"
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(edtOldDesc)
        Me.Controls.Add(edtName)
        Me.Controls.Add(edtNewDesc)
        Me.Controls.Add(lblName)
        Me.Controls.Add(lblNewDesc)
        Me.Controls.Add(lblOldDesc)
    End Sub
End Class
