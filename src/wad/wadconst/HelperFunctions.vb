Namespace Global.com.sap.bi.et.wad.wadconst

   Public Class HelperFunctions

      ''' <summary>
      ''' Both strings are evaluated before the call, so neither may rely on iCondition as a guard.
      ''' </summary>
      Public Shared Function IIfString(ByVal iCondition As Boolean, ByVal iTrue As String, ByVal iFalse As String) As String
         If iCondition Then Return iTrue
         Return iFalse
      End Function

   End Class

End Namespace
