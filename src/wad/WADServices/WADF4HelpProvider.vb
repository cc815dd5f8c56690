Namespace Global.com.sap.bi.et.wad.WADServices

   Public Class WADF4HelpProvider

      ''' <summary>The value help that the parameter's type gives instead of the shared one; Nothing when it gives none.</summary>
      Public Shared Function GetF4TypeOverwriteIfProvided(ByVal iParam As WADcParameterInstance) As String
         Return iParam.MDParam.F4TypeOverride
      End Function

   End Class

End Namespace
