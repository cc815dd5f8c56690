Namespace Global.com.sap.bi.et.wad.conv

    Partial Public Class WADctlConversionVerbose
        Inherits ui.Forms.UserControl

        Private components As System.ComponentModel.IContainer
        Friend WithEvents btnConvert As ui.Forms.Button
        Friend WithEvents txtInput As ui.Forms.TextBox
        Friend WithEvents txtOutput As ui.Forms.TextBox
        Friend WithEvents lstMessages As ui.Forms.ListBox

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.btnConvert = New ui.Forms.Button
            Me.txtInput = New ui.Forms.TextBox
            Me.txtOutput = New ui.Forms.TextBox
            Me.lstMessages = New ui.Forms.ListBox
            Me.SuspendLayout()
            '
            'btnConvert
            '
            Me.btnConvert.Location = New System.Drawing.Point(4, 4)
            Me.btnConvert.Name = "btnConvert"
            Me.btnConvert.Size = New System.Drawing.Size(120, 22)
            Me.btnConvert.Text = "Convert"
            '
            'txtInput
            '
            Me.txtInput.Location = New System.Drawing.Point(4, 30)
            Me.txtInput.Multiline = True
            Me.txtInput.Name = "txtInput"
            Me.txtInput.ReadOnly = True
            Me.txtInput.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.txtInput.Size = New System.Drawing.Size(330, 300)
            Me.txtInput.WordWrap = False
            '
            'txtOutput
            '
            Me.txtOutput.Location = New System.Drawing.Point(340, 30)
            Me.txtOutput.Multiline = True
            Me.txtOutput.Name = "txtOutput"
            Me.txtOutput.ReadOnly = True
            Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.txtOutput.Size = New System.Drawing.Size(330, 300)
            Me.txtOutput.WordWrap = False
            '
            'lstMessages
            '
            Me.lstMessages.HorizontalScrollbar = True
            Me.lstMessages.Location = New System.Drawing.Point(4, 336)
            Me.lstMessages.Name = "lstMessages"
            Me.lstMessages.Size = New System.Drawing.Size(666, 120)
            '
            'WADctlConversionVerbose
            '
            Me.Controls.Add(Me.btnConvert)
            Me.Controls.Add(Me.txtInput)
            Me.Controls.Add(Me.txtOutput)
            Me.Controls.Add(Me.lstMessages)
            Me.Name = "WADctlConversionVerbose"
            Me.Size = New System.Drawing.Size(674, 460)
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
