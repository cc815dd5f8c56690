Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>Where the Web item metadata and its pictures lie (names relative to the program's folder).</summary>
   Public Class WADDirectories

      ''' <summary>The metadata of the Web items in the user's language.</summary>
      Public Const WADMDLANG As String = "mime/wadmd"

      ''' <summary>A file of the metadata (e.g. "MDITEM\X\X_ICON.gif").</summary>
      Public Shared Function WADMDLANGToURN(ByVal iRelativePath As String) As String
         Return WADMDLANG & "/" & iRelativePath.Replace("\"c, "/"c)
      End Function

      ''' <summary>A picture of the metadata's MIME folder (e.g. "STDIMG\unknown.bmp").</summary>
      Public Shared Function WADMDLANGMIMEToURN(ByVal iRelativePath As String) As String
         Return WADMDLANGToURN("mime/" & iRelativePath)
      End Function

   End Class

End Namespace
