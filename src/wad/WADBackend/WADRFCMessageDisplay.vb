Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>Shows the user what a server function answered.</summary>
   Public Class WADRFCMessageDisplay

      ''' <summary>
      ''' Shows the server's messages and the call's error text in one box; gives the error code, or
      ''' 1 when a message is an error.
      ''' </summary>
      Public Shared Function processRFCResult(ByVal iMessages As RSWAD.BICS_PROV_T_MESSAGE, ByVal iErrorCode As Integer, ByVal iErrorText As String, ByVal iRFCName As String) As Integer
         Dim lTexts As New List(Of String)
         Dim lError As Boolean = iErrorCode <> 0
         If lError Then lTexts.Add(WADR3Text.WADText("B02", "&1 failed (&2): &3", iRFCName, iErrorCode, iErrorText))
         If iMessages IsNot Nothing Then
            For Each lMessage As RSWAD.BICS_PROV_S_MESSAGE In iMessages
               lTexts.Add(lMessage.MESSAGE)
               lError = lError OrElse lMessage.MSGTY = "E" OrElse lMessage.MSGTY = "A"
            Next
         End If
         If lTexts.Count > 0 Then Message.MsgBox(String.Join(vbCrLf, lTexts), If(lError, MsgBoxStyle.Critical, MsgBoxStyle.Information), Nothing)
         If iErrorCode <> 0 Then Return iErrorCode
         Return If(lError, 1, 0)
      End Function

      ''' <summary>Shows why the call failed; gives the error code (-1 when it was 0).</summary>
      Public Shared Function ProcessRFCException(ByVal iException As Exception, ByVal iErrorCode As Integer, ByVal iRFCName As String) As Integer
         Message.Error(iRFCName, iException.Message)
         Return If(iErrorCode = 0, -1, iErrorCode)
      End Function

   End Class

End Namespace
