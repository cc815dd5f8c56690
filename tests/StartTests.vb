Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.Communication

Public Class StartTests

   <Fact>
   Public Sub StartOpensMainWindowAndClosingEndsWithZero()
      Dim lOthers As List(Of Long) = VisibleWindows("Web Application Designer")
      Dim lProgram As Process = StartProgram(NewServer())
      Dim lWindow As Long = WaitForWindow("Web Application Designer", lOthers)
      Assert.NotEqual(0L, lWindow)
      CloseWindow(lWindow)
      Assert.True(lProgram.WaitForExit(20000))
      Assert.Equal(0, lProgram.ExitCode)
   End Sub

   <Theory>
   <InlineData("StartAuth=", 256 - 12)>
   <InlineData("Release=30A00", 256 - 13)>
   Public Sub StartRefusedShowsMessageAndExits(ByVal iSetting As String, ByVal iExitCode As Integer)
      Dim lOthers As List(Of Long) = VisibleWindows("Web")
      Dim lProgram As Process = StartProgram(NewServer(iSetting))
      Dim lBox As Long = WaitForWindow("Web", lOthers)
      Assert.NotEqual(0L, lBox)
      PressKeys(lBox, "Return")
      Assert.True(lProgram.WaitForExit(20000))
      Assert.Equal(iExitCode, lProgram.ExitCode)
   End Sub

   <Fact>
   Public Sub NoHttpAnsweredNoGoesOnWithoutHttp()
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
      Dim lFirst As BExSAPConnection = CommunicationFactory.SAPConnection
      ' The user logs on to another application server, one with HTTP.
      File.WriteAllText(Path.Combine(lServer, "server.ini"), "HTTP=X")
      Dim lSeen As List(Of String) = Answer("Yes")
      Assert.True(WADMainModule.Init())
      Assert.Single(lSeen)
      Assert.NotSame(lFirst, CommunicationFactory.SAPConnection)
      Assert.False(PubSettings.NoHTTPService)
   End Sub

End Class
