Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>Help and documentation in the browser, and the user's authorizations for reusable Web items.</summary>
   Public Class WADBackendServices

      ''' <summary>What documentation LaunchBIDocu shows: of an HTML tag, a Web item parameter, a Web item, or a name as it is.</summary>
      Public Enum EnumHelpServiceType
         hst3xhtml
         hstMDPARAM
         hstMDITEM
         RAW
      End Enum

      ''' <summary>The server offers documentation of its objects (server setting Documentation).</summary>
      Public Shared ReadOnly Property DocumentationEnabled() As Boolean
         Get
            Return CommunicationFactory.SAPConnection.Flag("Documentation")
         End Get
      End Property

      ''' <summary>The server's online help page of that id.</summary>
      Public Shared Sub LaunchDisplayHelp(ByVal iHelpID As String)
         BExURLServices.LaunchWebBrowser(RSWAD.Url("help", "ID=" & iHelpID), BExURLServices.BExURLBrowserMode.ReUseWindow)
      End Sub

      ''' <summary>The server's documentation of an object of a class ("BTMP" Web templates, "BITM" reusable Web items); iNewWindow in a new browser.</summary>
      Public Shared Sub LaunchDisplayDocumentation(ByVal iClass As String, ByVal iTechName As String, ByVal iNewWindow As Boolean)
         BExURLServices.LaunchWebBrowser(RSWAD.Url("docu", "CLASS=" & iClass & "&OBJECT=" & Uri.EscapeDataString(iTechName)),
                                         If(iNewWindow, BExURLServices.BExURLBrowserMode.IgnoreAndCreateNew, BExURLServices.BExURLBrowserMode.ReUseWindow))
      End Sub

      ''' <summary>
      ''' The documentation page of an HTML tag (in the folder of setting HTMLHelpPattern) or of a Web
      ''' item or parameter (setting MDHelpPrefix): the folder, the name and ".htm". False when that
      ''' setting is empty.
      ''' </summary>
      Public Shared Function LaunchBIDocu(ByVal iName As String, ByVal iType As EnumHelpServiceType) As Boolean
         Dim lPrefix As String = If(iType = EnumHelpServiceType.hst3xhtml, PubSettings.AppSettings.HTMLHelpPattern, PubSettings.AppSettings.MDHelpPrefix)
         If lPrefix = "" Then Return False
         BExURLServices.LaunchWebBrowser(lPrefix & iName & ".htm", BExURLServices.BExURLBrowserMode.ReUseWindow)
         Return True
      End Function

      Public Shared Sub CheckReusableWebItemDisplayAuth(ByVal iTechName As String, ByRef eAuthorized As Boolean)
         eAuthorized = RSWAD.Authorized(False, iTechName)
      End Sub

      Public Shared Sub CheckReusableWebItemChangeAuth(ByVal iTechName As String, ByRef eAuthorized As Boolean)
         eAuthorized = RSWAD.Authorized(True, iTechName)
      End Sub

      Public Shared Sub CheckReusableWebItemChangeAndDisplayAuth(ByVal iTechName As String, ByRef eAuthorized As Boolean)
         eAuthorized = RSWAD.Authorized(True, iTechName) AndAlso RSWAD.Authorized(False, iTechName)
      End Sub

   End Class

End Namespace
