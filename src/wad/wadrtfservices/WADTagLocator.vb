Namespace Global.com.sap.bi.et.wad.wadrtfservices

   ''' <summary>Finds the tags of the template's objects in the XHTML editor's text.</summary>
   Public Class WADTagLocator

      ''' <summary>
      ''' Selects the start tag of the bi: element named by the location ("NAME" or "kind:NAME",
      ''' e.g. "item:CHART_1") and scrolls to it; returns the tag, Nothing when the text has none
      ''' or no location is given.
      ''' </summary>
      Public Shared Function PositionCursorOnTag(ByVal iTagLocation As String, ByVal iEditor As RichTextBox) As WADTLSimpleParseToken
         If String.IsNullOrEmpty(iTagLocation) Then Return Nothing
         Dim lParts() As String = iTagLocation.Split(":"c)
         Dim lName As String = lParts(lParts.Length - 1)
         Dim lKind As String = If(lParts.Length > 1, lParts(0), Nothing)
         For Each lToken As WADTLSimpleParseToken In WADTLSimpleParseToken.Parse(iEditor.Text)
            If lToken.IsBIStartTag AndAlso lToken.Attribute("name") = lName AndAlso (lKind Is Nothing OrElse lToken.LocalName = lKind) Then
               iEditor.Select(lToken.Start, lToken.Length)
               iEditor.ScrollToCaret()
               Return lToken
            End If
         Next
         Return Nothing
      End Function

   End Class

End Namespace
