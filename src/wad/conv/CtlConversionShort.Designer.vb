Namespace Global.com.sap.bi.et.wad.conv

    Partial Public Class CtlConversionShort
        Inherits ui.Forms.UserControl

        Private components As System.ComponentModel.IContainer
        Friend WithEvents lblStep As ui.Forms.Label
        Friend WithEvents txtMessages As ui.Forms.TextBox

        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.lblStep = New ui.Forms.Label
            Me.txtMessages = New ui.Forms.TextBox
            Me.SuspendLayout()
            '
            'lblStep
            '
            Me.lblStep.Dock = System.Windows.Forms.DockStyle.Top
            Me.lblStep.Name = "lblStep"
            Me.lblStep.Size = New System.Drawing.Size(670, 24)
            Me.lblStep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'txtMessages
            '
            Me.txtMessages.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.txtMessages.Dock = System.Windows.Forms.DockStyle.Fill
            Me.txtMessages.Multiline = True
            Me.txtMessages.Name = "txtMessages"
            Me.txtMessages.ReadOnly = True
            Me.txtMessages.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            '
            'CtlConversionShort
            '
            Me.Controls.Add(Me.txtMessages)
            Me.Controls.Add(Me.lblStep)
            Me.Name = "CtlConversionShort"
            Me.Size = New System.Drawing.Size(670, 120)
            Me.ResumeLayout(False)
        End Sub

    End Class

End Namespace
