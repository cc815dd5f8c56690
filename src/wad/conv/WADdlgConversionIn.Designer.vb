Namespace Global.com.sap.bi.et.wad.conv

    Partial Public Class WADdlgConversionIn
        Inherits ui.Forms.Form

        Private components As System.ComponentModel.IContainer
        Friend WithEvents lblIn As ui.Forms.Label
        Friend WithEvents lblOut As ui.Forms.Label
        Friend WithEvents txtIn As ui.Forms.TextBox
        Friend WithEvents txtOut As ui.Forms.TextBox
        Friend WithEvents lstMessages As ui.Forms.ListBox
        Friend WithEvents btnOK As ui.Forms.Button
        Friend WithEvents btnCancel As ui.Forms.Button

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.lblIn = New ui.Forms.Label
            Me.lblOut = New ui.Forms.Label
            Me.txtIn = New ui.Forms.TextBox
            Me.txtOut = New ui.Forms.TextBox
            Me.lstMessages = New ui.Forms.ListBox
            Me.btnOK = New ui.Forms.Button
            Me.btnCancel = New ui.Forms.Button
            Me.SuspendLayout()
            '
            'lblIn
            '
            Me.lblIn.Location = New System.Drawing.Point(8, 8)
            Me.lblIn.Name = "lblIn"
            Me.lblIn.Size = New System.Drawing.Size(380, 18)
            Me.lblIn.Text = "JSP Template"
            '
            'lblOut
            '
            Me.lblOut.Location = New System.Drawing.Point(396, 8)
            Me.lblOut.Name = "lblOut"
            Me.lblOut.Size = New System.Drawing.Size(380, 18)
            Me.lblOut.Text = "Converted Web Template"
            '
            'txtIn
            '
            Me.txtIn.Location = New System.Drawing.Point(8, 28)
            Me.txtIn.Multiline = True
            Me.txtIn.Name = "txtIn"
            Me.txtIn.ReadOnly = True
            Me.txtIn.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.txtIn.Size = New System.Drawing.Size(380, 360)
            Me.txtIn.TabIndex = 0
            Me.txtIn.WordWrap = False
            '
            'txtOut
            '
            Me.txtOut.Location = New System.Drawing.Point(396, 28)
            Me.txtOut.Multiline = True
            Me.txtOut.Name = "txtOut"
            Me.txtOut.ReadOnly = True
            Me.txtOut.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.txtOut.Size = New System.Drawing.Size(380, 360)
            Me.txtOut.TabIndex = 1
            Me.txtOut.WordWrap = False
            '
            'lstMessages
            '
            Me.lstMessages.HorizontalScrollbar = True
            Me.lstMessages.Location = New System.Drawing.Point(8, 396)
            Me.lstMessages.Name = "lstMessages"
            Me.lstMessages.Size = New System.Drawing.Size(768, 95)
            Me.lstMessages.TabIndex = 2
            '
            'btnOK
            '
            Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.btnOK.Location = New System.Drawing.Point(596, 500)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(88, 24)
            Me.btnOK.TabIndex = 3
            Me.btnOK.Text = "OK"
            '
            'btnCancel
            '
            Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.btnCancel.Location = New System.Drawing.Point(688, 500)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(88, 24)
            Me.btnCancel.TabIndex = 4
            Me.btnCancel.Text = "Cancel"
            '
            'WADdlgConversionIn
            '
            Me.AcceptButton = Me.btnOK
            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New System.Drawing.Size(784, 532)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblIn, Me.lblOut, Me.txtIn, Me.txtOut, Me.lstMessages, Me.btnOK, Me.btnCancel})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "WADdlgConversionIn"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "JSP Conversion"
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
