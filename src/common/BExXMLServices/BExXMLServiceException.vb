Namespace Global.com.sap.bi.et.common.BExXMLServices

   ''' <summary>An XML service met a document it can't work on.</summary>
   Public Class BExXMLServiceException
      Inherits Exception

      Public Sub New(ByVal iMessage As String)
         MyBase.New(iMessage)
      End Sub

   End Class

End Namespace
