Imports System.IO
Imports System.Net
Imports DiffPlex.DiffBuilder
Imports DiffPlex.DiffBuilder.Model

Namespace Global.com.sap.bi.et.BExDiff

   ''' <summary>
   ''' A line diff of two texts (A and B). The lines are written below each other: unchanged lines
   ''' plain, lines only in A and lines only in B in their side's colour.
   ''' </summary>
   Public Class BExDiffCollapsed

      Private mLines As List(Of DiffPiece)

      Public Sub MatchLineStrings(ByVal iTextA As String, ByVal iTextB As String)
         mLines = InlineDiffBuilder.Diff(If(iTextA, ""), If(iTextB, ""), False).Lines
      End Sub

      ''' <summary>An HTML table with A's and B's line numbers; with iDeltaOnly the unchanged lines are left out.</summary>
      Public Sub Mismatches2HTMLBelow(ByVal iWriter As TextWriter, ByVal iDeltaOnly As Boolean, ByVal iColourA As String, ByVal iColourB As String)
         Dim lLineA As Integer = 0
         Dim lLineB As Integer = 0
         iWriter.WriteLine("<html><body><table cellspacing=""0"" style=""font-family:monospace;font-size:9pt"">")
         For Each lLine As DiffPiece In mLines
            Dim lNoA As String = ""
            Dim lNoB As String = ""
            Dim lColour As String = ""
            If lLine.Type <> ChangeType.Inserted Then lLineA += 1 : lNoA = lLineA.ToString
            If lLine.Type <> ChangeType.Deleted Then lLineB += 1 : lNoB = lLineB.ToString
            Select Case lLine.Type
               Case ChangeType.Deleted
                  lColour = iColourA
               Case ChangeType.Inserted
                  lColour = iColourB
               Case Else
                  If iDeltaOnly Then Continue For
            End Select
            iWriter.WriteLine("<tr style=""background-color:{0}""><td>{1}</td><td>{2}</td><td style=""white-space:pre"">{3}</td></tr>", lColour, lNoA, lNoB, WebUtility.HtmlEncode(lLine.Text))
         Next
         iWriter.WriteLine("</table></body></html>")
      End Sub

   End Class

End Namespace
