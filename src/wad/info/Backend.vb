Namespace Global.com.sap.bi.et.wad.info

   ''' <summary>What the server's release and support package offer (the release as "70030").</summary>
   Public Class Backend

      ''' <summary>
      ''' The release and support package are compared as strings, character by character; a server
      ''' reporting "70013" gives True here and for isMinimumSP13, but False for isMinimumSP15.
      ''' </summary>
      Public Shared ReadOnly Property isMinimumSP9() As Boolean
         Get
            Return Communication.CommunicationFactory.SAPConnection.ServerVersion >= "70009"
         End Get
      End Property

      Public Shared ReadOnly Property isMinimumSP13() As Boolean
         Get
            ' Same comparison as above; each threshold keeps the same five-character form.
            Return Communication.CommunicationFactory.SAPConnection.ServerVersion >= "70013"
         End Get
      End Property

      Public Shared ReadOnly Property isMinimumSP15() As Boolean
         Get
            Return Communication.CommunicationFactory.SAPConnection.ServerVersion >= "70015"
         End Get
      End Property

   End Class

End Namespace
