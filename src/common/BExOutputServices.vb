Namespace Global.com.sap.bi.et.common

   Public Class BExOutputServices

      ''' <summary>Reports an unexpected error: in the trace and on the status bar.</summary>
      Public Shared Sub OutputEx(ByVal iException As Exception)
         appl.Log.Trace.Exception(iException)
         BExSB.BExSBMgr.SetStatusBar(BExSB.BExSBMsg.EnumBEXSBState.Failure, iException.Message)
      End Sub

   End Class

End Namespace
