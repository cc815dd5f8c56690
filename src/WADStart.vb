Imports com.sap.bi.et.common

''' <summary>The program's start: settings, logon, the start-up checks, then the main window.</summary>
Public Class WADStart

   <STAThread()>
   Public Shared Sub Main()
      Application.EnableVisualStyles()
      WADExtendedSettings.InitSettings()
      Communication.CommunicationFactory.LogOn(Nothing, False, False, False, Communication.BExSAPConnection.BExDebugLevel.Normal)
      WADMainModule.Init()
      Application.Run(New WADfrmMainWindow)
   End Sub

End Class
