Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADTokenSearch

   ''' <summary>Corrects misspelt names of types, parameters and bi: elements by the names the metadata knows.</summary>
   Public Class WADsTokenSearch

      ''' <summary>
      ''' The known name nearest to the word: the word itself when the metadata knows it, the one
      ''' name within a few typing errors (one per four letters; case doesn't count, a wrong, missing,
      ''' extra or swapped letter counts one), the word itself when there is none or the user takes none.
      ''' Where several are equally near, the user is asked for each; Cancel sets iCancelled and gives "".
      ''' </summary>
      Public Shared Function BestApproximation(ByVal iWord As String, ByVal iOwner As Form, ByRef iCancelled As Boolean) As String
         Dim lNames As List(Of String) = WADcMetadata.getAllNames
         If lNames.Contains(iWord) Then Return iWord
         Dim lLimit As Integer = Math.Max(1, iWord.Length \ 4)
         Dim lNear = (From lName As String In lNames
                      Let lDistance As Integer = Distance(iWord.ToUpperInvariant, lName.ToUpperInvariant)
                      Where lDistance <= lLimit Order By lDistance Select lName, lDistance).ToList
         If lNear.Count = 0 Then Return iWord
         Dim lBest As List(Of String) = (From n In lNear Where n.lDistance = lNear(0).lDistance Select n.lName).ToList
         If lBest.Count = 1 Then Return lBest(0)
         For Each lName As String In lBest
            Select Case MessageBox.Show(iOwner, WADR3Text.WADText("T01", "'&1' is not a known name. Replace it by '&2'?", iWord, lName), WADR3Text.WADText("T02", "Correct Name"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
               Case DialogResult.Yes
                  Return lName
               Case DialogResult.Cancel
                  iCancelled = True
                  Return ""
            End Select
         Next
         Return iWord
      End Function

      ''' <summary>The number of letters to change, insert, delete or swap to turn one word into the other.</summary>
      Private Shared Function Distance(ByVal iA As String, ByVal iB As String) As Integer
         Dim d(iA.Length, iB.Length) As Integer
         For i As Integer = 0 To iA.Length
            d(i, 0) = i
         Next
         For j As Integer = 0 To iB.Length
            d(0, j) = j
         Next
         For i As Integer = 1 To iA.Length
            For j As Integer = 1 To iB.Length
               d(i, j) = Math.Min(Math.Min(d(i - 1, j), d(i, j - 1)) + 1, d(i - 1, j - 1) + If(iA(i - 1) = iB(j - 1), 0, 1))
               If i > 1 AndAlso j > 1 AndAlso iA(i - 1) = iB(j - 2) AndAlso iA(i - 2) = iB(j - 1) Then d(i, j) = Math.Min(d(i, j), d(i - 2, j - 2) + 1)
            Next
         Next
         Return d(iA.Length, iB.Length)
      End Function

   End Class

End Namespace
