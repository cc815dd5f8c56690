Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>
   ''' Holds WADBackend.Message, the program's message boxes as the backend dialogs name them. As a
   ''' member of a module it is found by a qualified name only, so a plain "Message" in a file that
   ''' imports both wadconst and WADBackend still means wadconst.Message.
   ''' </summary>
   Public Module WADBackendMessages

      Public Class Message
         Inherits wadconst.Message
      End Class

   End Module

End Namespace
