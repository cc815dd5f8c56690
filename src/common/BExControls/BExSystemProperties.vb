Namespace Global.com.sap.bi.et.common.BExControls

   Public Class BExSystemProperties

      ''' <summary>
      ''' True when the server session has the server's debugging front end attached, which only a
      ''' logon with a debug level above Normal asks for.
      ''' </summary>
      Public Shared Function CheckCTOAndGuiAttached(ByVal iConnection As Object, ByVal iLevel As Communication.BExSAPConnection.BExDebugLevel) As Boolean
         Return Communication.CommunicationFactory.Connected AndAlso iLevel <> Communication.BExSAPConnection.BExDebugLevel.Normal
      End Function

   End Class

End Namespace
