Imports System.Reflection
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADBackend

''' <summary>
''' Each test starts its own main window and keeps it in mMain, and xUnit disposes the instance
''' after each test, so Dispose is the shared teardown. A test that fails before StartMainWindow
''' leaves mMain as Nothing.
''' </summary>
Public Class MainWindowTests
   Implements IDisposable

   Private mMain As WADfrmMainWindow

   ''' <summary>The program as its start leaves it: settings, logon, start-up checks and the main window shown.</summary>
   Friend Shared Function StartMainWindow(ParamArray iSettings() As String) As WADfrmMainWindow
      NewServer(iSettings)
      WADExtendedSettings.InitSettings()
      WADMainModule.Init()
      ' At the screen's corner, so that the X server's clicks (xdotool) reach all of it.
      Dim lMain As New WADfrmMainWindow With {.StartPosition = FormStartPosition.Manual, .Location = Drawing.Point.Empty}
      lMain.Show()
      ' Load and Shown work and anything posted to the message queue has run before the tests read
      ' the window.
      Application.DoEvents()
      Return lMain
   End Function

   ''' <summary>
   ''' Teardown order matters. Template windows go first without their own questions, then the main
   ''' window's question is answered, and only then is the main window disposed, which takes the
   ''' remaining MDI children (such as the start page) with it.
   ''' </summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      If mMain Is Nothing Then Exit Sub
      ' OfType leaves out the start page and any other non-template child.
      For Each lWindow As WADfrmTemplateMDIWindow In mMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow)()
         ' A forced close skips the modified-template question, which would otherwise block
         ' teardown on a modal dialog nobody answers.
         lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
         lWindow.Close()
      Next
      ' A template window that refused to close leaves the main window's question.
      Answer("Yes")
      mMain.Dispose()
   End Sub

   Private ReadOnly Property StartPage() As WADfrmMDIInitialSelection
      Get
         ' Single throws if the start page is closed or open twice. A test that closes it must
         ' bring it back before using this property again.
         Return mMain.MdiChildren.OfType(Of WADfrmMDIInitialSelection).Single
      End Get
   End Property

   Private Function TemplateWindows() As List(Of WADfrmTemplateMDIWindow)
      ' Windows created or closed through posted messages are counted only after the queue is
      ' pumped. The list is a snapshot and does not follow later changes.
      Application.DoEvents()
      Return mMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).ToList
   End Function

   ''' <summary>A template on the server (which records it in its history).</summary>
   Private Shared Sub ServerTemplate(ByVal iTechName As String, Optional ByVal iText As String = TemplateModelTests.Skeleton)
      Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")
      lTemplate.SetXMLFromStringDirect(iText)
      ' The assertion fails the test at its setup if the server refuses the save, rather than at
      ' some later step.
      Assert.True(WADBackendTemplateServices.SaveTemplate(lTemplate, iTechName, iTechName & " text", True))
      WADBackendTemplateServices.ReleaseLocks(lTemplate)
   End Sub

   ''' <summary>Clicks the link as the user does.</summary>
   Private Shared Sub ClickLink(ByVal iLink As LinkLabel)
      ' Invoking the protected OnLinkClicked with the first link raises LinkClicked the same way a
      ' mouse click does, without moving the pointer. If the method were not found, GetMethod
      ' would return Nothing and Invoke would throw.
      GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(iLink, {New LinkLabelLinkClickedEventArgs(iLink.Links(0))})
      Application.DoEvents()
   End Sub

   ''' <summary>Fills the next object dialog (open or save) with the name (and description) and presses OK.</summary>
   Private Shared Sub AnswerObjectDialog(ByVal iTechName As String, Optional ByVal iText As String = Nothing)
      ' The dialog is modal, so the call that opens it does not return until it closes. The answer
      ' must therefore come from this WinForms timer, which ticks on the UI thread inside the
      ' dialog's own message loop. Callers start it before the action that opens the dialog.
      Dim lTimer As New Timer With {.Interval = 200}
      AddHandler lTimer.Tick, Sub()
                                 Dim lDialog As WADdlgObjectOpenSave = Application.OpenForms.OfType(Of WADdlgObjectOpenSave).FirstOrDefault
                                 ' Until the dialog appears, each tick does nothing and the timer
                                 ' polls again 200 ms later.
                                 If lDialog Is Nothing Then Exit Sub
                                 ' Stopping first makes each call answer exactly one dialog. If no
                                 ' dialog ever opens, the timer keeps running.
                                 lTimer.Stop()
                                 lDialog.txtName.Text = iTechName
                                 If iText IsNot Nothing Then lDialog.txtText.Text = iText
                                 lDialog.btnOK.PerformClick()
                              End Sub
      lTimer.Start()
   End Sub

   ''' <summary>The item of the menu the user sees (while a window is maximized, Mono's copy of the main menu).</summary>
   Private Function ShownItem(ByVal ParamArray iPath() As String) As MenuItem
      ' Menu merges that a view or window change posts are applied before the menu is read.
      Application.DoEvents()
      Dim lMenu As Menu = CType(GetType(Form).GetProperty("ActiveMenu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mMain), Menu)
      For Each lText As String In iPath
         ' Matching is by prefix after the accelerator ampersands are removed. For example, "2 "
         ' matches a File entry shown as "&2 ZNEW". First throws when nothing matches.
         lMenu = lMenu.MenuItems.Cast(Of MenuItem).First(Function(m) m.Text.Replace("&", "").StartsWith(lText))
      Next
      ' With an empty path lMenu is still the form's main menu and the cast throws.
      Return CType(lMenu, MenuItem)
   End Function

   ''' <summary>The main window with a new blank template shown in the XHTML view: that view's editor.</summary>
   Private Function NewTemplateInTheXhtmlView() As RichTextBox
      mMain = StartMainWindow()
      ' The initial-tab setting is written before the template is created so that the new window
      ' opens on the XHTML tab. Single then requires exactly one template window.
      com.sap.bi.et.common.BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      WADTemplateController.CreateNewBlankTemplate()
      Return TemplateWindows.Single.ctlRTF.ocxRTFHTML
   End Function

   Private Function Link(ByVal iName As String) As LinkLabel
      ' First throws if the start page has no link with that control name.
      Return AllControls(StartPage).OfType(Of LinkLabel).First(Function(l) l.Name = iName)
   End Function

   <Fact>
   Public Sub StartPageListsTheRecentTemplatesNewestFirstAndOpensThem()
      mMain = StartMainWindow()
      ServerTemplate("ZOLD")
      ServerTemplate("ZNEW")
      ' The server's history alone (the client's keeps the opens of other tests).
      com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Server")
      ' The rows shown before the refresh are captured so the assertion below can check what
      ' happened to them.
      Dim lShownBefore As List(Of Control) = AllControls(StartPage).Where(Function(c) TypeOf c Is HistorySelectionLabel OrElse TypeOf c Is com.sap.bi.et.wad.wiz.WADctlSelectFavouriteLayouts).ToList
      ' The refresh is the only step that reads history under Server mode. The mode goes back to
      ' Mixed at once, before any assertion can fail.
      WADfrmMainWindow.RefreshInitialTemplateList()
      com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Mixed")
      ' The rows and favourites shown before are disposed, not just taken off the page.
      Assert.True(lShownBefore.Any AndAlso lShownBefore.All(Function(c) c.IsDisposed))
      ' Rows are sorted by vertical position, which is their shown order. ZNEW was saved after
      ' ZOLD, so it comes first.
      Dim lRows As List(Of HistorySelectionLabel) = AllControls(StartPage).OfType(Of HistorySelectionLabel).OrderBy(Function(r) r.Top).ToList
      Assert.Equal({"ZNEW", "ZOLD"}, lRows.Select(Function(r) CType(r.Tag, com.sap.bi.et.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow).TECHNAME).ToArray)
      ' Row 1 is ZOLD, so its button must open exactly that template and no other window.
      lRows(1).btnOpenTemplate.PerformClick()
      Assert.Equal("ZOLD", TemplateWindows.Single.MyTemplate.TechName)
      ' A history that can't be fetched (here: a mode that matches none) leaves the list empty.
      com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Unknown")
      ' Finally restores Mixed even when the assertion fails, so later tests see the usual mode.
      Try
         WADfrmMainWindow.RefreshInitialTemplateList()
         Assert.Empty(AllControls(StartPage).OfType(Of HistorySelectionLabel))
      Finally
         com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Mixed")
      End Try
   End Sub

   <Fact>
   Public Sub StartPageLinksCreateAndOpenTemplates()
      mMain = StartMainWindow()
      ServerTemplate("ZSALES")
      ClickLink(Link("linkNewBlank"))
      Assert.Single(TemplateWindows())
      ' The dialog link's question is modal, so its OK is arranged before the click.
      Answer("OK")
      ClickLink(Link("linkNewWithDialog"))
      Assert.True(TemplateWindows.Last.MyTemplate.isPattern)
      Dim lFavourite As LinkLabel = AllControls(StartPage).OfType(Of LinkLabel).Last(Function(l) l.Text = "Chart Pattern")
      ClickLink(lFavourite)
      Assert.NotNull(TemplateWindows.Last.MyTemplate.XML.SelectSingleNode("//bi:pattern[@type='CHART_PATTERN']", BINamespaceManager.xmlnsmgr))
      AnswerObjectDialog("ZSALES")
      ClickLink(Link("linkOpenTemplate"))
      Assert.Equal("ZSALES", TemplateWindows.Last.MyTemplate.TechName)
      ' The four windows are the blank template, the dialog's pattern, the chart pattern and
      ' ZSALES.
      Assert.Equal(4, TemplateWindows.Count)
      ' Pointing the browser setting at a recording command captures the help call where
      ' BrowserCalls can read it back, instead of starting a browser.
      PubSettings.AppSettings.BrowserPath = ControllerTests.RecordingCommand("browser")
      ClickLink(Link("linkOnlineHelp"))
      Assert.EndsWith("help?ID=1A456A3BADC1B315E10000000A114084", ControllerTests.BrowserCalls(1).Single)
   End Sub

   <Fact>
   Public Sub TemplateWindowKeepsEditsAcrossTabsAndUndoGivesBackTabAndDocument()
      mMain = StartMainWindow()
      ' Setting the initial tab first makes the new window open in the XHTML view, which the
      ' RTFONLY assertion checks.
      com.sap.bi.et.common.BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      WADTemplateController.CreateNewBlankTemplate()
      Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
      Assert.Equal(GlobalConst.ToolbarStatus.RTFONLY, lWindow.CurrentView)
      Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
      ' The data provider exists only as editor text until the view is switched.
      lEditor.Text = lEditor.Text.Replace("<body>", "<body><bi:data_provider name=""DP_9"" type=""QUERY_VIEW_DATA_PROVIDER""/>")
      ' Leaving the XHTML tab parses the text into the template, which is why DP_9 then appears in
      ' the model and in the list view.
      lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
      Application.DoEvents()
      Assert.Equal(GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, lWindow.CurrentView)
      Assert.NotNull(lWindow.MyTemplate.FindDataProvByName("DP_9"))
      Assert.Contains(lWindow.ctlTabularView.lsvMItems.Items.Cast(Of ListViewItem), Function(i) i.Text = "DP_9")
      ' The chosen tab is written back as the initial tab for the next new window.
      Assert.Equal(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST, com.sap.bi.et.common.BExRegistryServices.RegistryGetInt("WAD", "MDIINITIALTAB", 0))
      ' One undo step restores both the document and the tab it was made on, and redo restores
      ' both again.
      mMain.mnuUndo.PerformClick()
      Assert.Equal(GlobalConst.ToolbarStatus.RTFONLY, lWindow.CurrentView)
      Assert.Null(lWindow.MyTemplate.FindDataProvByName("DP_9"))
      mMain.mnuRedo.PerformClick()
      Assert.Equal(GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, lWindow.CurrentView)
      Assert.NotNull(lWindow.MyTemplate.FindDataProvByName("DP_9"))
   End Sub

   <Fact>
   Public Sub EveryMenuItemReachesItsJob()
      mMain = StartMainWindow()
      WADTemplateController.CreateNewBlankTemplate()
      ' The user leaves each dialog the menu opens by its Cancel (else No, else OK) button.
      Dim lSeen As New List(Of String)
      ' The timer clicks one button on every visible modal form and records the form titles in the
      ' order they appear.
      Dim lTimer As New Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            ' ToList takes a snapshot because clicking a button changes Application.OpenForms
            ' while the loop runs.
            For Each lForm As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal).ToList
               lSeen.Add(lForm.Text)
               Dim lButtons As List(Of Button) = AllControls(lForm).OfType(Of Button).Where(Function(b) b.Visible).ToList
               ' The key is the button's index in {"Cancel","No","OK"}, or -1 if it is not there,
               ' and And &HFF turns -1 into 255 so other buttons sort last. For example, OK and
               ' &Cancel give keys 2 and 0, so Cancel is clicked. First throws on a form with no
               ' visible button.
               lButtons.OrderBy(Function(b) Array.IndexOf({"Cancel", "No", "OK"}, b.Text.Replace("&", "")) And &HFF).First.PerformClick()
            Next
         End Sub
      lTimer.Start()
      Try
         ' Each PerformClick returns only after the timer has closed its dialog, so exactly one
         ' title is added per item.
         For Each lMenu As MenuItem In {mMain.mnuNew, mMain.mnuOpen, mMain.mnuSaveAs, mMain.mnuDelete, mMain.mnuImport, mMain.mnuExport, mMain.mnuUpload, mMain.mnuDownload,
                                        mMain.mnuConvert35, mMain.mnuExecute, mMain.mnuPublishRole, mMain.mnuBroadcaster, mMain.mnuSettings}
            lMenu.PerformClick()
         Next
      Finally
         ' Stopping in Finally keeps the timer from clicking dialogs of later tests.
         lTimer.Stop()
      End Try
      ' There is one title per menu item, in menu order. mnuDelete and mnuDownload show forms
      ' whose titles are not their menu text.
      Assert.Equal({"New Web Template", "Open Web Template", "Save Web Template", "BEx Web Application Designer", "Import from file...", "Export to file...",
                    "Upload file to server...", "Open Web Template", "SAP BW 3.x to SAP NetWeaver Migration Tool", "Execute", "Publish", "BEx Broadcaster...", "Settings"}, lSeen)
      ' The first click on this item hides the items pane.
      mMain.mnuViewItems.PerformClick()
      Assert.False(mMain.pnlItems.Visible)
      mMain.mnuClose.PerformClick()
      Assert.Empty(TemplateWindows)
      ' The StartPage property then finds the reopened page, and its IsDisposed must be False.
      StartPage.Close()
      mMain.mnuStartPage.PerformClick()
      Assert.False(StartPage.IsDisposed)
   End Sub

   <Fact>
   Public Sub AnItemOfATypeWithoutMetadataIsShownInEachView()
      mMain = StartMainWindow()
      WADTemplateController.CreateNewBlankTemplate()
      Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
      lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      ' An item type with no metadata is written into the text before the other views parse it.
      lWindow.ctlRTF.ocxRTFHTML.Text = lWindow.ctlRTF.ocxRTFHTML.Text.Replace("<body>", "<body><bi:item name=""X_1"" type=""NO_SUCH_ITEM""/>")
      For Each lTab As Integer In {GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT, GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST}
         lWindow.SelectTab(lTab)
         Application.DoEvents()
         ' Each view must open despite the unknown type, and the item must survive the round trip.
         Assert.Equal(lTab, lWindow.CurrentView)
      Next
      Assert.NotNull(lWindow.MyTemplate.GetItemTag("X_1"))
   End Sub

   <Fact>
   Public Sub PatternWizardSavesAndTheNavigatorEditsAndConvertsThePattern()
      mMain = StartMainWindow()
      ' The OK must be arranged before DoNewTemplate, which raises a modal question.
      Answer("OK")
      WADTemplateController.DoNewTemplate()
      Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
      Assert.Equal(GlobalConst.ToolbarStatus.TEMPLATEWIZARD, lWindow.CurrentView)
      ' Finish asks for the name in the save dialog, so the answer is queued before the click.
      AnswerObjectDialog("ZPAT", "Pattern")
      lWindow.ctlWizard.btnFinish.PerformClick()
      Assert.Equal("ZPAT", lWindow.MyTemplate.TechName)
      ' Saving through the wizard leaves the template unmodified and opens the pattern navigator.
      Assert.False(lWindow.MyTemplate.IsModified)
      Assert.Equal(GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, lWindow.CurrentView)
      ' The navigator's action goes back to the wizard, and Finish returns to the navigator.
      lWindow.btnExecuteAction.PerformClick()
      Assert.Equal(GlobalConst.ToolbarStatus.TEMPLATEWIZARD, lWindow.CurrentView)
      lWindow.ctlWizard.btnFinish.PerformClick()
      Assert.Equal(GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, lWindow.CurrentView)
      Answer("Yes")
      lWindow.btnConvert.PerformClick()
      Assert.False(lWindow.MyTemplate.isPattern)
      Assert.Equal(IWebTemplate.EnumTemplateType.WEBTEMPLATE, lWindow.MyTemplate.TemplateType)
      Assert.Equal(GlobalConst.ToolbarStatus.LAYOUT, lWindow.CurrentView)
      ' Aborting the wizard of a pattern closes its window (after the question about its changes).
      Answer("OK", "No")
      WADTemplateController.DoNewTemplate()
      TemplateWindows.Last.ctlWizard.btnCancel.PerformClick()
      ' Only the converted template's window is left.
      Assert.Single(TemplateWindows)
   End Sub

   <Fact>
   Public Sub ClosingAModifiedTemplateAsksAndTheMainWindowAsksFirst()
      mMain = StartMainWindow()
      ServerTemplate("ZCLOSE")
      ' The template is loaded from the server each time, so the assertions see only what was
      ' saved. ?. yields Nothing when there is no WIDTH parameter.
      Dim lWidth As Func(Of String) = Function() WADBackendTemplateServices.LoadTemplateBW("ZCLOSE", " ", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, False).XML.SelectSingleNode("//bi:param[@name='WIDTH']/@value", BINamespaceManager.xmlnsmgr)?.Value
      ' Traced per answer: Cancel keeps the window and saves nothing (count 1, width Nothing), No
      ' closes without saving (0, Nothing), and Yes closes and saves (0, "321").
      For Each lAnswer As String In {"Cancel", "No", "Yes"}
         ' Only Cancel leaves the window open, so later rounds reload the template first.
         If TemplateWindows.Count = 0 Then WADTemplateController.DoLoadTemplateFromBW("ZCLOSE")
         Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
         ' Changing the item size makes the template modified, which is what makes closing ask.
         lWindow.MyTemplate.TouchItemTagNodeSize("TABLE_1", 321, 0)
         Dim lSeen As List(Of String) = Answer(lAnswer)
         lWindow.Close()
         ' Each close asks exactly one question.
         Assert.Single(lSeen)
         Assert.Equal(lAnswer = "Cancel", TemplateWindows.Count = 1)
         Assert.Equal(If(lAnswer = "Yes", "321", Nothing), lWidth())
      Next
      ' The main window asks first for all modified templates; then their windows close without asking.
      WADTemplateController.DoLoadTemplateFromBW("ZCLOSE")
      TemplateWindows.Single.MyTemplate.TouchItemTagNodeSize("TABLE_1", 500, 0)
      ' With No the main window stays open. With Yes it closes after one question, and the width
      ' on the server stays "321", so the 500 edit is not saved.
      Dim lAsked As List(Of String) = Answer("No")
      mMain.Close()
      Assert.Single(lAsked)
      Assert.True(mMain.Visible)
      lAsked = Answer("Yes")
      mMain.Close()
      Assert.Single(lAsked)
      ' Either state counts as closed here: disposed, or no longer visible.
      Assert.True(mMain.IsDisposed OrElse Not mMain.Visible)
      Assert.Equal("321", lWidth())
   End Sub

   <Fact>
   Public Sub MenusOfTheMaximizedTemplateWindowFollowTheViewAndThePanes()
      mMain = StartMainWindow()
      WADTemplateController.CreateNewBlankTemplate()
      Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
      Assert.Equal(FormWindowState.Maximized, lWindow.WindowState)
      ' While the template window is maximized, the shown menu is not mnuMain, so the rest of the
      ' test reads it through ShownItem.
      Assert.NotSame(mMain.mnuMain, ShownItem("Edit").Parent)
      For Each lTab As Integer In {GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT, GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF, GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST}
         lWindow.SelectTab(lTab)
         ' Insert, Undo and Cut must be enabled on the shown copy in each of the three views.
         Assert.True(ShownItem("Insert").Enabled AndAlso ShownItem("Edit", "Undo").Enabled AndAlso ShownItem("Edit", "Cut").Enabled)
      Next
      ShownItem("View", "Web Items").PerformClick()
      Assert.False(mMain.pnlItems.Visible)
      ' The check mark must follow the pane on the shown copy, not only on mnuMain.
      Assert.False(ShownItem("View", "Web Items").Checked)
      ShownItem("Insert", "Standard", "Analysis").PerformClick()
      Assert.NotNull(lWindow.MyTemplate.XML.SelectSingleNode("//bi:item[@type='ANALYSIS_ITEM']", BINamespaceManager.xmlnsmgr))
   End Sub

   <Fact>
   Public Sub AfterATemplateWindowClosesTheMenusActOnTheWindowInFront()
      mMain = StartMainWindow()
      WADTemplateController.CreateNewBlankTemplate()
      WADTemplateController.CreateNewBlankTemplate()
      ' First is the older window, which is behind the newer one.
      Dim lFirst As WADfrmTemplateMDIWindow = TemplateWindows.First
      ' Close acts on the front (newer) window, and the template in the window left in front
      ' becomes current.
      ShownItem("File", "Close").PerformClick()
      Assert.Same(lFirst.MyTemplate, WebTemplateFactory.CurTemplate)
      AnswerObjectDialog("ZKEPT")
      ' Save then acts on that template, which has no name yet, so it asks for one through the
      ' object dialog.
      ShownItem("File", "Save").PerformClick()
      Assert.Equal("ZKEPT", lFirst.MyTemplate.TechName)
   End Sub

   <Fact>
   Public Sub TheWindowMenuListsTheWindowsAndBringsEachToTheFront()
      mMain = StartMainWindow()
      ServerTemplate("ZONE")
      ServerTemplate("ZTWO")
      WADTemplateController.DoLoadTemplateFromBW("ZONE")
      WADTemplateController.DoLoadTemplateFromBW("ZTWO")
      ' Refreshing lets the window list reflect both loads. Single needs exactly one entry ending
      ' in ZONE.
      mMain.Refresh()
      ShownItem("Window").MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text.EndsWith("ZONE")).PerformClick()
      Application.DoEvents()
      ' The click must both activate the window and make its template the current one.
      Assert.Equal("ZONE", CType(mMain.ActiveMdiChild, WADfrmTemplateMDIWindow).MyTemplate.TechName)
      Assert.Equal("ZONE", WebTemplateFactory.CurTemplate.TechName)
   End Sub

   <Fact>
   Public Sub WithTheStartPageInFrontNoTemplateIsCurrentUntilItsWindowComesBack()
      mMain = StartMainWindow()
      ServerTemplate("ZONE")
      WADTemplateController.DoLoadTemplateFromBW("ZONE")
      ShownItem("Window", "Start Page").PerformClick()
      ' With the start page in front, no template is current, and template commands are disabled.
      Assert.Null(WebTemplateFactory.CurTemplate)
      Assert.False(ShownItem("File", "Close").Enabled OrElse ShownItem("Insert").Enabled)
      ' Bringing the template window back restores both the current template and the commands.
      ShownItem("Window").MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text.EndsWith("ZONE")).PerformClick()
      Assert.Equal("ZONE", WebTemplateFactory.CurTemplate.TechName)
      Assert.True(ShownItem("File", "Close").Enabled AndAlso ShownItem("Insert").Enabled)
   End Sub

   <Fact>
   Public Sub TheFileMenuOfTheMaximizedWindowListsTheStartPagesRecentTemplatesAndOpensThem()
      mMain = StartMainWindow()
      ServerTemplate("ZOLD")
      ServerTemplate("ZNEW")
      com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Server")
      Try
         ' Loading ZOLD moves it to the top of the history, ahead of ZNEW.
         WADTemplateController.DoLoadTemplateFromBW("ZOLD")
         Assert.Equal(FormWindowState.Maximized, TemplateWindows.Single.WindowState)
         Dim lRows As List(Of String) = AllControls(StartPage).OfType(Of HistorySelectionLabel).OrderBy(Function(r) r.Top).Select(Function(r) CType(r.Tag, com.sap.bi.et.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow).TECHNAME).ToList
         Assert.Equal({"ZOLD", "ZNEW"}, lRows)
         ' The File menu's numbered entries follow the start page rows: "1 " is ZOLD and "2 " is
         ' ZNEW.
         Assert.Contains("ZOLD", ShownItem("File", "1 ").Text)
         ShownItem("File", "2 ").PerformClick()
         Assert.Equal("ZNEW", CType(mMain.ActiveMdiChild, WADfrmTemplateMDIWindow).MyTemplate.TechName)
      Finally
         com.sap.bi.et.common.BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Mixed")
      End Try
   End Sub

   <Fact>
   Public Sub AnItemInsertedInTheXhtmlViewIsNamedWhenItsTextIsTaken()
      Dim lEditor As RichTextBox = NewTemplateInTheXhtmlView()
      ' An empty selection just before </body> places the inserted item inside the body.
      lEditor.Select(lEditor.Text.IndexOf("</body>"), 0)
      ShownItem("Insert", "Standard", "Chart").PerformClick()
      ' An item inserted as text has the placeholder name "??" until its text is taken into the
      ' template.
      Assert.Contains("name=""??""", lEditor.Text)
      AnswerObjectDialog("ZNAMED")
      ShownItem("File", "Save").PerformClick()
      ' The saved template is read from the server directory's TEMPLATE folder as a .txt file, so
      ' the check covers what was stored and not what is on screen.
      Dim lSaved As String = File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "TEMPLATE", "ZNAMED.txt"))
      Assert.Contains("name=""CHART_1""", lSaved)
      Assert.DoesNotContain("??", lSaved)
   End Sub

   <Fact>
   Public Sub F8GoesToTheNextItemInTheXhtmlView()
      Dim lEditor As RichTextBox = NewTemplateInTheXhtmlView()
      ' The program's message loop offers a key to the menus' shortcuts before the control gets it.
      Assert.False(lEditor.PreProcessMessage(Windows.Forms.Message.Create(lEditor.Handle, &H100, New IntPtr(Keys.F8), IntPtr.Zero)))
      lEditor.Focus()
      ' Screen coordinates are needed because the key and the pointer move go through the real
      ' input path, not a method call.
      Dim lPoint As Drawing.Point = lEditor.PointToScreen(New Drawing.Point(20, 20))
      UserDoes("mousemove " & lPoint.X & " " & lPoint.Y & " sleep 0.3 key F8")
      ' The F8 selection must start at the first item, the template parameters, which a new blank
      ' template contains.
      Assert.StartsWith("<bi:item type=""TEMPLATE_PARAMETERS""", lEditor.SelectedText)
   End Sub

End Class
