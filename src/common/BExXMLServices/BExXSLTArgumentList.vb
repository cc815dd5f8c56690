Namespace Global.com.sap.bi.et.common.BExXMLServices

   ''' <summary>XSLT parameters, among them files that the rule reads (passed as their full path).</summary>
   Public Class BExXSLTArgumentList
      Inherits Xml.Xsl.XsltArgumentList

      Public Sub AddFileParam(ByVal iName As String, ByVal iFileName As String)
         AddParam(iName, "", New Uri(BExFileServices.ResolveFilename(iFileName)).AbsoluteUri)
      End Sub

   End Class

End Namespace
