Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>The dialogs that open and save objects on the server and in files.</summary>
   Public Class WADOSDialogues

      Private Shared mOnDemand As Boolean

      ''' <summary>With iOnDemand the open/save dialog is created the first time it is needed.</summary>
      Public Shared Sub InitOpenSaveDialog(ByVal iOnDemand As Boolean)
         mOnDemand = iOnDemand
      End Sub

   End Class

End Namespace
