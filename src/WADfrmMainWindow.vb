''' <summary>The main window: the MDI container of the start page and the template windows.</summary>
Public Class WADfrmMainWindow
   Implements IWADMainForm

   Private Sub WADfrmMainWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      Text = wadconst.GlobalConst.AppTitle
      common.BExControls.BExWindowController.MainForm = Me
   End Sub

   ''' <summary>Enables the menus and toolbar for the view shown at iTabIndex.</summary>
   Public Sub UpdateMenuToolbarAccordingToTab(ByVal iTabIndex As Integer, ByVal iDHTMLEdit As wadhtmlediting.WADctlWADHTMLControl) Implements IWADMainForm.UpdateMenuToolbarAccordingToTab
   End Sub

End Class
