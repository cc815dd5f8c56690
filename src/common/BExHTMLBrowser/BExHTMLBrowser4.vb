Namespace Global.com.sap.bi.et.common.BExHTMLBrowser

   ''' <summary>The browser as the template window hands it to the main window's toolbar.</summary>
   Public Class BExHTMLBrowser4
      Inherits BExHTMLBrowser2
   End Class

End Namespace
