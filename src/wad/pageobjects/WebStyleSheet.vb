Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>A stylesheet of the server's MIME repository: its file name and URL.</summary>
   Public Class WebStyleSheet

      Public ReadOnly Name As String
      Public ReadOnly URL As String

      Public Sub New(ByVal iName As String, ByVal iURL As String)
         Name = iName
         URL = iURL
      End Sub

   End Class

End Namespace
