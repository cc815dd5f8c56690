Namespace Global.com.sap.bi.et.common.BExHTMLBrowser

   Partial Class BExHTMLBrowser2
      Inherits Windows.Forms.UserControl

      Friend WithEvents ocxWebBrowser As AxSHDocVw.AxWebBrowser

      <DebuggerStepThrough()> Private Sub InitializeComponent()
         Me.ocxWebBrowser = New AxSHDocVw.AxWebBrowser()
         Me.SuspendLayout()
         Me.ocxWebBrowser.Dock = DockStyle.Fill
         Me.ocxWebBrowser.Name = "ocxWebBrowser"
         Me.Controls.Add(Me.ocxWebBrowser)
         Me.Name = "BExHTMLBrowser2"
         Me.ResumeLayout(False)
      End Sub

      Public Sub New()
         InitializeComponent()
      End Sub

   End Class

End Namespace
