Imports com.sap.bi.et.wad.wadconst

Partial Class WADctlViewBrowser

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

	Protected WithEvents ocxBrowser As com.sap.bi.et.common.BExHTMLBrowser.BExHTMLBrowser2

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ocxBrowser = New com.sap.bi.et.common.BExHTMLBrowser.BExHTMLBrowser2()
        Me.SuspendLayout()
        '
        'ocxBrowser
        '
        Me.ocxBrowser.AllowDrop = True
        Me.ocxBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxBrowser.Location = New System.Drawing.Point(0, 24)
        Me.ocxBrowser.Name = "ocxBrowser"
        Me.ocxBrowser.Size = New System.Drawing.Size(564, 361)
        Me.ocxBrowser.TabIndex = 0
        Me.ocxBrowser.Text = "RichTextBox1" & Global.Microsoft.VisualBasic.ChrW(10) & "and" & Global.Microsoft.VisualBasic.ChrW(10) & "so " & _
            Global.Microsoft.VisualBasic.ChrW(10) & "on"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ocxBrowser})
        Me.Font = New Font(GlobalConst.Fonts.StandardFontFamily, 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "ctlView"
        Me.Size = New System.Drawing.Size(564, 385)
        Me.ResumeLayout(False)

    End Sub

End Class
