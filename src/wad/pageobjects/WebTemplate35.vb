Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>A 3.x Web template from the server, read for its conversion.</summary>
   Public Class WebTemplate35

      Public ReadOnly TechName As String
      Public ReadOnly TxtLG As String
      Public ReadOnly ValidDocumentText As String

      Public Sub New(ByVal iTechName As String, ByVal iText As String, ByVal iDocumentText As String)
         TechName = iTechName
         TxtLG = iText
         ValidDocumentText = iDocumentText
      End Sub

   End Class

End Namespace
