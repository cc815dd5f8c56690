Imports System.Text.RegularExpressions

Namespace Global.com.sap.bi.et.wad.wadrtfservices

   ''' <summary>A piece of the XHTML editor's text: a tag, a comment (or other markup declaration) or the text between them.</summary>
   Public Class WADTLSimpleParseToken

      Public Enum EnumTokenType
         eText
         eTag
         eComment
      End Enum

      Private Shared ReadOnly cToken As New Regex("<!--[\s\S]*?(-->|$)|<[?!][^>]*>?|</?[^\s<>/""'=]+([^<>""']|""[^""]*""|'[^']*')*>?|[^<]+|<")

      Public ReadOnly TokenType As EnumTokenType
      Public ReadOnly Start As Integer
      Public ReadOnly Text As String
      ''' <summary>The tag's name as written (e.g. "bi:item", "div"); "" for text and comments.</summary>
      Public ReadOnly Name As String = ""
      Public ReadOnly IsEndTag As Boolean
      Public ReadOnly IsEmptyTag As Boolean

      Private Sub New(ByVal iMatch As Match)
         Start = iMatch.Index
         Text = iMatch.Value
         If Text.StartsWith("<!") OrElse Text.StartsWith("<?") Then
            TokenType = EnumTokenType.eComment
         ElseIf Text.Length > 1 AndAlso Text.StartsWith("<") Then
            TokenType = EnumTokenType.eTag
            IsEndTag = Text.StartsWith("</")
            IsEmptyTag = Text.EndsWith("/>")
            Name = Regex.Match(Text, "^</?([^\s/>]+)").Groups(1).Value
         End If
      End Sub

      Public ReadOnly Property Length() As Integer
         Get
            Return Text.Length
         End Get
      End Property

      ''' <summary>True for the start tag of a bi: element.</summary>
      Public ReadOnly Property IsBIStartTag() As Boolean
         Get
            Return TokenType = EnumTokenType.eTag AndAlso Not IsEndTag AndAlso Name.StartsWith("bi:")
         End Get
      End Property

      Public ReadOnly Property LocalName() As String
         Get
            Return Name.Substring(Name.IndexOf(":"c) + 1)
         End Get
      End Property

      ''' <summary>
      ''' What the tag stands for: an item's, command's or data provider's type, a parameter's name
      ''' (also in the short form bi:NAME), else the tag's name.
      ''' </summary>
      Public ReadOnly Property DetailedTagName() As String
         Get
            Select Case If(Name.StartsWith("bi:"), LocalName, "")
               Case "item", "command", "data_provider"
                  Return If(Attribute("type"), LocalName)
               Case "param"
                  Return If(Attribute("name"), LocalName)
               Case ""
                  Return Name.ToLowerInvariant
            End Select
            Return LocalName
         End Get
      End Property

      ''' <summary>The value of the tag's attribute; Nothing when it has none of that name.</summary>
      Public Function Attribute(ByVal iName As String) As String
         Dim lMatch As Match = Regex.Match(Text, "\s" & Regex.Escape(iName) & "\s*=\s*(""([^""]*)""|'([^']*)')")
         Return If(lMatch.Success, lMatch.Groups(2).Value & lMatch.Groups(3).Value, Nothing)
      End Function

      Public Shared Function Parse(ByVal iText As String) As List(Of WADTLSimpleParseToken)
         Return cToken.Matches(iText).Cast(Of Match).Select(Function(m) New WADTLSimpleParseToken(m)).ToList
      End Function

      ''' <summary>
      ''' The innermost element around the position whose start tag passes the test: its start
      ''' and end tag (the same token for an empty element); Nothing when there is none.
      ''' </summary>
      Public Shared Function EnclosingElement(ByVal iTokens As List(Of WADTLSimpleParseToken), ByVal iPosition As Integer, ByVal iTest As Func(Of WADTLSimpleParseToken, Boolean)) As WADTLSimpleParseToken()
         Dim lOpen As New List(Of WADTLSimpleParseToken)
         Dim lFound As WADTLSimpleParseToken() = Nothing
         For Each lToken As WADTLSimpleParseToken In iTokens.Where(Function(t) t.TokenType = EnumTokenType.eTag)
            Dim lStart As WADTLSimpleParseToken = Nothing
            If lToken.IsEmptyTag Then
               lStart = lToken
            ElseIf Not lToken.IsEndTag Then
               lOpen.Add(lToken)
            Else
               Dim lAt As Integer = lOpen.FindLastIndex(Function(t) t.Name = lToken.Name)
               If lAt < 0 Then Continue For
               lStart = lOpen(lAt)
               lOpen.RemoveRange(lAt, lOpen.Count - lAt)
            End If
            If lStart IsNot Nothing AndAlso lStart.Start <= iPosition AndAlso iPosition < lToken.Start + lToken.Length AndAlso iTest(lStart) AndAlso (lFound Is Nothing OrElse lStart.Start > lFound(0).Start) Then
               lFound = {lStart, lToken}
            End If
         Next
         Return lFound
      End Function

   End Class

End Namespace
