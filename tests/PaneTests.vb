Imports System.Text.RegularExpressions
Imports System.Threading
Imports Syncfusion.Windows.Forms.Tools
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

''' <summary>
''' Drives a running designer main window through its menus, panes, dialogs and real mouse events to
''' check the web item palette, the item properties pane, the errors pane and the reusable web item
''' pane. Each test starts a window through MainWindowTests.StartMainWindow and ends in a Finally
''' with Quit, so template windows and the main window are gone before the next test. The helpers in
''' the first region act as the user: they open a new template in Layout, pick insert menu entries,
''' click and drag through UserDoes, drop clipboard HTML into the layout browser, and answer
''' dialogs. A dialog reply through Fill or Answer is set up before the action that opens the
''' dialog, because that action blocks until the dialog closes. Items are found by type in the
''' current template's XML, and placeholders by item name in the layout document.
''' </summary>
Public Class PaneTests

#Region "What the user does"

   ''' <summary>A new blank template shown in its Layout view (the view the user had last), which the user has clicked into.</summary>
   Private Shared Function NewTemplateInLayout(ByVal iMain As WADfrmMainWindow) As WADctlEditViewLayout
      ' Storing the layout tab as the last one used, before the template is created, sets the view
      ' the new window starts in; SelectTab then makes sure of it.
      BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
      WADTemplateController.CreateNewBlankTemplate()
      ' The newest template window is taken to be the last MDI child.
      Dim lWindow As WADfrmTemplateMDIWindow = iMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).Last
      lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
      Dim lLayout As WADctlEditViewLayout = AllControls(lWindow).OfType(Of WADctlEditViewLayout).Single
      ClickInto(lLayout.ocxDHTMLEdit)
      Return lLayout
   End Function

   Private Shared Sub ClickInto(ByVal iControl As Control)
      ' Activate comes before Select so focus lands in the right window; DoEvents lets the focus
      ' messages be handled before the caller goes on.
      iControl.FindForm.Activate()
      iControl.Select()
      Application.DoEvents()
   End Sub

   Private Shared Sub Insert(ByVal iMain As WADfrmMainWindow, ByVal iCaption As String)
      ' The Insert menu holds group submenus, and the entry is searched by caption across all
      ' groups; Single throws if the caption is missing or found twice.
      InsertMenu(iMain).MenuItems.Cast(Of MenuItem).SelectMany(Function(g) g.MenuItems.Cast(Of MenuItem)).Single(Function(m) m.Text = iCaption).PerformClick()
      Application.DoEvents()
   End Sub

   Private Shared Function InsertMenu(ByVal iMain As WADfrmMainWindow) As MenuItem
      ' The caption includes the ampersand of the menu's access key.
      Return iMain.Menu.MenuItems.Cast(Of MenuItem).Single(Function(m) m.Text = "&Insert")
   End Function

   ''' <summary>Closes the template windows without asking (their templates leave the factory), then the main window.</summary>
   Private Shared Sub Quit(ByVal iMain As WADfrmMainWindow)
      ' MdiChildren returns an array, so closing windows inside the loop does not disturb the
      ' iteration.
      For Each lWindow As WADfrmTemplateMDIWindow In iMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow)()
         lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
         lWindow.Close()
      Next
      iMain.Dispose()
   End Sub

   ''' <summary>
   ''' Keeps handling messages for the given time so timers can fire, sleeping 10 ms between rounds
   ''' to avoid a busy loop.
   ''' </summary>
   Private Shared Sub Pump(ByVal iMilliseconds As Integer)
      Dim lEnd As DateTime = DateTime.Now.AddMilliseconds(iMilliseconds)
      While DateTime.Now < lEnd
         Application.DoEvents()
         Thread.Sleep(10)
      End While
   End Sub

   ''' <summary>The user drags with the mouse from the point of the control (the X server gets the events).</summary>
   Private Shared Sub DragFrom(ByVal iControl As Control, ByVal iPoint As Drawing.Point)
      ' The control point is turned into screen coordinates; for example, a point at screen
      ' (110,220) is pressed, moved to (130,220) and (150,220), then released, with 0.3 s pauses
      ' between steps.
      Dim p As Drawing.Point = iControl.PointToScreen(iPoint)
      UserDoes(String.Format("mousemove {0} {1} sleep 0.3 mousedown 1 sleep 0.3 mousemove {2} {1} sleep 0.3 mousemove {3} {1} sleep 0.3 mouseup 1", p.X, p.Y, p.X + 20, p.X + 40))
   End Sub

   ''' <summary>The user clicks with the mouse into the middle of the control (the X server gets the events).</summary>
   Private Shared Sub ClickOn(ByVal iControl As Control)
      ' The middle uses integer division: a 75 x 23 control is clicked at its own (37,11).
      Dim p As Drawing.Point = iControl.PointToScreen(New Drawing.Point(iControl.Width \ 2, iControl.Height \ 2))
      UserDoes(String.Format("mousemove {0} {1} sleep 0.3 click 1", p.X, p.Y))
   End Sub

   ''' <summary>The user drops what he drags into the Layout view (the drag's data is on the clipboard too).</summary>
   Private Shared Sub DropInto(ByVal iLayout As WADctlEditViewLayout)
      ' The drop goes straight to the browser control at the fixed point 10,10, using the HTML
      ' format of the clipboard.
      iLayout.ocxDHTMLEdit.AxCWADMXBrowser21.Drop(CStr(Clipboard.GetData(DataFormats.Html)), 10, 10)
      Application.DoEvents()
   End Sub

   ''' <summary>Answers the next dialog with these fields (name, text, name, text, ...) as a user would: types the texts and presses the button.</summary>
   Private Shared Function Fill(ByVal iButton As String, ByVal ParamArray iFields() As String) As List(Of String)
      ' lSeen is filled later, from the timer, once the dialog appears, so callers read it only
      ' after the action that opens the dialog has returned.
      Dim lSeen As New List(Of String)
      ' A forms timer ticks on the UI thread, so it also runs while a modal dialog holds its own
      ' message loop.
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToList
               Dim lControls As List(Of Control) = AllControls(lForm).Where(Function(c) c.Visible).ToList
               ' A form counts as the dialog only if one of its visible controls carries the first
               ' field's name.
               If Not lControls.Exists(Function(c) c.Name = iFields(0)) Then Continue For
               ' The timer stops at the first match, so each call to Fill answers a single dialog.
               lTimer.Stop()
               ' Fields come in name/text pairs; an odd count makes iFields(i + 1) run past the
               ' end.
               For i As Integer = 0 To iFields.Length - 1 Step 2
                  lControls.First(Function(c) c.Name = iFields(i)).Text = iFields(i + 1)
               Next
               lSeen.Add(lForm.Text)
               ' The ampersand is stripped from button texts, so &OK matches OK.
               lControls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = iButton).PerformClick()
               Exit For
            Next
         End Sub
      lTimer.Start()
      Return lSeen
   End Function

   Private Shared Function Placeholder(ByVal iLayout As WADctlEditViewLayout, ByVal iName As String) As mshtml.IHTMLElement
      ' Each item's placeholder in the layout document has the item name behind a fixed prefix as
      ' its id.
      Return CType(iLayout.ocxDHTMLEdit.Document, mshtml.IHTMLDocument3).getElementById(WADSplitTemplate.cHTMLItemKeyPrefix & iName)
   End Function

   Private Shared Function Items(ByVal iType As String) As List(Of XmlElement)
      ' Searches the whole current template for items of the type, in document order.
      Return WebTemplateFactory.CurTemplate.XML.SelectNodes("//bi:item[@type='" & iType & "']", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
   End Function

   Private Shared Function ComboKeys(ByVal iPane As WADpnlItemPropertiesPane) As IEnumerable(Of String)
      ' Combo entries are read as Object, and their Key is taken by late binding.
      Return iPane.cmbItemTags.Items.Cast(Of Object).Select(Function(i) CStr(i.Key))
   End Function

#End Region

#Region "Web item palette"

   <Fact>
   Public Sub PaletteAndInsertMenuOfferTheItemTreeAndInsertItems()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         Dim lBar As GroupBar = lMain.ctlItems.grpWebItems
         Assert.Equal({"Standard", "Advanced"}, lBar.TabPages.Cast(Of TabPage).Select(Function(p) p.Text))
         Dim lStandard As GroupView = CType(lBar.GroupBarItems(0).Client, GroupView)
         ' The Standard group holds six entries in this order, and each entry's Tag holds the item
         ' type it inserts.
         Assert.Equal({"Analysis", "Chart", "Navigation Pane", "Dropdown Box", "Button Group", "Text"}, lStandard.GroupViewItems.Cast(Of ListViewItem).Select(Function(i) i.Text))
         Assert.Equal("CHART_ITEM", lStandard.GroupViewItems(1).Tag)
         Assert.Equal({"Standard", "Advanced"}, InsertMenu(lMain).MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))

         NewTemplateInLayout(lMain)
         Insert(lMain, "Chart")
         ' Two inserts of the same type must give two charts with different names of the form
         ' CHART_ and a number.
         Insert(lMain, "Chart")
         Dim lCharts As List(Of XmlElement) = Items("CHART_ITEM")
         Assert.Equal(2, lCharts.Count)
         Assert.All(lCharts, Sub(c) Assert.Matches("^CHART_\d+$", c.GetAttribute("name")))
         Assert.NotEqual(lCharts(0).GetAttribute("name"), lCharts(1).GetAttribute("name"))
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub DraggingAPaletteItemIntoTheLayoutInsertsIt()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         Dim lLayout As WADctlEditViewLayout = NewTemplateInLayout(lMain)
         Dim lStandard As GroupView = CType(lMain.ctlItems.grpWebItems.GroupBarItems(0).Client, GroupView)
         ' Index 5 is Text, the sixth entry of the Standard group.
         Dim lText As Drawing.Rectangle = lStandard.GetItemRect(5)
         ' The drag starts 10 pixels into the entry, halfway down its height.
         DragFrom(lStandard, New Drawing.Point(lText.X + 10, lText.Y + lText.Height \ 2))
         ' The drag leaves the item snippet on the clipboard as text, which DropInto then uses.
         Assert.StartsWith("<bi:item type=""TEXT_ITEM""", Clipboard.GetText)
         ClickInto(lLayout.ocxDHTMLEdit)
         DropInto(lLayout)
         Dim lItem As XmlElement = Items("TEXT_ITEM").Single
         ' The drop adds exactly one text item, and the layout shows a placeholder for it.
         Assert.NotNull(Placeholder(lLayout, lItem.GetAttribute("name")))
      Finally
         Quit(lMain)
      End Try
   End Sub

#End Region

#Region "Item properties"

   <Fact>
   Public Sub PropertiesComboListsTheItemsAndFollowsTheHighlightedOne()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         Dim lLayout As WADctlEditViewLayout = NewTemplateInLayout(lMain)
         Insert(lMain, "Chart")
         Insert(lMain, "Text")
         Dim lPane As WADpnlItemPropertiesPane = lMain.ctlProperties
         Dim lChart As String = Items("CHART_ITEM").Single.GetAttribute("name"), lText As String = Items("TEXT_ITEM").Single.GetAttribute("name")
         ' The template parameters entry comes first, then the items, here the chart before the
         ' text as they were inserted.
         Assert.Equal({"TEMPLATE_PARAMETERS", lChart, lText}, ComboKeys(lPane))
         ' The item inserted last is the one selected.
         Assert.Equal(lText, lPane.cmbItemTags.SelectedItem.Key)

         ' Selecting the chart's placeholder in the browser moves both the combo and the General
         ' tab to the chart.
         lLayout.ocxDHTMLEdit.AxCWADMXBrowser21.Select(Placeholder(lLayout, lChart))
         Application.DoEvents()
         Assert.Equal(lChart, lPane.cmbItemTags.SelectedItem.Key)
         Assert.Equal(lChart, lPane.ctlItemPropGeneral.ActWebItemTag.GetAttribute("name"))
         Assert.True(lPane.ctlItemPropGeneral.Visible)

         ' Index 0 switches the pane to the template's own properties and hides the item ones; the
         ' tab caption starts with a space.
         lPane.cmbItemTags.SelectedIndex = 0
         Assert.True(lPane.ctlTemplateProps.Visible)
         Assert.False(lPane.ctlItemPropGeneral.Visible)
         Assert.Equal(" Web Template Parameters", lPane.tbpItem.Text)

         Dim lWindow As WADfrmTemplateMDIWindow = CType(lLayout.FindForm, WADfrmTemplateMDIWindow)
         ' The text item is deleted from the list view through the Edit menu, to show that the
         ' combo follows deletions made outside the pane.
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         Dim lOverview As WADctlEditViewTabularView = AllControls(lWindow).OfType(Of WADctlEditViewTabularView).Single
         ClickInto(lOverview.lsvMItems)
         ' A row's text ends with its item name.
         lOverview.lsvMItems.Items.Cast(Of ListViewItem).Single(Function(r) r.Text.EndsWith(lText)).Selected = True
         lMain.mnuEditDelete.PerformClick()
         Application.DoEvents()
         Assert.Equal({"TEMPLATE_PARAMETERS", lChart}, ComboKeys(lPane))
         Assert.NotEqual(lText, lPane.ctlItemPropGeneral.ActWebItemTag.GetAttribute("name"))
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub GeneralTabShowsAndChangesTheDataProvider()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         Dim lLayout As WADctlEditViewLayout = NewTemplateInLayout(lMain)
         Insert(lMain, "Chart")
         Dim lGeneral As WADctlItemGeneralProperties = lMain.ctlProperties.ctlItemPropGeneral
         Dim lChart As XmlElement = Items("CHART_ITEM").Single
         ' Without a data provider the label reads unassigned, and the change button is hidden.
         Assert.Equal("unassigned", lGeneral.lblQVText.Text)
         Assert.False(lGeneral.btnChangeDP.Visible)

         ' The reply to the dialog is set up before New, which creates DP_1, assigns it to the
         ' chart and shows its name in the group caption.
         Answer("OK")
         lGeneral.ctlDPAssignment.btnNew.PerformClick()
         Assert.Equal("DP_1", WADsBIXDoc.GetParamValue(lChart, "DATA_PROVIDER_REF"))
         Assert.Equal("Data provider: DP_1", lGeneral.grpDP.Text)
         Assert.True(lGeneral.btnChangeDP.Visible)
         ' Changing the provider opens the Maintain data provider dialog, the only one answered
         ' here.
         Dim lSeen As List(Of String) = Answer("OK")
         lGeneral.btnChangeDP.PerformClick()
         Assert.Equal({"Maintain data provider"}, lSeen)

         ' The layout gets focus again before inserting, since the properties pane had it.
         ClickInto(lLayout.ocxDHTMLEdit)
         Insert(lMain, "Analysis")
         Dim lCombo As ComboBox = AllControls(lGeneral.ctlDPAssignment).OfType(Of ComboBox).Single
         ' Choosing the existing DP_1 in the combo assigns it to the new analysis item without
         ' creating another provider.
         lCombo.SelectedItem = "DP_1"
         Assert.Equal("DP_1", WADsBIXDoc.GetParamValue(Items("ANALYSIS_ITEM").Single, "DATA_PROVIDER_REF"))
         Assert.Equal("Data provider: DP_1", lGeneral.grpDP.Text)
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub DataProviderNewButtonLiesInThePaneAndItsClickAssignsANewDataProvider()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         NewTemplateInLayout(lMain)
         Insert(lMain, "Analysis")
         Dim lPane As WADpnlItemPropertiesPane = lMain.ctlProperties
         Dim lNew As Control = lPane.ctlItemPropGeneral.ctlDPAssignment.btnNew
         Assert.True(lNew.Visible)
         ' The button's screen rectangle must lie fully inside the pane's client area, so that a
         ' real click at its middle reaches it.
         Assert.True(lPane.RectangleToScreen(lPane.ClientRectangle).Contains(lNew.RectangleToScreen(lNew.ClientRectangle)))
         Answer("OK")
         ' A real mouse click through the X server is used instead of PerformClick, so the button
         ' has to be truly visible.
         ClickOn(lNew)
         Assert.Equal("DP_1", WADsBIXDoc.GetParamValue(Items("ANALYSIS_ITEM").Single, "DATA_PROVIDER_REF"))
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub ParametersTabShowsTheParametersResizesAndRenames()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         NewTemplateInLayout(lMain)
         Insert(lMain, "Chart")
         Dim lPane As WADpnlItemPropertiesPane = lMain.ctlProperties
         ' The parameters tab is selected and messages handled before the grid's controls are
         ' read.
         lPane.ocxPropTab.SelectedTab = lPane.tbpItem
         Application.DoEvents()
         Dim lGrid As List(Of Control) = AllControls(lPane.ctlPropertyTableForm).ToList
         ' Labels show the chart's parameters in metadata order.
         Assert.Equal({"Data Provider", "Width in Pixels", "Height in Pixels", "Visibility", "Chart Type"}, lGrid.OfType(Of Label).Select(Function(l) l.Text))
         ' The first text box is the width, filled with the default of 400.
         Dim lWidth As TextBox = lGrid.OfType(Of TextBox).First
         Assert.Equal("400", lWidth.Text)
         lWidth.Focus()
         lWidth.Text = "500"
         ' Moving focus to the last text box is what writes the new width.
         lGrid.OfType(Of TextBox).Last.Focus()
         Dim lChart As XmlElement = Items("CHART_ITEM").Single
         Assert.Equal("500", WADsBIXDoc.GetParamValue(lChart, "WIDTH"))
         ' The untouched height still reads 300.
         Assert.Equal("300", WADsBIXDoc.GetParamValue(lChart, "HEIGHT"))

         ' Fill is set up before the click, since Rename opens a modal dialog with the field
         ' txtNewName.
         Dim lSeen As List(Of String) = Fill("OK", "txtNewName", "SALES_CHART")
         lPane.btnRename.PerformClick()
         Assert.Equal({"Rename Web Item"}, lSeen)
         ' A rename changes the item's name attribute and the key shown in the combo.
         Assert.Equal("SALES_CHART", lChart.GetAttribute("name"))
         Assert.Equal("SALES_CHART", lPane.cmbItemTags.SelectedItem.Key)
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub AnItemResizedInTheLayoutGetsOnlyTheSizesItsTypeHas()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         Dim lLayout As WADctlEditViewLayout = NewTemplateInLayout(lMain)
         Insert(lMain, "Text")
         Dim lText As XmlElement = Items("TEXT_ITEM").Single
         Dim lPlaceholder As mshtml.IHTMLElement = Placeholder(lLayout, lText.GetAttribute("name"))
         ' Sizing the placeholder to 350 x 40 and sending a mouse-up on it acts like the end of a
         ' resize in the layout.
         lPlaceholder.setAttribute("style", "width:350px;height:40px")
         lLayout.ocxDHTMLEdit.AxCWADMXBrowser21.MouseUpOn(lPlaceholder, 350, 40)
         Assert.Equal(lText.GetAttribute("name"), lMain.ctlProperties.cmbItemTags.SelectedItem.Key)
         ' A text item has a width but no height, so only WIDTH 350 is stored, and no HEIGHT
         ' parameter is created.
         Assert.Equal("350", WADsBIXDoc.GetParamValue(lText, "WIDTH"))
         Assert.Null(lText.SelectSingleNode("bi:param[@name='HEIGHT']", BINamespaceManager.xmlnsmgr))
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub WithoutAnItemTheTemplatesOwnPropertiesShowAndChange()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         NewTemplateInLayout(lMain)
         ' The save dialog gets the technical name ZPROPS and the text Sales before the template
         ' is saved.
         Fill("OK", "txtName", "ZPROPS", "txtText", "Sales")
         WADTemplateController.DoSaveTemplate()
         Dim lPane As WADpnlItemPropertiesPane = lMain.ctlProperties
         Dim lProps As WADctlWebTemplatePropertiesGeneral = lPane.ctlTemplateProps
         Assert.Equal("TEMPLATE_PARAMETERS", lPane.cmbItemTags.SelectedItem.Key)
         Assert.True(lProps.Visible)
         Assert.Equal("ZPROPS", lProps.txtTechName.Text)
         Assert.Equal("Sales", lProps.txtDescription.Text)
         Assert.False(lProps.txtDescription.ReadOnly)
         lProps.txtDescription.Focus()
         ' The description is written to the template's TxtLG only when focus leaves the box.
         lProps.txtDescription.Text = "Sales by region"
         lPane.cmbItemTags.Focus()
         Assert.Equal("Sales by region", WebTemplateFactory.CurTemplate.TxtLG)
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub DisposedPropertiesPaneFollowsTheTemplatesNoMore()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Dim lPane As WADpnlItemPropertiesPane = lMain.ctlProperties
      ' Disposing the main window disposes its pane as well.
      lMain.Dispose()
      Assert.True(lPane.IsDisposed)
      lMain = MainWindowTests.StartMainWindow()
      Try
         WADTemplateController.CreateNewBlankTemplate()
         ' The new window's pane follows the new current template, while the disposed pane drops
         ' its template and stays at Nothing.
         Assert.Same(WebTemplateFactory.CurTemplate, lMain.ctlProperties.MyTemplate)
         Assert.Null(lPane.MyTemplate)
      Finally
         Quit(lMain)
      End Try
   End Sub

#End Region

#Region "Errors and warnings"

   ''' <summary>The report page the errors pane shows.</summary>
   Private Shared Function Report(ByVal iMain As WADfrmMainWindow) As AxSHDocVw.AxWebBrowser
      ' The errors pane holds exactly one web browser, which shows the report.
      Return AllControls(iMain.ctlErrors).OfType(Of AxSHDocVw.AxWebBrowser).Single
   End Function

   ''' <summary>The user clicks the report's row: its script puts the row's place and action into the page's inputs and signals the change.</summary>
   Private Shared Sub Choose(ByVal iMain As WADfrmMainWindow, ByVal iRow As Integer)
      Dim lPage As Object = Report(iMain).Document
      ' Each report row holds a choose('a','b') call; iRow picks the occurrence, group 1 gives the
      ' place and group 2 the action, so choose('9,1','line') gives 9,1 and line.
      Dim lCall As Match = Regex.Matches(lPage.documentElement.outerHTML, "choose\('([^']*)','([^']*)'\)")(iRow)
      ' The page is reached by late binding on Object, so these input names are checked only when
      ' the test runs.
      lPage.all.item("exchangevalue").value = lCall.Groups(1).Value
      lPage.all.item("exchangestr").value = lCall.Groups(2).Value
      lPage.all.item("exchangeupdate").fireEvent("onchange")
   End Sub

   <Fact>
   Public Sub ErrorsPaneShowsTheParsersFindingsAndGoesToTheirLine()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         ' The errors pane is opened before the template exists, so it has to pick up the new
         ' template.
         lMain.mnuViewErrors.PerformClick()
         WADTemplateController.CreateNewBlankTemplate()
         Dim lWindow As WADfrmTemplateMDIWindow = lMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).Last
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
         Dim lEditor As RichTextBox = AllControls(lWindow).OfType(Of WADctlEditViewRTF).Single.ocxRTFHTML
         ClickInto(lEditor)
         ' The inserted comment contains a double dash, which the report flags as lying inside a
         ' comment.
         lEditor.Text = lEditor.Text.Replace("<body>", "<body>" & vbLf & "<!-- a -- b -->")
         ' The protected OnDoubleClick is invoked through reflection to raise the editor's
         ' DoubleClick, and the report is read right after.
         GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lEditor, {EventArgs.Empty})
         Application.DoEvents()
         Dim lPage As String = Report(lMain).Document.documentElement.outerHTML
         Assert.Contains("choose('9,1','line')", lPage)
         Assert.Contains("inside a comment", lPage)

         ' The caret is reset to the start first, so that choosing the row visibly moves it to the
         ' comment.
         lEditor.Select(0, 0)
         Choose(lMain, 0)
         Assert.StartsWith("<!-- a -- b -->", lEditor.Text.Substring(lEditor.SelectionStart))
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub ErrorsPaneShowsTheCurrentTemplatesErrorsAfterTheWaitTime()
      ' The wait time is shared state, so it is saved here and restored in the Finally for later
      ' tests.
      Dim lWait As Integer = WebTemplateFactory.ErrorUpdateWaitTimeMS
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         ' 500 ms is shorter than the 800 ms pumps below, so each pump lets one update happen.
         WebTemplateFactory.ErrorUpdateWaitTimeMS = 500
         lMain.mnuViewErrors.PerformClick()
         Dim lLayout As WADctlEditViewLayout = NewTemplateInLayout(lMain)
         Dim lFirst As WebTemplate = WebTemplateFactory.CurTemplate
         Insert(lMain, "Chart")
         Answer("OK")
         lMain.ctlProperties.ctlItemPropGeneral.ctlDPAssignment.btnNew.PerformClick()
         Dim lWindow As WADfrmTemplateMDIWindow = CType(lLayout.FindForm, WADfrmTemplateMDIWindow)
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         Dim lOverview As WADctlEditViewTabularView = AllControls(lWindow).OfType(Of WADctlEditViewTabularView).Single
         ClickInto(lOverview.lsvMItems)
         ' Pumping before the delete lets the report of the earlier changes settle.
         Pump(800)
         lOverview.lsvMItems.Items.Cast(Of ListViewItem).Single(Function(r) r.Text.EndsWith("DP_1")).Selected = True
         lMain.mnuEditDelete.PerformClick()
         Application.DoEvents()
         ' Right after the delete the report has not been refreshed yet, because the wait time has
         ' not passed.
         Assert.DoesNotContain("DP_1", Report(lMain).Document.documentElement.outerHTML)
         Pump(800)
         ' After 800 ms, more than the 500 ms wait, the report names the chart's missing DP_1.
         Assert.Contains("refers to data provider DP_1, which does not exist", Report(lMain).Document.documentElement.outerHTML)

         WADTemplateController.CreateNewBlankTemplate()
         Application.DoEvents()
         ' A new template takes over the errors pane, and its report knows nothing of DP_1.
         Assert.Same(WebTemplateFactory.CurTemplate, lMain.ctlErrors.MyTemplate)
         Assert.DoesNotContain("DP_1", Report(lMain).Document.documentElement.outerHTML)
         lWindow.Activate()
         Application.DoEvents()
         ' Activating the first window again switches the pane back to its template and reloads
         ' that template's last report file.
         Assert.Same(lFirst, lMain.ctlErrors.MyTemplate)
         ' The file name becomes a file URI so it can be compared with the browser's LocationURL.
         Assert.Equal(New Uri(lFirst.LastErrorURLFN).AbsoluteUri, Report(lMain).LocationURL)
      Finally
         WebTemplateFactory.ErrorUpdateWaitTimeMS = lWait
         Quit(lMain)
      End Try
   End Sub

#End Region

#Region "Reusable Web items"

   ''' <summary>A reusable chart ZCHART on the server.</summary>
   Private Shared Sub ServerHasReusableChart()
      ' The server folder comes from the environment variable BEX_SERVER_DIR; reusable items live
      ' as text files in its REUSABLEITEM subfolder.
      Dim lFolder As String = Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "REUSABLEITEM")
      Directory.CreateDirectory(lFolder)
      ' The file has a Text= header line, an empty line, then the item XML with a WIDTH of 450.
      File.WriteAllText(Path.Combine(lFolder, "ZCHART.txt"), "Text=Sales chart" & vbLf & vbLf &
         "<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" type=""CHART_ITEM"" name=""ZCHART"" text=""Sales chart"" islibitem=""X""><bi:param name=""WIDTH"" value=""450"" /></bi:item>")
   End Sub

   Private Shared Function TreeTexts(ByVal iPane As WADpnlReusableWebItemPane) As IEnumerable(Of String)
      Return iPane.ocxLibraryItemTree.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text)
   End Function

   Private Shared Sub OpenZCHART(ByVal iPane As WADpnlReusableWebItemPane)
      ' The first node, shown before anything is opened, is selected so the open menu acts on the
      ' tree.
      iPane.ocxLibraryItemTree.SelectedNode = iPane.ocxLibraryItemTree.Nodes(0)
      Fill("OK", "txtName", "ZCHART")
      iPane.mnuItemOpen.PerformClick()
      ' The opened item's node is found by its Name, not by its displayed text.
      iPane.ocxLibraryItemTree.SelectedNode = iPane.ocxLibraryItemTree.Nodes.Cast(Of TreeNode).Single(Function(n) n.Name = "ZCHART")
   End Sub

   <Fact>
   Public Sub ReusableItemsAreOpenedEditedClosedAndDeletedFromTheTree()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         ServerHasReusableChart()
         Dim lPane As WADpnlReusableWebItemPane = lMain.ctlReusable
         ' Before anything is opened, the tree shows only the context menu hint node.
         Assert.Equal({"<Context menu>"}, TreeTexts(lPane))
         OpenZCHART(lPane)
         Assert.Equal({BExTextServices.DisplayText("ZCHART", "Sales chart")}, TreeTexts(lPane))

         ' Editing the description changes both the tree text and the Text= header of the server
         ' file.
         Fill("OK", "txtItemDescription", "Big sales chart")
         lPane.mnuItemEdit.PerformClick()
         Assert.Equal({BExTextServices.DisplayText("ZCHART", "Big sales chart")}, TreeTexts(lPane))
         Dim lServerFile As String = Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "REUSABLEITEM", "ZCHART.txt")
         Assert.StartsWith("Text=Big sales chart", File.ReadAllText(lServerFile))

         ' Closing removes the node from the tree and the item from the factory, while the server
         ' file stays.
         lPane.mnuItemClose.PerformClick()
         Assert.Equal({"<Context menu>"}, TreeTexts(lPane))
         Assert.Null(WebLibItemFactory.FindWebLibItemByTechName("ZCHART"))

         OpenZCHART(lPane)
         ' Deleting asks for one confirmation and then removes the server file.
         Dim lSeen As List(Of String) = Answer("Yes")
         lPane.mnuItemDelete.PerformClick()
         Assert.Single(lSeen)
         Assert.Equal({"<Context menu>"}, TreeTexts(lPane))
         Assert.False(File.Exists(lServerFile))
      Finally
         Quit(lMain)
      End Try
   End Sub

   <Fact>
   Public Sub ReusableItemDraggedIntoATemplateBecomesAnItemReferringToIt()
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Try
         ServerHasReusableChart()
         Dim lLayout As WADctlEditViewLayout = NewTemplateInLayout(lMain)
         Dim lTree As XSAPC1TreeSimple = lMain.ctlReusable.ocxLibraryItemTree
         OpenZCHART(lMain.ctlReusable)
         Dim lNode As Drawing.Rectangle = lTree.SelectedNode.Bounds
         ' The drag starts 5 pixels into the node's bounds, halfway down its height.
         DragFrom(lTree, New Drawing.Point(lNode.X + 5, lNode.Y + lNode.Height \ 2))
         ClickInto(lLayout.ocxDHTMLEdit)
         DropInto(lLayout)
         Dim lItem As XmlElement = Items("CHART_ITEM").Single
         ' The dropped item refers to the reusable ZCHART through its webitem attribute and takes
         ' its design width of 450 from ZCHART's WIDTH.
         Assert.Equal("ZCHART", lItem.GetAttribute("webitem"))
         Assert.Equal("450", lItem.GetAttribute("designwidth"))
         Assert.NotNull(Placeholder(lLayout, lItem.GetAttribute("name")))
         lMain.ctlReusable.mnuItemClose.PerformClick()
      Finally
         Quit(lMain)
      End Try
   End Sub

#End Region

End Class
