Namespace Global.com.sap.bi.et.wad.wadhtmlediting

   Partial Class WADctlWADHTMLControl
      Inherits Windows.Forms.UserControl

      Public WithEvents AxCWADMXBrowser21 As AxSAPWADMXHTML.AxCWADMXBrowser2

      <DebuggerStepThrough()> Private Sub InitializeComponent()
         Me.AxCWADMXBrowser21 = New AxSAPWADMXHTML.AxCWADMXBrowser2()
         Me.SuspendLayout()
         Me.AxCWADMXBrowser21.Dock = DockStyle.Fill
         Me.AxCWADMXBrowser21.Name = "AxCWADMXBrowser21"
         Me.Controls.Add(Me.AxCWADMXBrowser21)
         Me.Name = "WADctlWADHTMLControl"
         Me.ResumeLayout(False)
      End Sub

      Public Sub New()
         InitializeComponent()
      End Sub

   End Class

End Namespace
