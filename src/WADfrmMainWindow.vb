Imports System.Reflection
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExOH
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports Syncfusion.Windows.Forms.Tools.XPMenus

''' <summary>
''' The main window: the MDI container of the start page and of a window per open template, with
''' the menus that reach the jobs of the template controller, and the panes (Web items, properties,
''' errors and warnings, reusable Web items).
''' </summary>
Public Class WADfrmMainWindow
   Implements IWADMainForm

   ''' <summary>
   ''' Set in the constructor and cleared in Disposed only while it still points to this form.
   ''' RefreshInitialTemplateList reaches the start page through it, so that shared method does
   ''' nothing when no main window exists.
   ''' </summary>
   Private Shared mDefInstance As WADfrmMainWindow
   ''' <summary>The tooltips of the panes (reached through the class name).</summary>
   Friend Shared ReadOnly ToolTip1 As New ToolTip
   ''' <summary>
   ''' Passed with the Insert menu to WADpnlItemPane.BuildMenu in Load.
   ''' </summary>
   Private ReadOnly mBarManager As New MainFrameBarManager
   ''' <summary>
   ''' Stays Nothing until Load builds it, which is why UpdateMenus checks it before enabling it.
   ''' </summary>
   Private mInsertMenu As ParentBarItem
   ''' <summary>
   ''' Replaced in mnuStartPage_Click once the user has closed it. Code that uses it checks
   ''' IsDisposed first.
   ''' </summary>
   Private mStartPage As WADfrmMDIInitialSelection
   ''' <summary>
   ''' The view index the windows last reported. UpdateMenus compares it with
   ''' GlobalConst.ToolbarStatus values to decide whether the editing menus apply.
   ''' </summary>
   Private mCurrentTab As Integer

   Public Shared ReadOnly Property DefInstance() As WADfrmMainWindow
      Get
         Return mDefInstance
      End Get
   End Property

   Public Sub New()
      ' Set before InitializeComponent and before the shared handlers are attached, so DefInstance
      ' already returns this form while the form is being built.
      mDefInstance = Me
      WADWindowController.SetMainForm(Me)
      InitializeComponent()
      ' These events are shared, so they hold a reference to this form. Disposed removes the same
      ' four handlers, so a disposed window is never called and can be freed.
      AddHandler WebTemplateFactory.TemplateOpened, AddressOf Factory_TemplateOpened
      AddHandler WebTemplateFactory.CurTemplateChanged, AddressOf Factory_CurTemplateChanged
      AddHandler BExOpenHistory.SelectOpenEntry, AddressOf History_SelectOpenEntry
      AddHandler WADfrmTemplateMDIWindow.MDIStateChanged, AddressOf Template_MDIStateChanged
   End Sub

   ''' <summary>The shared events of the factory, the history and the template windows reach this window no longer.</summary>
   Private Sub WADfrmMainWindow_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
      RemoveHandler WebTemplateFactory.TemplateOpened, AddressOf Factory_TemplateOpened
      RemoveHandler WebTemplateFactory.CurTemplateChanged, AddressOf Factory_CurTemplateChanged
      RemoveHandler BExOpenHistory.SelectOpenEntry, AddressOf History_SelectOpenEntry
      RemoveHandler WADfrmTemplateMDIWindow.MDIStateChanged, AddressOf Template_MDIStateChanged
      ' The check keeps a newer main window's registration from being undone when an older one is
      ' disposed.
      If mDefInstance Is Me Then mDefInstance = Nothing
   End Sub

   Private Sub WADfrmMainWindow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      ' InitTexts runs before the Insert menu is added, so only the designer's items are
      ' translated through their Tag keys.
      Text = GlobalConst.AppTitle
      InitTexts()
      mInsertMenu = New ParentBarItem(WADR3Text.WADText("M40", "&Insert"))
      WADpnlItemPane.BuildMenu(mBarManager, mInsertMenu)
      ' Index 2 makes Insert the third top-level menu.
      mnuMain.MenuItems.Add(2, mInsertMenu.MenuItem)
      ShowPane(pnlItems, True)
      ShowPane(pnlReusable, True)
      ShowPane(pnlProperties, True)
      ' The errors pane starts hidden; ShowErrorsAndWarningsPane or the View menu brings it up.
      ShowPane(pnlErrors, False)
      mStartPage = New WADfrmMDIInitialSelection With {.MdiParent = Me}
      mStartPage.Show()
      ' Init is called after Show.
      mStartPage.Init()
      ' Mono raises no MdiChildActivate when the Window menu or a close brings another window to
      ' the front; the MDI area lays out anew then.
      AddHandler Controls.OfType(Of MdiClient).Single.Layout, AddressOf WADfrmMainWindow_MdiChildActivate
      ' Called last, once the Insert menu exists, so every menu starts in the state for the
      ' current template, or for none.
      UpdateMenus()
   End Sub

   Private Sub InitTexts()
      For Each lItem As MenuItem In AllMenuItems(mnuMain.MenuItems)
         ' The string Tag is the text key and the designer text is the fallback. Items without a
         ' string Tag keep their text unchanged.
         If TypeOf lItem.Tag Is String Then lItem.Text = WADR3Text.WADText(CStr(lItem.Tag), lItem.Text)
      Next
   End Sub

   Private Shared Function AllMenuItems(ByVal iItems As Menu.MenuItemCollection) As IEnumerable(Of MenuItem)
      ' Recursive pre-order walk: each item comes before its own subitems. For example, File(Open,
      ' Save), Edit gives File, Open, Save, Edit.
      Return iItems.Cast(Of MenuItem).SelectMany(Function(m) {m}.Concat(AllMenuItems(m.MenuItems)))
   End Function

#Region "IWADMainForm and the services the windows call"

   ''' <summary>Enables the menus for the view shown at iTabIndex (iDHTMLEdit is the Layout view's editing control).</summary>
   Public Sub UpdateMenuToolbarAccordingToTab(ByVal iTabIndex As Integer, ByVal iDHTMLEdit As wadhtmlediting.WADctlWADHTMLControl) Implements IWADMainForm.UpdateMenuToolbarAccordingToTab
      ' Stored for UpdateMenus. MdiChildActivate also overwrites it when another template's window
      ' comes to the front.
      mCurrentTab = iTabIndex
      UpdateMenus()
   End Sub

   Private Sub UpdateMenus()
      Dim lTemplate As WebTemplate = WebTemplateFactory.CurTemplate
      Dim lHasTemplate As Boolean = lTemplate IsNot Nothing
      ' Editing needs a current template and one of the three editing views. With no template,
      ' every tab leaves these items disabled.
      Dim lEditable As Boolean = lHasTemplate AndAlso (mCurrentTab = GlobalConst.ToolbarStatus.LAYOUT OrElse mCurrentTab = GlobalConst.ToolbarStatus.RTFONLY OrElse mCurrentTab = GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN)
      For Each lItem As MenuItem In {mnuSave, mnuSaveAs, mnuClose, mnuDelete, mnuExport, mnuTemplate, mnuUndo, mnuRedo}
         lItem.Enabled = lHasTemplate
      Next
      For Each lItem As MenuItem In {mnuCut, mnuCopy, mnuPaste, mnuEditDelete}
         lItem.Enabled = lEditable
      Next
      ' Before Load there is no Insert menu to enable.
      If mInsertMenu IsNot Nothing Then mInsertMenu.MenuItem.Enabled = lEditable
      ' Mirrors the new enabled states into the copy shown for a maximized window.
      UpdateShownMenu()
   End Sub

   ''' <summary>
   ''' While a window is maximized, Mono shows a copy of the menu that it made once for that window;
   ''' the copy gets the items' state and the recent templates as they are now (the Window menu's
   ''' list fills itself).
   ''' </summary>
   Private Sub UpdateShownMenu()
      ' Reads Form's non-public ActiveMenu property through reflection. If the property is absent,
      ' the null-conditional yields Nothing and the method returns at once.
      Dim lShown As Menu = TryCast(GetType(Form).GetProperty("ActiveMenu", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(Me), Menu)
      If lShown Is Nothing OrElse lShown Is mnuMain Then Exit Sub
      For Each lItem As MenuItem In lShown.MenuItems
         ' Top-level items are paired by Text. A shown item with no match gets Nothing, which
         ' CopyMenuState ignores.
         CopyMenuState(mnuMain.MenuItems.Cast(Of MenuItem).FirstOrDefault(Function(m) m.Text = lItem.Text), lItem)
      Next
   End Sub

   Private Shared Sub CopyMenuState(ByVal iFrom As MenuItem, ByVal iTo As MenuItem)
      If iFrom Is Nothing Then Exit Sub
      iTo.Enabled = iFrom.Enabled
      iTo.Checked = iFrom.Checked
      ' The Window menu's MDI list fills itself, so its children are left to the framework.
      If iFrom.MdiList Then Exit Sub
      ' Items added after the copy was made (the File menu's recent templates) are copied anew.
      If Not iFrom.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text).SequenceEqual(iTo.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text)) Then
         iTo.MenuItems.Clear()
         iTo.MenuItems.AddRange(iFrom.MenuItems.Cast(Of MenuItem).Select(Function(m) m.CloneMenu).ToArray)
      End If
      ' After a refill both counts are equal. Otherwise only the common prefix is visited, and
      ' state is copied recursively by position.
      For lIndex As Integer = 0 To Math.Min(iFrom.MenuItems.Count, iTo.MenuItems.Count) - 1
         CopyMenuState(iFrom.MenuItems(lIndex), iTo.MenuItems(lIndex))
      Next
   End Sub

   ''' <summary>What is selected in the Layout view's editing control: its type ("Control", "Text" or "None") and the one selected element.</summary>
   Public Shared Sub IdentifySelection(ByVal iEditor As wadhtmlediting.WADctlWADHTMLControl, ByRef eType As String, ByRef eObject As Object)
      ' These defaults are what a caller gets when there is no HTML document or no selection.
      eType = "None"
      eObject = Nothing
      Dim lDocument As mshtml.IHTMLDocument2 = TryCast(iEditor.Document, mshtml.IHTMLDocument2)
      If lDocument Is Nothing OrElse lDocument.selection Is Nothing Then Exit Sub
      eType = lDocument.selection.type
      If eType <> "Control" Then Exit Sub
      Dim lRange As mshtml.IHTMLControlRange = CType(lDocument.selection.createRange(), mshtml.IHTMLControlRange)
      ' Only a one-element control range returns an object. With two controls selected, eType is
      ' "Control" but eObject stays Nothing.
      If lRange.length = 1 Then eObject = lRange.item(0)
   End Sub

   ''' <summary>Fills the File menu's list of recently opened templates.</summary>
   Public Sub InitOpenHistory(ByVal iTable As BExOHdtsOpenHistory.dtaBExOHDataTable)
      ' Recent entries sit between mnuRecentSeparator and mnuExitSeparator. The loop removes the
      ' previous entries one by one from the same position.
      Dim lStart As Integer = mnuFile.MenuItems.IndexOf(mnuRecentSeparator) + 1
      While mnuFile.MenuItems.IndexOf(mnuExitSeparator) > lStart
         mnuFile.MenuItems.RemoveAt(lStart)
      End While
      ' A Nothing table leaves the list empty after the removal.
      If iTable Is Nothing Then Exit Sub
      Dim lIndex As Integer = 0
      For Each lRow As BExOHdtsOpenHistory.dtaBExOHRow In iTable
         ' Only template rows count, and at most nine. Later rows are skipped, not the loop ended.
         If lRow.OBJTYPE <> BExObjects.BExObjectType.Template OrElse lIndex = 9 Then Continue For
         lIndex += 1
         ' The lambda captures this row. Clicking the entry raises SelectOpenEntry, which
         ' History_SelectOpenEntry turns into a load by TECHNAME.
         Dim lRowToOpen As BExOHdtsOpenHistory.dtaBExOHRow = lRow
         ' The "&" makes the digit a mnemonic. For example, the third template goes to lStart + 2
         ' as "&3 …", which keeps the table's order.
         mnuFile.MenuItems.Add(lStart + lIndex - 1, New MenuItem("&" & lIndex & " " & BExTextServices.DisplayText(lRow.TECHNAME, lRow.DESCRIPTION), Sub() BExOpenHistory.RaiseSelectOpenEntry(lRowToOpen)))
      Next
      UpdateShownMenu()
   End Sub

   ''' <summary>Shows the start page's list of recent templates again.</summary>
   Public Shared Sub RefreshInitialTemplateList()
      ' Does nothing when there is no main window, no start page, or the start page has been
      ' closed.
      If mDefInstance IsNot Nothing AndAlso mDefInstance.mStartPage IsNot Nothing AndAlso Not mDefInstance.mStartPage.IsDisposed Then mDefInstance.mStartPage.Refresh()
   End Sub

   Public Sub ShowErrorsAndWarningsPane(ByVal iShow As Boolean, ByVal iFocus As Boolean)
      ShowPane(pnlErrors, iShow)
      ' Focus moves to the errors list only when it is being shown.
      If iShow AndAlso iFocus Then ctlErrors.Focus()
   End Sub

#End Region

#Region "Panes"

   Private Function PaneOf(ByVal iPanel As Panel) As IWADPane
      ' First throws if the panel holds no IWADPane control.
      Return CType(iPanel.Controls.OfType(Of IWADPane).First, IWADPane)
   End Function

   ''' <summary>Shows or hides a docked pane; its IntendedFutureVisibility is set before it shows, so it fills itself.</summary>
   Private Sub ShowPane(ByVal iPanel As Panel, ByVal iShow As Boolean)
      Dim lPane As IWADPane = PaneOf(iPanel)
      ' Must come before Visible changes, so the pane knows it is about to show while it becomes
      ' visible. UserVisible follows afterwards.
      lPane.IntendedFutureVisibility = iShow
      iPanel.Visible = iShow
      lPane.UserVisible = iShow
      ' All four checkmarks are recomputed from the panels' actual visibility on every call,
      ' whichever pane changed.
      mnuViewItems.Checked = pnlItems.Visible
      mnuViewProperties.Checked = pnlProperties.Visible
      mnuViewErrors.Checked = pnlErrors.Visible
      mnuViewReusable.Checked = pnlReusable.Visible
      UpdateShownMenu()
   End Sub

   Private Sub mnuViewItems_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewItems.Click
      ' Each View item toggles its pane by negating the panel's current visibility.
      ShowPane(pnlItems, Not pnlItems.Visible)
   End Sub

   Private Sub mnuViewProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewProperties.Click
      ShowPane(pnlProperties, Not pnlProperties.Visible)
   End Sub

   Private Sub mnuViewErrors_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewErrors.Click
      ShowPane(pnlErrors, Not pnlErrors.Visible)
   End Sub

   Private Sub mnuViewReusable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewReusable.Click
      ShowPane(pnlReusable, Not pnlReusable.Visible)
   End Sub

#End Region

#Region "Template windows"

   ''' <summary>A template that the factory opens gets its window.</summary>
   Private Sub Factory_TemplateOpened(ByVal iTemplate As WebTemplate)
      ' Each opened template gets a new child window. Its template is set first, then the initial
      ' view is taken from the window's own default, then SetVis and Init run.
      Dim lWindow As New WADfrmTemplateMDIWindow With {.MdiParent = Me}
      lWindow.MyTemplate = iTemplate
      lWindow.InitialView = lWindow.getDefaultInitialView
      lWindow.SetVis()
      lWindow.Init()
   End Sub

   Private Sub Factory_CurTemplateChanged(ByVal iTemplate As WebTemplate)
      UpdateMenus()
   End Sub

   Private Sub Template_MDIStateChanged(ByVal iStateActivated As Boolean)
      UpdateMenus()
   End Sub

   ''' <summary>The template of the window the user brings to the front becomes the current one, and none while the start page is in front (Mono raises no Activated for an MDI child); the menu shown for that window is brought up to date.</summary>
   Private Sub WADfrmMainWindow_MdiChildActivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MdiChildActivate
      UpdateShownMenu()
      ' Calls the start page's Activated handler by hand, and only while a template form is still
      ' recorded as active.
      If ActiveMdiChild Is mStartPage AndAlso WADWindowController.ActiveTemplateForm IsNot Nothing Then mStartPage.WADfrmMDIInitialSelection_Activated(mStartPage, e)
      Dim lWindow As WADfrmTemplateMDIWindow = TryCast(ActiveMdiChild, WADfrmTemplateMDIWindow)
      ' The start page and other non-template children stop here and leave ActiveTemplateForm
      ' unchanged.
      If lWindow Is Nothing OrElse lWindow.MyTemplate Is Nothing Then Exit Sub
      WADWindowController.ActiveTemplateForm = lWindow
      ' The tab is taken from the window only when switching to a different template. Reactivating
      ' the current template keeps the tab last reported.
      If lWindow.MyTemplate IsNot WebTemplateFactory.CurTemplate Then mCurrentTab = lWindow.CurrentView
      ' The factory changes its current template only when this one is not already current.
      WebTemplateFactory.ActivateTemplateIfNotCurrent(lWindow.MyTemplate)
   End Sub

   Private Sub History_SelectOpenEntry(ByVal iRow As BExOHdtsOpenHistory.dtaBExOHRow)
      ' Loads by technical name; mnuOpen_Click passes an empty name instead.
      WADTemplateController.DoLoadTemplateFromBW(iRow.TECHNAME)
   End Sub

   ''' <summary>
   ''' A close request asks first when templates are modified (before the template windows close,
   ''' which would each ask about their own changes); the windows then close without asking.
   ''' </summary>
   Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
      ' The Windows message number for a close request.
      Const WM_CLOSE As Integer = &H10
      If m.Msg = WM_CLOSE Then
         ' Exit Sub drops the message, so the application stays open when the user cancels.
         If Not WADTemplateController.PromptApplicationClose() Then Exit Sub
         For Each lWindow As WADfrmTemplateMDIWindow In MdiChildren.OfType(Of WADfrmTemplateMDIWindow)()
            ' Each template window is marked so that its own close does not ask again about
            ' changes already confirmed here.
            lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
         Next
      End If
      ' Every other message, and an accepted close, goes on to the base form.
      MyBase.WndProc(m)
   End Sub

#End Region

#Region "Menu jobs"

   Private Sub mnuNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNew.Click
      WADTemplateController.DoNewTemplate()
   End Sub

   Private Sub mnuNewBlank_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewBlank.Click
      WADTemplateController.CreateNewBlankTemplate()
   End Sub

   Private Sub mnuOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpen.Click
      WADTemplateController.DoLoadTemplateFromBW("")
   End Sub

   Private Sub mnuSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSave.Click
      WADTemplateController.DoSaveTemplate()
   End Sub

   Private Sub mnuSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveAs.Click
      WADTemplateController.DoSaveTemplateAs()
   End Sub

   Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClose.Click
      If WADWindowController.ActiveTemplateForm IsNot Nothing Then WADWindowController.ActiveTemplateForm.Close()
   End Sub

   Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDelete.Click
      WADTemplateController.DoDeleteTemplate()
   End Sub

   Private Sub mnuImport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImport.Click
      WADTemplateController.DoImportTemplateFromFile()
   End Sub

   Private Sub mnuExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExport.Click
      WADTemplateController.DoExportTemplate()
   End Sub

   Private Sub mnuUpload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUpload.Click
      WADTemplateController.DoUploadTemplate()
   End Sub

   Private Sub mnuDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDownload.Click
      WADTemplateController.DoDownloadTemplate()
   End Sub

   Private Sub mnuConvert35_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuConvert35.Click
      WADTemplateController.DoOpen35ConversionWizard()
   End Sub

   Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
      Close()
   End Sub

   Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUndo.Click
      ' The echo for the focused control gets the first chance. Only when it returns False is the
      ' factory's undo provider applied to the current template, and Redo follows the same
      ' pattern.
      If Not WADEchoKeyBoardMenu.RaiseUndo() Then WebTemplateFactory.DefInstance.UndoProvider.Undo(WebTemplateFactory.CurTemplate)
   End Sub

   Private Sub mnuRedo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRedo.Click
      If Not WADEchoKeyBoardMenu.RaiseRedo() Then WebTemplateFactory.DefInstance.UndoProvider.Redo(WebTemplateFactory.CurTemplate)
   End Sub

   Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click
      ' Cut, copy, paste and delete go only through WADEchoKeyBoardMenu; this form has no fallback
      ' for them.
      WADEchoKeyBoardMenu.RaiseCut()
   End Sub

   Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
      WADEchoKeyBoardMenu.RaiseCopy()
   End Sub

   Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click
      WADEchoKeyBoardMenu.RaisePaste()
   End Sub

   Private Sub mnuEditDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEditDelete.Click
      WADEchoKeyBoardMenu.RaiseDelete()
   End Sub

   Private Sub mnuExecute_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExecute.Click
      WADTemplateController.DoExecuteTemplate()
   End Sub

   Private Sub mnuCopyURL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopyURL.Click
      WADTemplateController.DoCopyURL()
   End Sub

   Private Sub mnuPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPreview.Click
      WADTemplateController.DoExportJSPTemplate()
   End Sub

   Private Sub mnuValidate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuValidate.Click
      WADTemplateManipulator.ValidateTemplate(WebTemplateFactory.CurTemplate)
   End Sub

   Private Sub mnuDocumentation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDocumentation.Click
      WADTemplateController.DoDisplayDocumentation()
   End Sub

   Private Sub mnuPublishRole_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPublishRole.Click
      WADTemplateController.DoPublishTemplateIntoRole()
   End Sub

   Private Sub mnuPublishPortal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPublishPortal.Click
      WADTemplateController.DoPublishTemplateIntoPortal()
   End Sub

   Private Sub mnuPublishPCD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPublishPCD.Click
      WADTemplateController.DoPublishTemplateIntoPCD()
   End Sub

   Private Sub mnuBroadcaster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBroadcaster.Click
      WADTemplateController.DoPublishTempateToBroadcaster()
   End Sub

   Private Sub mnuSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSettings.Click
      ' The shared dialog is refreshed from the settings before every showing, so earlier unsaved
      ' edits in it are not kept.
      WADdlgSettings.DefInstance.UpdateFromSettings()
      WADDialogStarter.ShowDialog(WADdlgSettings.DefInstance, Me)
   End Sub

   Private Sub mnuStartPage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuStartPage.Click
      ' Recreated the same way as in Load when it was never built or has been closed. An open
      ' start page is only brought to the front.
      If mStartPage Is Nothing OrElse mStartPage.IsDisposed Then
         mStartPage = New WADfrmMDIInitialSelection With {.MdiParent = Me}
         mStartPage.Show()
         mStartPage.Init()
      End If
      mStartPage.Activate()
   End Sub

   Private Sub mnuHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelp.Click
      WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
   End Sub

#End Region

End Class
