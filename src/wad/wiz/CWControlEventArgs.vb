Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>A message of a wizard control for its host.</summary>
   Public Class CWControlEventArgs
      Inherits EventArgs

      Public ReadOnly Message As String

      Public Sub New(ByVal iMessage As String)
         Message = iMessage
      End Sub

   End Class

End Namespace
