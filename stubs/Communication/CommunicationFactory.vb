' Stand-in for the backend server's RFC library: logon, logoff and the front-end version check
' against the server folder of BExSAPConnection.
Imports System.Reflection

Namespace com.sap.bi.et.Communication

   Public Class CommunicationFactory

      Private Shared mConnection As BExSAPConnection

      Public Shared ReadOnly Property Connected() As Boolean
         Get
            Return mConnection IsNot Nothing
         End Get
      End Property

      ''' <summary>The connection; a call while logged off logs on again.</summary>
      Public Shared ReadOnly Property SAPConnection() As BExSAPConnection
         Get
            If mConnection Is Nothing Then LogOn(Nothing, False, False, False, BExSAPConnection.BExDebugLevel.Normal)
            Return mConnection
         End Get
      End Property

      Public Shared Sub LogOn(ByVal iOwner As Object, ByVal iSilent As Boolean, ByVal iNewSession As Boolean, ByVal iForce As Boolean, ByVal iLevel As BExSAPConnection.BExDebugLevel)
         mConnection = New BExSAPConnection
      End Sub

      Public Shared Sub LogOff()
         mConnection = Nothing
      End Sub

      ''' <summary>
      ''' Checks the front end's version against the server's settings MinFrontendVersion (below it:
      ''' status "001", rejected) and NewFrontendVersion (below it: status "002", a note).
      ''' </summary>
      Public Shared Function CheckComponentVersion(ByVal iApplication As Application, ByRef eBackendVersion As String, ByRef eStatusCode As String, ByRef eErrorText As String, ByRef eIsError As Boolean, ByRef eDevLoc As String, ByRef eVersion As String, ByRef eCorrection As String, ByVal iAssembly As Assembly) As Boolean
         Dim lFrontend As Version = If(iAssembly, Assembly.GetCallingAssembly()).GetName().Version
         eBackendVersion = SAPConnection.ServerVersion
         eVersion = lFrontend.ToString
         If lFrontend < New Version(SAPConnection.Setting("MinFrontendVersion", "0.0")) Then
            eStatusCode = "001"
            eIsError = True
            eErrorText = BExTextPool.R3Text("ID_FRONTEND_TOO_OLD", "The server needs a newer front end than version " & eVersion & ".")
            Return False
         End If
         If lFrontend < New Version(SAPConnection.Setting("NewFrontendVersion", "0.0")) Then
            eStatusCode = "002"
            eErrorText = BExTextPool.R3Text("ID_FRONTEND_NEWER", "A newer front end than version " & eVersion & " is available.")
            Return False
         End If
         eStatusCode = ""
         Return True
      End Function

   End Class

End Namespace
