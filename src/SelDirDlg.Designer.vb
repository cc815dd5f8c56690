<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class SelDirDlg
#Region "Windows Form Designer generated code "
	Inherits com.sap.bi.et.wad.ui.Forms.Form
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents Drive1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents CancelButton_Renamed As com.sap.bi.et.wad.ui.Forms.Button
	Public WithEvents OKButton As com.sap.bi.et.wad.ui.Forms.Button
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelDirDlg))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.Drive1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
		Me.CancelButton_Renamed = New com.sap.bi.et.wad.ui.Forms.Button
		Me.OKButton = New com.sap.bi.et.wad.ui.Forms.Button
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Select Directory"
		Me.ClientSize = New System.Drawing.Size(402, 254)
		Me.Location = New System.Drawing.Point(184, 250)
		Me.Icon = CType(resources.GetObject("SelDirDlg.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ControlBox = True
		Me.Enabled = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "SelDirDlg"
        Me.Dir1.Size = New System.Drawing.Size(385, 186)
        Me.Dir1.Location = New System.Drawing.Point(8, 32)
        Me.Dir1.TabIndex = 3
        Me.Dir1.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Dir1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Dir1.BackColor = System.Drawing.SystemColors.Window
        Me.Dir1.CausesValidation = True
        Me.Dir1.Enabled = True
        Me.Dir1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dir1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dir1.TabStop = True
        Me.Dir1.Visible = True
        Me.Dir1.Name = "Dir1"
        Me.Drive1.Size = New System.Drawing.Size(385, 21)
        Me.Drive1.Location = New System.Drawing.Point(8, 8)
        Me.Drive1.TabIndex = 2
        Me.Drive1.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Drive1.BackColor = System.Drawing.SystemColors.Window
        Me.Drive1.CausesValidation = True
        Me.Drive1.Enabled = True
        Me.Drive1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Drive1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drive1.TabStop = True
        Me.Drive1.Visible = True
        Me.Drive1.Name = "Drive1"
		Me.CancelButton_Renamed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CancelButton = Me.CancelButton_Renamed
        Me.CancelButton_Renamed.Text = "Cancel"
		Me.CancelButton_Renamed.Size = New System.Drawing.Size(97, 25)
		Me.CancelButton_Renamed.Location = New System.Drawing.Point(296, 224)
		Me.CancelButton_Renamed.TabIndex = 1
		Me.CancelButton_Renamed.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton_Renamed.CausesValidation = True
		Me.CancelButton_Renamed.Enabled = True
		Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelButton_Renamed.TabStop = True
		Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
		Me.OKButton.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OKButton.Text = "OK"
		Me.AcceptButton = Me.OKButton
		Me.OKButton.Size = New System.Drawing.Size(97, 25)
		Me.OKButton.Location = New System.Drawing.Point(192, 224)
		Me.OKButton.TabIndex = 0
		Me.OKButton.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OKButton.BackColor = System.Drawing.SystemColors.Control
		Me.OKButton.CausesValidation = True
		Me.OKButton.Enabled = True
		Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OKButton.TabStop = True
		Me.OKButton.Name = "OKButton"
		Me.Controls.Add(Dir1)
		Me.Controls.Add(Drive1)
		Me.Controls.Add(CancelButton_Renamed)
		Me.Controls.Add(OKButton)
	End Sub
#End Region 
End Class
