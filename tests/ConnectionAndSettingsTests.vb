Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication

''' <summary>
''' Tests of the logon version checks and of settings that survive a restart through the registry.
''' </summary>
Public Class ConnectionAndSettingsTests

   <Fact>
   Public Sub AssureLoggedOnAcceptsVersionsOfAPlainServer()
      NewServer()
      Assert.True(WADConnectionManager.AssureLoggedOn())
      Assert.True(CommunicationFactory.Connected)
   End Sub

   <Fact>
   Public Sub RejectedFrontendLogsOffAndIsCheckedAgain()
      ' A server requiring frontend version 999.0 refuses the logon with one message and leaves no
      ' connection. Once server.ini is emptied, the next AssureLoggedOn logs on again.
      Dim lServer As String = NewServer("MinFrontendVersion=999.0")
      Dim lSeen As List(Of String) = Answer("OK")
      Assert.False(WADConnectionManager.AssureLoggedOn())
      Assert.Single(lSeen)
      Assert.False(CommunicationFactory.Connected)
      File.WriteAllText(Path.Combine(lServer, "server.ini"), "")
      Assert.True(WADConnectionManager.AssureLoggedOn())
   End Sub

   <Fact>
   Public Sub IKnowWhatIAmDoingSkipsTheVersionFlags()
      NewServer("Release=60000")
      Dim lSeen As List(Of String) = Answer("OK", "OK")
      ' With the registry flag set, a server of release 60000 is accepted. Once the flag is back
      ' to FALSE, the same logon is refused; two messages are answered across both calls.
      BExRegistryServices.RegistrySet("WAD", "IKnowWhatIAmDoing", "TRUE")
      Try
         Assert.True(WADConnectionManager.AssureLoggedOn())
      Finally
         ' The flag is reset in Finally because the registry is shared with later tests.
         BExRegistryServices.RegistrySet("WAD", "IKnowWhatIAmDoing", "FALSE")
      End Try
      Assert.False(WADConnectionManager.AssureLoggedOn())
      Assert.Equal(2, lSeen.Count)
   End Sub

   <Fact>
   Public Sub SettingsWrittenAreReadByTheNextStart()
      WADExtendedSettings.InitSettings()
      Dim lOldBrowser As String = PubSettings.AppSettings.BrowserPath
      Dim lOldWait As Integer = PubSettings.AppSettings.ErrorUpdateWaitTime
      Try
         PubSettings.AppSettings.BrowserPath = "/usr/bin/true"
         PubSettings.AppSettings.ErrorUpdateWaitTime = 7
         PubSettings.AppSettings.WriteSettingsToRegistry()
         ' The value is zeroed so the check proves that InitSettings derived it again: 7 seconds
         ' stored become 7000 ms.
         WebTemplateFactory.ErrorUpdateWaitTimeMS = 0
         WADExtendedSettings.InitSettings()
         Assert.Equal("/usr/bin/true", PubSettings.AppSettings.BrowserPath)
         Assert.Equal(7000, WebTemplateFactory.ErrorUpdateWaitTimeMS)
      Finally
         PubSettings.AppSettings.BrowserPath = lOldBrowser
         PubSettings.AppSettings.ErrorUpdateWaitTime = lOldWait
         PubSettings.AppSettings.WriteSettingsToRegistry()
      End Try
   End Sub

End Class
