Imports System.Text.RegularExpressions

Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>
   ''' Character entities around the parser: HTML's named entities are unknown to XML, so the text
   ''' takes numeric ones; characters beyond ASCII are written as entities where the text is compared.
   ''' </summary>
   Public Class WADHTMLEntities

      Private Shared ReadOnly cXMLEntities() As String = {"amp", "lt", "gt", "quot", "apos"}

      ''' <summary>Named entities other than XML's own become numeric ones (&amp;nbsp; gives &amp;#160;).</summary>
      Public Shared Function HTMLEntities2UnicodeEntities(ByVal iText As String) As String
         Return Regex.Replace(iText, "&([A-Za-z][A-Za-z0-9]*);",
            Function(m)
               If Array.IndexOf(cXMLEntities, m.Groups(1).Value) >= 0 Then Return m.Value
               Dim lChar As String = Net.WebUtility.HtmlDecode(m.Value)
               If lChar = m.Value Then Return m.Value
               Return "&#" & Char.ConvertToUtf32(lChar, 0).ToString & ";"
            End Function)
      End Function

      Public Shared Function UCChars2UCEntities(ByVal iText As String) As String
         If iText Is Nothing Then Return Nothing
         Return Regex.Replace(iText, "[^\u0000-\u007F]", Function(m) "&#" & AscW(m.Value(0)).ToString & ";")
      End Function

      Public Shared Function CleanseParseInputRTF(ByVal iText As String) As String
         Return HTMLEntities2UnicodeEntities(iText)
      End Function

      Public Shared Function CleanseParseInputHTML(ByVal iText As String) As String
         Return HTMLEntities2UnicodeEntities(iText)
      End Function

      ''' <summary>The parser's output without an XML declaration before the document.</summary>
      Public Shared Function CleanseParseOutput(ByVal iText As String) As String
         Return Regex.Replace(iText, "^\s*<\?xml[^>]*\?>\s*", "")
      End Function

      Public Shared Function CleanseParseOutputHTML(ByVal iText As String, ByVal iErrors As common.BExXMLServices.BExXMLDoc) As String
         Return CleanseParseOutput(iText)
      End Function

      Public Shared Function RemoveLineBreaks(ByVal iText As String) As String
         Return iText.Replace(vbCr, "").Replace(vbLf, "")
      End Function

      Public Shared Function RemoveSpacesBetweenBrackets(ByVal iText As String) As String
         Return Regex.Replace(iText, ">\s+<", "><")
      End Function

   End Class

End Namespace
