Imports com.sap.bi.et.common.BExObjects

Namespace Global.com.sap.bi.et.Communication

   ''' <summary>Starts the Web browser, and the server's Web applications for an object (broadcaster, portal export).</summary>
   Public Class BExURLServices

      Public Enum BExURLBrowserMode
         ReUseWindow
         IgnoreAndCreateNew
      End Enum

      Private Shared mBrowser As Process

      ''' <summary>
      ''' Opens the URL in the browser of the settings (BrowserPath; the system's when empty).
      ''' ReUseWindow first closes the browser started last, if it still runs. A browser that can't be
      ''' started is told to the user.
      ''' </summary>
      Public Shared Sub LaunchWebBrowser(ByVal iURL As String, ByVal iMode As BExURLBrowserMode)
         If iMode = BExURLBrowserMode.ReUseWindow AndAlso mBrowser IsNot Nothing AndAlso Not mBrowser.HasExited Then
            Try
               mBrowser.CloseMainWindow()
            Catch ex As InvalidOperationException
               ' It ended after HasExited was asked.
            End Try
         End If
         Dim lBrowser As String = wad.wadconst.PubSettings.AppSettings.BrowserPath
         Try
            If lBrowser = "" Then
               mBrowser = Process.Start(iURL)
            Else
               mBrowser = Process.Start(New ProcessStartInfo(lBrowser, """" & iURL & """") With {.UseShellExecute = False})
            End If
         Catch ex As ComponentModel.Win32Exception
            wad.Message.Error(wad.wadconst.WADR3Text.R3Text("ID_WP_WEB_BROWSER", "Web browser"), wad.wadconst.WADR3Text.WADText("B12", "The Web browser could not be started for &1: &2", iURL, ex.Message))
         End Try
      End Sub

      Public Shared Function LaunchBroadcasterForObjectInBrowser(ByVal iType As BExObjectType, ByVal iTechName As String, ByVal iMoreParams As String) As Boolean
         Return LaunchBroadcasterForObjectInBrowser(iType, iTechName, iMoreParams, 0, "", New RSWAD.BICS_PROV_T_MESSAGE, Nothing)
      End Function

      ''' <summary>
      ''' Passes the object to the server's broadcaster (with iMoreParams, e.g. its distribution type)
      ''' and opens the broadcaster in the browser: the server's messages in cMessages, a failed call in
      ''' eErrorCode, eErrorText and eException.
      ''' </summary>
      Public Shared Function LaunchBroadcasterForObjectInBrowser(ByVal iType As BExObjectType, ByVal iTechName As String, ByVal iMoreParams As String, ByRef eErrorCode As Integer, ByRef eErrorText As String, ByRef cMessages As RSWAD.BICS_PROV_T_MESSAGE, ByRef eException As Exception) As Boolean
         Dim lType As String = iType.ToString.ToUpperInvariant
         Try
            If Not RSWAD.Publish("BROADCASTER", lType, iTechName, iMoreParams, cMessages) Then Return False
            LaunchWebBrowser(RSWAD.Url("broadcaster", "SOURCE_OBJECT_TYPE=" & lType & "&SOURCE_OBJECT=" & iTechName & If(iMoreParams = "", "", "&" & iMoreParams)), BExURLBrowserMode.IgnoreAndCreateNew)
            Return True
         Catch ex As Exception
            eException = ex
            eErrorCode = 1
            eErrorText = ex.Message
            Return False
         End Try
      End Function

      ''' <summary>
      ''' Exports the object into the portal's content directory (into iFolder): the portal object's
      ''' number, the portal's return code ("0" success, "8" failure), the server's messages.
      ''' </summary>
      Public Shared Function ExportObjectIntoPortalContentDirectory(ByVal iType As BExObjectType, ByVal iTechName As String, ByVal iFolder As String, ByRef eObjectGUID As Integer, ByRef ePortalReturnCode As String, ByRef cMessages As RSWAD.BICS_PROV_T_MESSAGE, ByRef eException As Exception) As Boolean
         If cMessages Is Nothing Then cMessages = New RSWAD.BICS_PROV_T_MESSAGE
         Try
            Dim lDone As Boolean = RSWAD.Publish("PORTAL", iType.ToString.ToUpperInvariant, iTechName, iFolder, cMessages)
            eObjectGUID = If(lDone, RSWAD.PublicationCount, 0)
            ePortalReturnCode = If(lDone, "0", "8")
            Return lDone
         Catch ex As Exception
            eException = ex
            Return False
         End Try
      End Function

   End Class

End Namespace
