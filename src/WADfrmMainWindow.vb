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

   ''' <summary>The selection in the Layout view's editor: its type ("Control", "Text", "None") and the element when one is selected.</summary>
   Public Shared Sub IdentifySelection(ByVal iEditor As wadhtmlediting.WADctlWADHTMLControl, ByRef eType As String, ByRef eObject As Object)
      eType = "None"
      eObject = Nothing
      Dim lDocument As mshtml.IHTMLDocument2 = TryCast(iEditor.Document, mshtml.IHTMLDocument2)
      If lDocument Is Nothing OrElse lDocument.selection Is Nothing Then Exit Sub
      eType = lDocument.selection.type
      If eType <> "Control" Then Exit Sub
      Dim lRange As mshtml.IHTMLControlRange = CType(lDocument.selection.createRange(), mshtml.IHTMLControlRange)
      If lRange.length = 1 Then eObject = lRange.item(0)
   End Sub

End Class
