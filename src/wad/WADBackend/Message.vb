Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>The program's message boxes as the backend dialogs name them (WADBackend.Message).</summary>
   Public Class Message
      Inherits com.sap.bi.et.wad.Message
   End Class

End Namespace
