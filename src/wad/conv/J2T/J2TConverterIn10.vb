Imports System.Text.RegularExpressions
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.conv.J2T

   ''' <summary>
   ''' Converts a JSP template (page directives, scriptlets and bi: tags, also written short as
   ''' bi:TYPE with bi:PARAMETER children) into BISP text by mime/wadmd/conv/J2T.xslt.
   ''' </summary>
   Public Class J2TConverterIn10
      Inherits WADConverterIn10

      Protected Overrides ReadOnly Property XSLTName() As String
         Get
            Return "mime/wadmd/conv/J2T.xslt"
         End Get
      End Property

      ''' <summary>
      ''' The JSP parts become elements of the JSP page's XML form (jsp:directive.X, jsp:expression,
      ''' jsp:scriptlet, comments), the rest is made well-formed, all under a jsp:root that declares
      ''' the jsp and bi prefixes.
      ''' </summary>
      Protected Overrides Function PrepareXML(ByVal iText As String) As String
         Dim lText As String = Regex.Replace(iText, "<%--(.*?)--%>", "<!--$1-->", RegexOptions.Singleline)
         lText = Regex.Replace(lText, "<%@\s*([\w.]+)(.*?)%>", "<jsp:directive.$1$2/>", RegexOptions.Singleline)
         lText = Regex.Replace(lText, "<%(=?)(.*?)%>", Function(m) String.Format("<jsp:{0}>{1}</jsp:{0}>", If(m.Groups(1).Value = "=", "expression", "scriptlet"), Security.SecurityElement.Escape(m.Groups(2).Value)), RegexOptions.Singleline)
         Dim lOpen As Integer = lText.IndexOf("<%")
         If lOpen >= 0 Then Throw New FormatException(WADR3Text.WADText("CONV_JSP_OPEN", "A JSP part is not closed with %>: &1", lText.Substring(lOpen, Math.Min(40, lText.Length - lOpen))))
         Return ParseToXHTML("<jsp:root xmlns:jsp=""http://java.sun.com/JSP/Page"" xmlns:bi=""" & BINamespaceManager.cBINamespace & """>" & lText & "</jsp:root>")
      End Function

   End Class

End Namespace
