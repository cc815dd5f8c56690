Namespace Global.com.sap.bi.et.common.BExSB

   ''' <summary>
   ''' The status bar of the main window (the first StatusBar on
   ''' <see cref="BExControls.BExWindowController.MainForm"/>) and the busy state per application prefix.
   ''' </summary>
   Public Class BExSBMgr

      ''' <summary>
      ''' Counts how deeply each prefix is busy; keys ignore case, so "WAD" and "wad" share one
      ''' count.
      ''' </summary>
      Private Shared mBusy As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

      Private Shared Function StatusBar() As Windows.Forms.StatusBar
         Dim lMain As Windows.Forms.Form = BExControls.BExWindowController.MainForm
         ' Nothing is returned when there is no main form or when no direct child of it is a
         ' StatusBar; callers then show nothing.
         If lMain Is Nothing Then Return Nothing
         For Each lControl As Windows.Forms.Control In lMain.Controls
            If TypeOf lControl Is Windows.Forms.StatusBar Then Return CType(lControl, Windows.Forms.StatusBar)
         Next
         Return Nothing
      End Function

      Public Shared Sub SetStatusBar(ByVal iState As BExSBMsg.EnumBEXSBState, ByVal iText As String)
         SetSBMessage(New BExSBMsg(iState, iText))
      End Sub

      Public Shared Sub SetStatusBarWAD(ByVal iState As BExSBMsg.EnumBEXSBState, ByVal iText As String, Optional ByVal iFocus As BExSBMsg.EnumBEXSBFocusBehaviour = BExSBMsg.EnumBEXSBFocusBehaviour.None)
         SetSBMessage(New BExSBMsg(iState, iText))
         ' Only esBlinking redraws the bar; every other focus value just sets the message.
         If iFocus = BExSBMsg.EnumBEXSBFocusBehaviour.esBlinking Then SetFocusOnSB()
      End Sub

      Public Shared Sub SetSBMessage(ByVal iMessage As BExSBMsg)
         ' The message is traced even when there is no bar to show it.
         BExTrace.WriteLine("Status " & iMessage.State.ToString & ": " & iMessage.Text)
         Dim lBar As Windows.Forms.StatusBar = StatusBar()
         If lBar IsNot Nothing Then lBar.Text = iMessage.Text
      End Sub

      ''' <summary>Draws the status bar at once, so that its message shows while work goes on.</summary>
      Public Shared Sub SetFocusOnSB()
         Dim lBar As Windows.Forms.StatusBar = StatusBar()
         If lBar IsNot Nothing Then lBar.Refresh()
      End Sub

      Public Shared Sub StartBusy(ByVal iPrefix As String)
         Dim lCount As Integer
         mBusy.TryGetValue(iPrefix, lCount)
         ' StartBusy and StopBusy must come in pairs: after two starts and one stop, the prefix is
         ' still busy.
         mBusy(iPrefix) = lCount + 1
         Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
      End Sub

      Public Shared Sub StopBusy(ByVal iPrefix As String)
         Dim lCount As Integer
         ' The count never goes below zero, so an extra StopBusy changes nothing.
         If mBusy.TryGetValue(iPrefix, lCount) AndAlso lCount > 0 Then mBusy(iPrefix) = lCount - 1
         ' Only this prefix's count decides whether the cursor goes back to the default.
         If Not Busy(iPrefix) Then Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
      End Sub

      Public Shared Function Busy(ByVal iPrefix As String) As Boolean
         Dim lCount As Integer
         Return mBusy.TryGetValue(iPrefix, lCount) AndAlso lCount > 0
      End Function

      Public Shared Sub SetBusyStateWAD(ByVal iPrefix As String, ByVal iBusy As Boolean, ByVal iText As String)
         If iBusy Then StartBusy(iPrefix) Else StopBusy(iPrefix)
         ' An empty text leaves the status bar as it is.
         If iText <> "" Then SetStatusBar(BExSBMsg.EnumBEXSBState.esMessage, iText)
      End Sub

   End Class

End Namespace
