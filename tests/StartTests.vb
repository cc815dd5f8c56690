Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.Communication

''' <summary>
''' Either starts the program as its own Mono process and drives its windows through X, or runs its
''' start-up in the test process against a fresh server folder. xUnit creates an instance per test
''' and disposes it afterwards.
''' </summary>
Public Class StartTests
   Implements IDisposable

   ''' <summary>The program started by a test; one that a failed test left running is ended (it would hold the test run's output open).</summary>
   Private mProgram As Process

   Public Sub Dispose() Implements IDisposable.Dispose
      ' This also runs when an assertion failed before the wait for exit, so no program outlives
      ' its test.
      If mProgram IsNot Nothing AndAlso Not mProgram.HasExited Then mProgram.Kill()
   End Sub

   <Fact>
   Public Sub StartOpensMainWindowAndClosingEndsWithZero()
      ' Windows with this title already open are noted first, so the wait returns only the one
      ' this program opens.
      Dim lOthers As List(Of Long) = VisibleWindows("Web Application Designer")
      mProgram = StartProgram(NewServer())
      Dim lWindow As Long = WaitForWindow("Web Application Designer", lOthers)
      Assert.NotEqual(0L, lWindow)
      CloseWindow(lWindow)
      ' Closing sends WM_DELETE_WINDOW, as a window manager would. The program must then exit
      ' within 20 seconds with code 0.
      Assert.True(mProgram.WaitForExit(20000))
      Assert.Equal(0, mProgram.ExitCode)
   End Sub

   <Theory>
   <InlineData("StartAuth=", 256 - 12)>
   <InlineData("Release=30A00", 256 - 13)>
   Public Sub StartRefusedShowsMessageAndExits(ByVal iSetting As String, ByVal iExitCode As Integer)
      ' The message box is found by "Web" in its title, so windows already open are excluded.
      Dim lOthers As List(Of Long) = VisibleWindows("Web")
      mProgram = StartProgram(NewServer(iSetting))
      Dim lBox As Long = WaitForWindow("Web", lOthers)
      Assert.NotEqual(0L, lBox)
      ' Return confirms the box. After that the program has to exit with the given code.
      PressKeys(lBox, "Return")
      Assert.True(mProgram.WaitForExit(20000))
      Assert.Equal(iExitCode, mProgram.ExitCode)
   End Sub

   <Fact>
   Public Sub TheStartCleansUpOlderTracesAndTracesAtTheStoredLevel()
      ' Settings are read, changed, written to the registry and read again, so Init sees trace
      ' level Info and clean-up switched on.
      NewServer()
      WADExtendedSettings.InitSettings()
      Dim lOlder As String = Path.Combine(Path.GetTempPath(), "BExTrace", "WAD_older.trc")
      Directory.CreateDirectory(Path.GetDirectoryName(lOlder))
      File.WriteAllText(lOlder, "")
      PubSettings.AppSettings.TraceLevel = TraceLevel.Info
      PubSettings.AppSettings.CleanUpTrace = True
      PubSettings.AppSettings.WriteSettingsToRegistry()
      Try
         WADExtendedSettings.InitSettings()
         Assert.True(WADMainModule.Init())
         Assert.False(File.Exists(lOlder))
         ' Exactly one file must remain, the new trace. ReadWrite sharing lets the read open it
         ' even while a writer still holds it.
         Using lTrace As New StreamReader(New FileStream(Directory.GetFiles(Path.GetDirectoryName(lOlder)).Single, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            Assert.Contains("Init Start", lTrace.ReadToEnd)
         End Using
         Assert.Equal(com.sap.bi.et.common.appl.Log.Level.Information, com.sap.bi.et.common.appl.Log.TraceLevel)
      Finally
         ' Tracing is switched off again in the registry and the settings, even after a failure,
         ' so later tests don't trace.
         PubSettings.AppSettings.TraceLevel = TraceLevel.Off
         PubSettings.AppSettings.WriteSettingsToRegistry()
         WADExtendedSettings.InitSettings()
      End Try
   End Sub

   <Fact>
   Public Sub NoHttpAnsweredNoGoesOnWithoutHttp()
      ' An empty HTTP value is the server without HTTP. One dialog is answered No, and the start
      ' goes on with NoHTTPService set.
      NewServer("HTTP=")
      WADExtendedSettings.InitSettings()
      Dim lSeen As List(Of String) = Answer("No")
      Assert.True(WADMainModule.Init())
      Assert.Single(lSeen)
      Assert.True(PubSettings.NoHTTPService)
   End Sub

   <Fact>
   Public Sub NoHttpAnsweredYesLogsOnAgain()
      Dim lServer As String = NewServer("HTTP=")
      WADExtendedSettings.InitSettings()
      ' The connection before Init. Answering Yes must lead to a new logon, seen as a different
      ' connection object.
      Dim lFirst As BExSAPConnection = CommunicationFactory.SAPConnection
      ' The user logs on to another application server, one with HTTP.
      File.WriteAllText(Path.Combine(lServer, "server.ini"), "HTTP=X")
      Dim lSeen As List(Of String) = Answer("Yes")
      Assert.True(WADMainModule.Init())
      Assert.Single(lSeen)
      Assert.NotSame(lFirst, CommunicationFactory.SAPConnection)
      Assert.False(PubSettings.NoHTTPService)
   End Sub

   <Fact>
   Public Sub AltDoubleClicksOnTheStartPagesPicturesOpenTheCredits()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Dim lCredits As New List(Of String)
      ' Every 200 ms the timer catches credits forms whose lblCent has text, records that text and
      ' closes the form.
      Dim lTimer As New Timer With {.Interval = 200}
      ' The credits window is closed once it shows its names.
      AddHandler lTimer.Tick, Sub()
                                 For Each lForm As WADctlDPDisplay In Windows.Forms.Application.OpenForms.OfType(Of WADctlDPDisplay).Where(Function(f) f.lblCent.Text <> "").ToList
                                    lCredits.Add(lForm.lblCent.Text)
                                    lForm.Close()
                                 Next
                              End Sub
      Try
         Dim lPage As WADfrmMDIInitialSelection = lMain.MdiChildren.OfType(Of WADfrmMDIInitialSelection).Single
         lTimer.Start()
         ' Button 3 is used on the product picture and button 1 on the logo. Afterwards exactly
         ' one credits text must have been caught.
         AltDoubleClick(lPage.pctBExWAD, 147, 15, 3)
         AltDoubleClick(lPage.pctSAPLogo, 29, 15, 1)
         Assert.Contains("Execution:", Assert.Single(lCredits))
      Finally
         lTimer.Stop()
         lMain.Dispose()
      End Try
   End Sub

   ''' <summary>The user double-clicks the mouse button at the point of the control while holding Alt (the X server gets the events).</summary>
   Private Shared Sub AltDoubleClick(ByVal iControl As Control, ByVal iX As Integer, ByVal iY As Integer, ByVal iButton As Integer)
      ' xdotool moves the pointer in screen coordinates, so the control's point is converted
      ' first.
      Dim p As Drawing.Point = iControl.PointToScreen(New Drawing.Point(iX, iY))
      ' UserDoes pumps events while xdotool runs, so the program and the timer react during the
      ' clicks. Alt is held around two clicks 100 ms apart.
      UserDoes(String.Format("mousemove {0} {1} keydown alt click --repeat 2 --delay 100 {2} keyup alt sleep 0.5", p.X, p.Y, iButton))
   End Sub

End Class
