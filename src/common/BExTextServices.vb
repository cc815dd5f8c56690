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

      Public Shared Function ParseIntSafe(ByVal iText As String, ByVal iDefault As Integer) As Integer
         Dim lValue As Integer
         If Integer.TryParse(iText, lValue) Then Return lValue
         Return iDefault
      End Function

   End Class

End Namespace
