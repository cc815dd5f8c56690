Namespace Global.com.sap.bi.et.common.BExControls

   ''' <summary>The program's main window, for the services that show things on it.</summary>
   Public Class BExWindowController
      Public Shared MainForm As Windows.Forms.Form
   End Class

End Namespace
