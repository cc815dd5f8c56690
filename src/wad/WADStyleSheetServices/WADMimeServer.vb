Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADStyleSheetServices

   ''' <summary>The server's MIME repository (its folders StyleSheets and Customer/Images) as the picker sees it.</summary>
   Public Class WADMimeServer
      Implements WADBackend.IPublisherLogic

      ''' <summary>Written by the views before their first use of the stylesheet services.</summary>
      Public Shared starter As Boolean

      Public ReadOnly Property Stylesheets() As IEnumerable(Of WebStyleSheet) Implements WADBackend.IPublisherLogic.Stylesheets
         Get
            ' Each read calls RSWAD.MimeList again and builds a new list: one WebStyleSheet per
            ' name in the StyleSheets folder, paired with the URL of MIME/StyleSheets/ followed by
            ' that name.
            Return RSWAD.MimeList("StyleSheets").Select(Function(n) New WebStyleSheet(n, RSWAD.Url("MIME/StyleSheets/" & n, ""))).ToList
         End Get
      End Property

      Public ReadOnly Property gCustomerImages() As Collection Implements WADBackend.IPublisherLogic.gCustomerImages
         Get
            ' A VB Collection, so its items are numbered from 1; it holds only the names from
            ' Customer/Images, not their URLs.
            Dim lImages As New Collection
            For Each lName As String In RSWAD.MimeList("Customer/Images")
               lImages.Add(lName)
            Next
            Return lImages
         End Get
      End Property

      Public ReadOnly Property gCSSPreviewTemplate() As String Implements WADBackend.IPublisherLogic.gCSSPreviewTemplate
         Get
            ' The page links the marker ###STYLESHEET### in place of a stylesheet address, then
            ' shows a heading, a paragraph and a one-cell table, each text taken from
            ' WADR3Text.WADText by its key with the English text alongside.
            Return "<html><head><link rel=""stylesheet"" type=""text/css"" href=""###STYLESHEET###""/></head><body>" &
                   "<h1>" & WADR3Text.WADText("B03", "Heading") & "</h1><p>" & WADR3Text.WADText("B04", "Text in the stylesheet's look.") & "</p>" &
                   "<table border=""1""><tr><th>" & WADR3Text.WADText("B05", "Column") & "</th></tr><tr><td>1</td></tr></table></body></html>"
         End Get
      End Property

   End Class

End Namespace
