Namespace Global.com.sap.bi.et.common.appl

   ''' <summary>
   ''' Global re-entrancy lock of the user interface: Busy and PartlyBlocked push an entry that
   ''' Free pops again; only a Busy entry blocks.
   ''' </summary>
   Public Class State

      ''' <summary>
      ''' Holds one Busy or PartlyBlocked call: its Call, the message shown while it blocks, and
      ''' whether it blocks.
      ''' </summary>
      Private Class Entry
         Public mCall As [Call]
         Public mText As String
         Public mBlocking As Boolean
      End Class

      ''' <summary>
      ''' Shared by the whole program; each Busy or PartlyBlocked must be matched by one Free, or
      ''' its entry stays on the stack.
      ''' </summary>
      Private Shared mEntries As New Stack(Of Entry)

      Public Shared Sub Busy(ByVal iCall As [Call], ByVal iText As String, ByVal iControl As Object)
         Push(iCall, iText, True)
      End Sub

      Public Shared Sub PartlyBlocked(ByVal iCall As [Call], ByVal iText As String, ByVal iControl As Object)
         Push(iCall, iText, False)
      End Sub

      Private Shared Sub Push(ByVal iCall As [Call], ByVal iText As String, ByVal iBlocking As Boolean)
         mEntries.Push(New Entry With {.mCall = iCall, .mText = iText, .mBlocking = iBlocking})
         Log.Push(Log.Level.Verbose, "State " & iCall.ToString & ": " & iText, Nothing)
      End Sub

      Public Shared Sub Free()
         ' Free on an empty stack does nothing; otherwise it pops the latest entry, whichever call
         ' pushed it.
         If mEntries.Count > 0 Then mEntries.Pop()
      End Sub

      Public Shared Function isBlocked(ByVal iShowMsg As Boolean) As Boolean
         ' A Stack is enumerated from the top, so the message shown belongs to the most recent
         ' blocking entry, and a PartlyBlocked entry above it doesn't hide it.
         For Each lEntry As Entry In mEntries
            If lEntry.mBlocking Then
               If iShowMsg Then
                  Windows.Forms.MessageBox.Show(lEntry.mText, com.sap.bi.et.wad.wadconst.GlobalConst.AppTitle)
               End If
               Return True
            End If
         Next
         Return False
      End Function

   End Class

End Namespace
