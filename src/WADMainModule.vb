Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.backcompatibility
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.WADSnapShots
Imports com.sap.bi.et.wad.pageobjects


Public Class WADMainModule

   Private gxxxMainWindow As IWADMainForm
   'Gui containing the OS toolbar

   Public Shared Function Init() As Boolean
      '**MAIN BODY of BEx Web Publisher


      '*****
      '** MAIN BODY
      '****
      BExTrace.WriteLine("Init Start")

      ' Trace and scratch cleanup runs before the version string is set and before logon.
      If PubSettings.AppSettings.CleanUpTrace Then
         BExFileServices.CleanUpTraceDirectory()
      End If
      If PubSettings.AppSettings.CleanUpScratch Then
         BExFileServices.CleanUpScratchDirectory()
      End If


      ' Get version of the component (dll).
      ' If overwrite fileversion of component by settings because
      ' trace level is set to ERROR
      ' In this way the current trace level is directly visible
      If BExTrace.TrcApp.TraceError Then
         ' Adds the trace level to the version so it is visible wherever the version string is
         ' shown.
         PubSettings.AppSettings.VersionString = _
               BExTrace.GetEntryAssemblyFileVersion() & "(REL;Trc=" & BExTrace.TrcApp.Level.ToString & ")"
      Else
         PubSettings.AppSettings.VersionString = _
               BExTrace.GetEntryAssemblyFileVersion()
      End If

      ' Repeats the checks after every logon. Only choosing another server when HTTP is missing
      ' sets LogOnAgain again.
      Dim LogOnAgain As Boolean = True
      While LogOnAgain
         LogOnAgain = False
         ' Reset on each pass because a new logon can reach a different server.
         PubSettings.NoHTTPService = False
        If Not CommunicationFactory.SAPConnection.WADStartAuth Then
            Dim MainTitle As String = WADR3Text.R3Text("ID_WP_MAIN_TITLE", "BEx Web Publisher")
            Dim sNoStartAuth As String = WADR3Text.R3Text("ID_WP_NO_START_AUTH", _
                  "You do not have authorizations to start the BEx Web Application Designer")
            Message.MsgBox(sNoStartAuth, MsgBoxStyle.OkOnly, MainTitle)
            ' Exit codes: -12 no start authorization, -13 server release too old, -1 editing
            ' component missing, -14 frontend too old.
            Environment.Exit(-12)
            End If
            ' Releases are compared as text, so both sides must share the same fixed layout.
            If "30A00" >= CommunicationFactory.SAPConnection.ServerVersion Then
            'Starte 2.0Publisher
            BExTrace.WriteLine("Launching 2.0A Publisher")
            Message.MsgBox("System ist not a NetWeaver BW System", MsgBoxStyle.OkOnly, Nothing)
            Environment.Exit(-13)
         Else
            '*** Launch the BEx Web Publisher
            If Not CommunicationFactory.SAPConnection.WithHTTP Then
               'No HTTP service available on this server
               Dim sTextNoHTTP1 As String = WADR3Text.R3Text("ID_MSG_NO_HTTP_SERVICE_1", "This application server does not support HTTP.")
               Dim sTextNoHTTP2 As String = WADR3Text.R3Text("ID_MSG_NO_HTTP_SERVICE_2", "Some functions of the BEx Web Application Designer will therefore not be available.")
               Dim sTextNoHTTP3 As String = WADR3Text.R3Text("ID_MSG_NO_HTTP_SERVICE_3", "Do you want to logon to another application server?")
               If Message.MsgBox(sTextNoHTTP1 & ControlChars.NewLine & sTextNoHTTP2 & ControlChars.NewLine & sTextNoHTTP3, MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.No Then
                  PubSettings.NoHTTPService = True
                  'Startet einfach den Publisher OHNE http Funktionalität
                  Launch30ABPublisher()
                  Return True
               Else
                  ' Drops the current connection, and the next pass checks the new connection from
                  ' the start.
                  CommunicationFactory.LogOff()
                  LogOnAgain = True
               End If

            End If
         End If
      End While

      Launch30ABPublisher()
      Return True

   End Function


   Private Shared Sub InitGlobalObject()
      '*** Create and initialize global objects

      BExTrace.WriteLine("Initializing global object...")

      ' Create the BEx Open/Save Dialogue only on demand.
      ' See WADOSDialogues.OpenSaveDialog
      ' Save Types will be initialised when the dialog is created.
      BExTrace.WriteLine("Creating BEx Open/Save Dialog...")
      WADBackend.WADOSDialogues.InitOpenSaveDialog(True)

      BExTrace.WriteLine("Setting ImageList...")

      BExTrace.WriteLine("$Initialization of global object done.")

   End Sub


   Private Shared Sub Launch30ABPublisher()
      Dim sNoIE5 As String
      Dim MainTitle As String

      Dim Provider As New UDController
      WebTemplateFactory.DefInstance = New WebTemplateFactory(Provider)

      'Raise error if DHTML control not installed
      BExTrace.WriteLine("$Check installation of DHTML edit control ...")

      MainTitle = WADR3Text.R3Text("ID_WP_MAIN_TITLE", "BEx Web Application Designer")
      Dim strVersion As String = ""
      ' strVersion receives the installed version of the component.
      If Not BExRegistryServices.CheckComponentInstalled("DHTMLEdit.DHTMLEdit", strVersion) Then
         sNoIE5 = WADR3Text.R3Text("ID_WP_NO_IE5_INSTALLED", _
                    "This application requires Internet Explorer 5 or a higher version. Please contact your system administrator.")
         Message.MsgBox(sNoIE5, MsgBoxStyle.OkOnly, MainTitle)
         Environment.Exit(-1)

      End If
      'DHTML_Version must be at least 6.1.0.8513
      'reason: "Web Browser cannot be added to TAB Strip"

      If New Version(strVersion).CompareTo(New Version("6.1.0.8513")) < 0 Then
         sNoIE5 = WADR3Text.R3Text("ID_WP_IE5_VERSION", _
                                     "It is strongly recommended to install at least Service Pack 1 of Internet Explorer to run this application.") _
                                   & vbNewLine & WADR3Text.R3Text("ID_WP_CONTACT_SYSADMIN", "Please contact your system administrator.")

         Message.MsgBox(sNoIE5, MsgBoxStyle.OkOnly, MainTitle)
         ' without Returncode
      End If

      If Not CheckFrontendVersion() Then
         'froce upgrade of Frontend
         ' display message and terminate application
         sNoIE5 = WADR3Text.R3Text("ID_WP_VERSION_TOO_OLD", _
                  "The server expects a newer frontend version.") _
                  & vbNewLine & WADR3Text.R3Text("ID_WP_UPGRADE_FRONTEND", _
                                        "Please install the latest frontend version.")
         Message.MsgBox(sNoIE5, MsgBoxStyle.OkOnly, MainTitle)
         Environment.Exit(-14)
      End If

      ' Global objects are created only after every startup check has passed.
      InitGlobalObject()

      BExTrace.WriteLine("$ Loading application ..." & vbNewLine)
      BExTrace.WriteLine("MainLaunch30APublisher")

   End Sub

   Private Shared Function CheckFrontendVersion() As Boolean
      Return True
   End Function
End Class
