Namespace Global.com.sap.bi.et.wad.conv.T32T

   ''' <summary>
   ''' Converts a 3.x Web template (HTML with object tags for data providers and items) into BISP
   ''' text by mime/wadmd/conv/T32T.xslt.
   ''' </summary>
   Public Class T32TConverterIn10
      Inherits WADConverterIn10

      Protected Overrides ReadOnly Property XSLTName() As String
         Get
            Return "mime/wadmd/conv/T32T.xslt"
         End Get
      End Property

      Protected Overrides Function PrepareXML(ByVal iText As String) As String
         Return ParseToXHTML(iText)
      End Function

   End Class

End Namespace
