Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.pageobjects

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>The server's 3.x Web templates, read and locked for their conversion.</summary>
   Public Class WADBackendTemplate35Services

      Private Const cTemplate35 As String = "TEMPLATE35"

      ''' <summary>Another user's lock prevents a lock of the mode (an "S" lock is never prevented).</summary>
      Public Shared Function TemplateIsLocked(ByVal iTechName As String, ByVal iMode As String) As Boolean
         Return iMode <> "S" AndAlso RSWAD.LockOwner(cTemplate35, iTechName) <> ""
      End Function

      ''' <summary>
      ''' The 3.x template from the server, locked in the mode and kept in iTempPath; Nothing, with a
      ''' message, when it does not exist or is locked.
      ''' </summary>
      Public Shared Function LoadTemplate35BW(ByVal iTechName As String, ByVal iEnqueueMode As String, ByVal iFactory As WebTemplateFactory, ByVal iTempPath As String, ByVal iShowMessages As Boolean, ByVal iAsCopy As Boolean) As WebTemplate35
         Dim lObject As RSWAD.ServerObject = RSWAD.ObjectRead(cTemplate35, iTechName)
         If lObject Is Nothing Then
            WADBackendTemplateServices.Refuse(WADBackendTemplateServices.MissingText(iTechName), iShowMessages)
            Return Nothing
         End If
         If iEnqueueMode.Trim <> "" AndAlso Not RSWAD.Enqueue(cTemplate35, iTechName, iEnqueueMode) Then
            WADBackendTemplateServices.Refuse(WADBackendTemplateServices.LockedText(cTemplate35, iTechName), iShowMessages)
            Return Nothing
         End If
         BExFileServices.StringToFile(iTempPath & lObject.TechName & ".htm", lObject.Content)
         Return New WebTemplate35(lObject.TechName, lObject.Text, lObject.Content)
      End Function

      Public Shared Sub ReleaseLocks(ByVal iTemplate As WebTemplate35, ByVal iMode As String)
         RSWAD.Dequeue(cTemplate35, iTemplate.TechName, iMode)
      End Sub

   End Class

End Namespace
