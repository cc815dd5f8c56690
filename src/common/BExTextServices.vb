Namespace Global.com.sap.bi.et.common

   Public Class BExTextServices

      Public Enum EnumDisplayKeyValueMode
         ShowValueOnly
         ShowTechness
         ShowTechnessHideExternalNames
         ShowTechnessShowExternalNames
      End Enum

      ''' <summary>Whether object lists show technical names beside the descriptions.</summary>
      Public Shared DisplayKeyValueMode As EnumDisplayKeyValueMode = EnumDisplayKeyValueMode.ShowValueOnly

      ''' <summary>An object's description, with its technical name when that mode is on (or when it has no description).</summary>
      Public Shared Function DisplayText(ByVal iKey As String, ByVal iText As String) As String
         If String.IsNullOrEmpty(iText) Then Return iKey
         If DisplayKeyValueMode = EnumDisplayKeyValueMode.ShowValueOnly Then Return iText
         Return "[" & iKey & "] " & iText
      End Function

      ''' <summary>The offset in the text of a line and column (both from 1); -1 when the text has no such line.</summary>
      Public Shared Function CalcIndexFromLinePos(ByVal iText As String, ByVal iRow As Integer, ByVal iCol As Integer) As Integer
         If iRow < 1 Then Return -1
         Dim lIndex As Integer = 0
         For i As Integer = 2 To iRow
            lIndex = iText.IndexOf(ChrW(10), lIndex) + 1
            If lIndex = 0 Then Return -1
         Next
         Dim lLineEnd As Integer = iText.IndexOf(ChrW(10), lIndex)
         If lLineEnd < 0 Then lLineEnd = iText.Length
         Return Math.Min(lIndex + Math.Max(iCol - 1, 0), lLineEnd)
      End Function

      ''' <summary>When, said from today: "Today, 14:03", "Yesterday, 09:10", "3 days ago", else the date; "" for none.</summary>
      Public Shared Function NiceDeltaDayString(ByVal iWhen As DateTime) As String
         If iWhen = DateTime.MinValue Then Return ""
         Dim lDays As Integer = (DateTime.Today - iWhen.Date).Days
         Select Case lDays
            Case 0
               Return Communication.BExTextPool.R3Text("ID_TODAY", "Today") & ", " & iWhen.ToString("t")
            Case 1
               Return Communication.BExTextPool.R3Text("ID_YESTERDAY", "Yesterday") & ", " & iWhen.ToString("t")
            Case 2 To 6
               Return lDays & " " & Communication.BExTextPool.R3Text("ID_DAYS_AGO", "days ago")
         End Select
         Return iWhen.ToString("d")
      End Function

      Public Shared Function ParseIntSafe(ByVal iText As String, ByVal iDefault As Integer) As Integer
         Dim lValue As Integer
         If Integer.TryParse(iText, lValue) Then Return lValue
         Return iDefault
      End Function

   End Class

End Namespace
