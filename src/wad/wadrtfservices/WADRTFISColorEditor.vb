Imports System.Text
Imports System.Text.RegularExpressions
Imports com.sap.bi.et.common.BExXMLServices

Namespace Global.com.sap.bi.et.wad.wadrtfservices

   ''' <summary>
   ''' The XHTML editor: shows a document as its indented text with tags, attributes, values,
   ''' text and comments in their colours, and colours the line being typed (unless ChecksOff).
   ''' </summary>
   Public Class WADRTFISColorEditor
      Inherits RichTextBox

      ''' <summary>Inserts and removes text at a place; the caret ends behind the change, as after typing.</summary>
      Public Class WADTextManipulator
         Private ReadOnly mEditor As RichTextBox

         Friend Sub New(ByVal iEditor As RichTextBox)
            mEditor = iEditor
         End Sub

         Public Sub Insert(ByVal iPosition As Integer, ByVal iText As String)
            mEditor.Select(iPosition, 0)
            mEditor.SelectedText = iText
         End Sub

         Public Sub Remove(ByVal iPosition As Integer, ByVal iLength As Integer)
            mEditor.Select(iPosition, iLength)
            mEditor.SelectedText = ""
         End Sub
      End Class

      Private Enum EnumColour
         eText
         eTag
         eBITag
         eAttribute
         eValue
         eComment
      End Enum

      Private Shared ReadOnly cColours() As Color = {Color.Black, Color.Blue, Color.DarkRed, Color.Red, Color.Purple, Color.Green}
      Private Shared ReadOnly cAttribute As New Regex("([^\s=<>/""']+)\s*=\s*(""[^""]*""|'[^']*')")

      Public ReadOnly TextManip As WADTextManipulator
      ''' <summary>True: lines are not coloured while they are typed.</summary>
      Public Property ChecksOff() As Boolean
      ''' <summary>When set, shows the editor's last event (a trace while debugging).</summary>
      Public mdbgtxtEvents As TextBox
      ''' <summary>When set, shows the caret's line and column.</summary>
      Public mdbgtxtState As TextBox

      Private mDTSIntellisense As RTFIntellisense.dtsIS
      Private mColouring As Boolean

      Public Sub New()
         TextManip = New WADTextManipulator(Me)
         WordWrap = False
      End Sub

      Public Sub InitDTSIntellisense(ByVal iDTS As RTFIntellisense.dtsIS)
         mDTSIntellisense = iDTS
      End Sub

      ''' <summary>True for a tag of the HTML tag list (any tag while there is no list).</summary>
      Friend Function IsKnownHTMLTag(ByVal iName As String) As Boolean
         Return mDTSIntellisense Is Nothing OrElse mDTSIntellisense.IsHTMLTag(iName)
      End Function

      ''' <summary>Shows the document's indented text (as BExXMLDoc.ToIndentString gives it), coloured.</summary>
      Public Sub SetXMLDocColoredText(ByVal iDoc As BExXMLDoc)
         Dim lText As String = iDoc.ToIndentString
         Dim lColours() As EnumColour = Colours(lText)
         Dim lRtf As New StringBuilder("{\rtf1\ansi\deff0{\fonttbl{\f0\fmodern Courier New;}}{\colortbl ;")
         For Each lColour As Color In cColours
            lRtf.AppendFormat("\red{0}\green{1}\blue{2};", lColour.R, lColour.G, lColour.B)
         Next
         lRtf.Append("}\f0\fs18 ")
         Dim lLast As Integer = -1
         For i As Integer = 0 To lText.Length - 1
            If lColours(i) <> lLast Then
               lLast = lColours(i)
               lRtf.Append("\cf" & (lLast + 1) & " ")
            End If
            Dim lChar As Char = lText(i)
            Select Case lChar
               Case "\"c, "{"c, "}"c : lRtf.Append("\"c).Append(lChar)
               Case ChrW(10) : lRtf.Append("\par" & vbLf)
               Case ChrW(13)
               Case ChrW(9) : lRtf.Append("\tab ")
               Case Is > ChrW(127) : lRtf.Append("\u" & CShort(AscW(lChar) - If(AscW(lChar) > 32767, 65536, 0)) & "?")
               Case Else : lRtf.Append(lChar)
            End Select
         Next
         mColouring = True
         Rtf = lRtf.Append("}").ToString
         mColouring = False
         ' As in the edit control whose text is set, the user's undo starts anew with this text.
         ClearUndo()
      End Sub

      ''' <summary>The colour of each character of the text.</summary>
      Private Shared Function Colours(ByVal iText As String) As EnumColour()
         Dim lColours(iText.Length - 1) As EnumColour
         For Each lToken As WADTLSimpleParseToken In WADTLSimpleParseToken.Parse(iText)
            Dim lColour As EnumColour = EnumColour.eText
            If lToken.TokenType = WADTLSimpleParseToken.EnumTokenType.eComment Then lColour = EnumColour.eComment
            If lToken.TokenType = WADTLSimpleParseToken.EnumTokenType.eTag Then lColour = If(lToken.Name.StartsWith("bi:"), EnumColour.eBITag, EnumColour.eTag)
            Fill(lColours, lToken.Start, lToken.Length, lColour)
            If lToken.TokenType <> WADTLSimpleParseToken.EnumTokenType.eTag Then Continue For
            For Each lMatch As Match In cAttribute.Matches(lToken.Text)
               Fill(lColours, lToken.Start + lMatch.Groups(1).Index, lMatch.Groups(1).Length, EnumColour.eAttribute)
               Fill(lColours, lToken.Start + lMatch.Groups(2).Index, lMatch.Groups(2).Length, EnumColour.eValue)
            Next
         Next
         Return lColours
      End Function

      Private Shared Sub Fill(ByVal iColours() As EnumColour, ByVal iStart As Integer, ByVal iLength As Integer, ByVal iColour As EnumColour)
         For i As Integer = iStart To iStart + iLength - 1
            iColours(i) = iColour
         Next
      End Sub

      ''' <summary>Colours the line at the caret anew, as far as it can be read on its own.</summary>
      Private Sub ColourCurrentLine()
         Dim lStart As Integer = GetFirstCharIndexOfCurrentLine()
         Dim lEnd As Integer = Text.IndexOf(ChrW(10), lStart)
         Dim lLine As String = Text.Substring(lStart, If(lEnd < 0, TextLength, lEnd) - lStart)
         Dim lColours() As EnumColour = Colours(lLine)
         Dim lSelStart As Integer = SelectionStart, lSelLength As Integer = SelectionLength
         mColouring = True
         Dim i As Integer = 0
         Do While i < lLine.Length
            Dim j As Integer = i
            Do While j < lLine.Length AndAlso lColours(j) = lColours(i)
               j += 1
            Loop
            [Select](lStart + i, j - i)
            SelectionColor = cColours(lColours(i))
            i = j
         Loop
         [Select](lSelStart, lSelLength)
         mColouring = False
      End Sub

      Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
         If Not mColouring AndAlso Not ChecksOff AndAlso Focused Then ColourCurrentLine()
         If mdbgtxtEvents IsNot Nothing Then mdbgtxtEvents.Text = "TextChanged " & SelectionStart
         MyBase.OnTextChanged(e)
      End Sub

      Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
         If mdbgtxtState IsNot Nothing Then mdbgtxtState.Text = (GetLineFromCharIndex(SelectionStart) + 1) & "," & (SelectionStart - GetFirstCharIndexOfCurrentLine() + 1)
         MyBase.OnSelectionChanged(e)
      End Sub

      Public Sub ExecuteCut()
         Cut()
      End Sub

      Public Sub ExecuteCopy()
         Copy()
      End Sub

      ''' <summary>Pastes the clipboard's text without its formatting.</summary>
      Public Sub ExecutePaste()
         If Clipboard.ContainsText Then SelectedText = Clipboard.GetText
      End Sub

      ''' <summary>Deletes the selection, or the character after the caret when nothing is selected.</summary>
      Public Sub ExecuteDelete()
         If SelectionLength = 0 AndAlso SelectionStart < TextLength Then SelectionLength = 1
         SelectedText = ""
      End Sub

   End Class

End Namespace
