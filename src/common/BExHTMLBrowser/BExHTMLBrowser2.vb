Namespace Global.com.sap.bi.et.common.BExHTMLBrowser

   ''' <summary>The program's embedded browser: shows a page by its URL and hands out its document.</summary>
   Public Class BExHTMLBrowser2

      Public Event DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent)

      ''' <summary>The server connection the pages come from (Nothing for local pages).</summary>
      Public Property SAPConnection() As Communication.BExSAPConnection

      ''' <summary>The page's document (mshtml); Nothing before the first navigation.</summary>
      Public ReadOnly Property Document() As Object
         Get
            Return ocxWebBrowser.Document
         End Get
      End Property

      Public Sub Navigate(ByVal iURL As String)
         ocxWebBrowser.Navigate(iURL)
      End Sub

      Private Sub ocxWebBrowser_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles ocxWebBrowser.DocumentComplete
         RaiseEvent DocumentComplete(Me, e)
      End Sub

      ''' <summary>Keys pressed in the page count as pressed in the browser.</summary>
      Private Sub ocxWebBrowser_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles ocxWebBrowser.KeyDown
         OnKeyDown(e)
      End Sub

   End Class

End Namespace
