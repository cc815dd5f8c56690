Imports System.Reflection
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

''' <summary>
''' UI tests that open the template ZV in the main window and act in its layout, data provider list,
''' XHTML and overview tabs. IDisposable lets a failure caught inside a dialog callback fail the
''' test that queued it.
''' </summary>
Public Class ViewTests
   Implements IDisposable

   ''' <summary>
   ''' Besides the item tags, the page holds a data provider with a query, a chart that refers to
   ''' DP_1, and a button group whose ACTION holds the command SET_X. Tests vary the page by
   ''' replacing "&lt;p&gt;Text&lt;/p&gt;".
   ''' </summary>
   Private Const cPage As String =
      "<bi:bisp xmlns=""http://www.w3.org/TR/REC-html40"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""><html><head><title>Sales</title>" &
      "<bi:item type=""TEMPLATE_PARAMETERS"" name=""TEMPLATE_PARAMETERS"" /></head><body><bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_1""><bi:param name=""QUERY"" value=""ZQ_SALES"" /></bi:data_provider>" &
      "<p>Text</p><bi:item type=""CHART_ITEM"" name=""CHART_1""><bi:param name=""DATA_PROVIDER_REF"" value=""DP_1"" /><bi:param name=""WIDTH"" value=""300"" /><bi:param name=""HEIGHT"" value=""200"" /></bi:item>" &
      "<bi:item type=""BUTTON_GROUP_ITEM"" name=""BUTTONS""><bi:param name=""ACTION""><bi:instruction><bi:command type=""SET_X""><bi:param name=""X"" value=""1"" /></bi:command></bi:instruction></bi:param></bi:item></body></html></bi:bisp>"

   ''' <summary>The main window with the template ZV (cPage, or the page given) opened from the server in its window, on the given tab.</summary>
   Private Shared Function OpenWindow(ByVal iTab As Integer, Optional ByVal iPage As String = cPage) As WADfrmTemplateMDIWindow
      Dim lMain As WADfrmMainWindow = MainWindowTests.StartMainWindow()
      ' The user starts once the main window has settled (the start page maximizes itself after 500 ms).
      Dim lSettled As DateTime = DateTime.Now.AddSeconds(1)
      While DateTime.Now < lSettled
         Application.DoEvents()
      End While
      ' BEX_SERVER_DIR must be set; with no value Path.Combine gets Nothing and throws. The file
      ' holds a "Text=Sales" line, an empty line and then the page.
      Dim lServer As String = Environment.GetEnvironmentVariable("BEX_SERVER_DIR")
      Directory.CreateDirectory(Path.Combine(lServer, "TEMPLATE"))
      File.WriteAllText(Path.Combine(lServer, "TEMPLATE", "ZV.txt"), "Text=Sales" & vbLf & vbLf & iPage)
      ' The tab is stored in the registry before loading, so the window opens on it.
      BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", iTab)
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZV"))
      ' Single fails unless exactly one template window is open, so every test must close its
      ' window through Close.
      Dim lWindow As WADfrmTemplateMDIWindow = lMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).Single
      lWindow.Activate()
      ' Lets the activation's queued messages run before the test acts.
      Application.DoEvents()
      Return lWindow
   End Function

   ''' <summary>
   ''' FORCED_WO_QUESTION closes without the save question a modified template would raise; then the
   ''' main window is disposed as well, so the next OpenWindow starts a new one.
   ''' </summary>
   Private Shared Sub Close(ByVal iWindow As WADfrmTemplateMDIWindow)
      Dim lMain As Form = iWindow.MdiParent
      iWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
      iWindow.Close()
      lMain.Dispose()
   End Sub

   ''' <summary>
   ''' Only the first exception from a dialog callback is kept; later ones are dropped by
   ''' If(mFailure, ex).
   ''' </summary>
   Private mFailure As Exception
   ''' <summary>
   ''' Every timer created by OnDialog, kept so Dispose can release it even if its dialog never
   ''' showed.
   ''' </summary>
   Private ReadOnly mTimers As New List(Of Windows.Forms.Timer)

   ''' <summary>A failure seen inside a dialog fails the test.</summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      ' The timers are disposed first, so no callback can run once the failure is rethrown.
      mTimers.ForEach(Sub(t) t.Dispose())
      If mFailure IsNot Nothing Then Throw New Exception("In a dialog", mFailure)
   End Sub

   ''' <summary>When the next dialog of this type shows, the user acts in it (sets its controls, presses a button); a failure closes it.</summary>
   Private Sub OnDialog(Of T As Form)(ByVal iUser As Action(Of T))
      ' A Windows Forms timer ticks on the UI thread, so it also fires while a modal dialog runs
      ' its own message loop. It polls every 100 ms until a visible form of type T exists and then
      ' stops, so each OnDialog call serves exactly one dialog. If the user action throws, the
      ' form is closed so the modal call returns and the test can go on.
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      mTimers.Add(lTimer)
      AddHandler lTimer.Tick,
         Sub()
            ' Only a visible form counts, so a hidden instance of T is passed over.
            Dim lForm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
            If lForm Is Nothing Then Exit Sub
            lTimer.Stop()
            Try
               iUser(lForm)
            Catch ex As Exception
               mFailure = If(mFailure, ex)
               lForm.Close()
            End Try
         End Sub
      lTimer.Start()
   End Sub

   ''' <summary>Raises the control's event as the user's mouse or keyboard would.</summary>
   Private Shared Sub Raise(ByVal iControl As Control, ByVal iEvent As String, ByVal iArgs As EventArgs)
      ' Calls the protected On<event> method of Control by reflection. For example, "DoubleClick"
      ' calls OnDoubleClick(iArgs), which raises the event as user input would. An unknown name
      ' leaves GetMethod returning Nothing, and Invoke then throws.
      GetType(Control).GetMethod("On" & iEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(iControl, {iArgs})
   End Sub

   ''' <summary>
   ''' Item texts in the order the list holds them.
   ''' </summary>
   Private Shared Function Texts(ByVal iList As ListView) As String()
      Return iList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray
   End Function

   ''' <summary>
   ''' Looks up an element by id in the layout editor's HTML document; this gives Nothing when no
   ''' element has that id.
   ''' </summary>
   Private Shared Function Element(ByVal iLayout As WADctlEditViewLayout, ByVal iID As String) As mshtml.IHTMLElement
      Return CType(iLayout.ocxDHTMLEdit.Document, mshtml.IHTMLDocument3).getElementById(iID)
   End Function

   <Fact>
   Public Sub LayoutShowsThePageAndHighlightsTheSelectedItem()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
      Try
         Dim lLayout As WADctlEditViewLayout = lWindow.ctlLayout
         Dim lHighlighted As New List(Of String)
         ' Collects the item names the template announces through HighLightItem.
         AddHandler lWindow.MyTemplate.HighLightItem, Sub(s, e) lHighlighted.Add(e.ItemName)
         Assert.NotNull(Element(lLayout, "SAPBI:item:CHART_1"))
         ' The first row, "new data provider...", stands before the data providers of the page.
         Assert.Equal({"new data provider...", "DP_1"}, Texts(lLayout.ctlViewDPList.lsvLayouts))
         ' Selecting the chart's div in the editor must make the template highlight CHART_1, and
         ' only it.
         lLayout.ocxDHTMLEdit.AxCWADMXBrowser21.Select(Element(lLayout, "SAPBI:item:CHART_1"))
         Assert.Equal({"CHART_1"}, lHighlighted)
      Finally
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub LayoutMakesDroppedAndPastedItemsNewItemsAndWritesThePageBack()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
      Try
         Dim lLayout As WADctlEditViewLayout = lWindow.ctlLayout
         Dim lEditor As AxSAPWADMXHTML.AxCWADMXBrowser2 = lLayout.ocxDHTMLEdit.AxCWADMXBrowser21
         lEditor.Select(Element(lLayout, "SAPBI:item:CHART_1"))
         ' With CHART_1 selected, a cached new CHART_ITEM is dropped at (5, 5). It ends up as the
         ' item before CHART_1.
         lEditor.Drop(WADpnlItemPane.sCBCache.GetHTMLSafe("CHART_ITEM"), 5, 5)
         ' Selects the paragraph, so the TEXT_ITEM created next takes its place; the paragraph is
         ' gone from the body afterwards.
         lEditor.Select(CType(lLayout.ocxDHTMLEdit.Document, mshtml.HTMLDocument).all.Cast(Of mshtml.HTMLGenericElementClass).First(Function(e) e.tagName = "P"))
         lLayout.ocxDHTMLEdit.Focus()
         WADTemplateManipulator.CreateItem("TEXT_ITEM")
         ' Leaving the layout for the XHTML tab writes the edited page back into the template's
         ' XML, which the asserts below read.
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
         Dim lBody As XmlNode = lWindow.MyTemplate.XML.SelectSingleNode("//*[local-name()='body']")
         Assert.Null(lBody.SelectSingleNode("*[local-name()='p']"))
         Dim lItems As List(Of XmlElement) = lBody.SelectNodes("bi:item", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
         ' Expected body order: the new text item, the dropped chart, then the two items of the
         ' page.
         Assert.Equal({"TEXT_ITEM", "CHART_ITEM", "CHART_ITEM", "BUTTON_GROUP_ITEM"}, lItems.Select(Function(e) e.GetAttribute("type")))
         Assert.Equal({"CHART_1", "BUTTONS"}, lItems.Skip(2).Select(Function(e) e.GetAttribute("name")))
         ' New items get their type's prefix plus a number, not the names of the page.
         Assert.Matches("^CHART_\d+$", lItems(1).GetAttribute("name"))
         Assert.Matches("^TEXT_\d+$", lItems(0).GetAttribute("name"))
         ' The dropped chart takes DP_1 as its data provider, and a WIDTH of 400 rather than
         ' CHART_1's 300.
         Assert.Equal("DP_1", WADServices.WADsBIXDoc.GetParamValue(lItems(1), "DATA_PROVIDER_REF"))
         Assert.Equal("400", WADServices.WADsBIXDoc.GetParamValue(lItems(1), "WIDTH"))
      Finally
         Close(lWindow)
      End Try
   End Sub

   ''' <summary>When the next dialog asks for a name, the user types it and presses OK.</summary>
   Private Sub Rename(ByVal iName As String)
      ' Queued before the action that asks for a name; OnDialog acts when the dialog shows.
      OnDialog(Of WADdlgRenameObject)(Sub(d)
                                         d.txtNewName.Text = iName
                                         d.btnOK.PerformClick()
                                      End Sub)
   End Sub

   ''' <summary>
   ''' Names of all bi:&lt;iKind&gt; elements in document order, resolved through the prefix map of
   ''' BINamespaceManager.
   ''' </summary>
   Private Shared Function Names(ByVal iXML As XmlDocument, ByVal iKind As String) As String()
      Return iXML.SelectNodes("//bi:" & iKind, BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).Select(Function(e) e.GetAttribute("name")).ToArray
   End Function

   <Fact>
   Public Sub DataProviderListCreatesMaintainsCopiesAndDeletesDataProviders()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
      Try
         Dim lList As ListView = lWindow.ctlLayout.ctlViewDPList.lsvLayouts
         Dim lXML As XmlDocument = lWindow.MyTemplate.XML
         Dim lProposed As String = Nothing
         ' Double-clicking the "new data provider..." row opens the maintain dialog for a new data
         ' provider. It proposes DP_2, the next free number after DP_1.
         lList.Items(0).Selected = True
         OnDialog(Of WADdlgMaintainDP)(Sub(d)
                                          lProposed = d.txtDPName.Text
                                          d.btnOK.PerformClick()
                                       End Sub)
         Raise(lList, "DoubleClick", EventArgs.Empty)
         Assert.Equal({"new data provider...", "DP_1", "DP_2"}, Texts(lList))
         Assert.Equal("DP_2", lProposed)
         ' Clears the selection first so that only DP_1 is selected for the Return key.
         lList.SelectedItems(0).Selected = False
         lList.Items(1).Selected = True
         OnDialog(Of WADdlgMaintainDP)(Sub(d)
                                          d.txtDPName.Text = "DP_SALES"
                                          d.btnOK.PerformClick()
                                       End Sub)
         ' Return opens the same dialog for the selected DP_1; renaming it to DP_SALES renames its
         ' row in place.
         Raise(lList, "KeyDown", New KeyEventArgs(Keys.Return))
         Assert.Equal({"new data provider...", "DP_SALES", "DP_2"}, Texts(lList))
         ' Ctrl+C puts the data provider's XML text on the clipboard.
         Raise(lList, "KeyDown", New KeyEventArgs(Keys.Control Or Keys.C))
         Assert.Contains("name=""DP_SALES""", Clipboard.GetText)
         ' Pasting DP_SALES next to itself asks for a new name, so the answer DP_COPY is queued
         ' first.
         Rename("DP_COPY")
         Raise(lList, "KeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
         Answer("Yes")
         ' Set up with the Answer above, Ctrl+X takes DP_SALES out of the page, leaving DP_2 and
         ' DP_COPY in the XML.
         Raise(lList, "KeyDown", New KeyEventArgs(Keys.Control Or Keys.X))
         Assert.Equal({"DP_2", "DP_COPY"}, Names(lXML, "data_provider"))
         Rename("DP_DROPPED")
         ' The dropped text names DP_2, which already exists, so the queued rename to DP_DROPPED
         ' is used. The new data provider is appended after DP_COPY.
         Dim lData As New DataObject(DataFormats.Text, "<bi:data_provider xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_2"" />")
         Raise(lList, "DragDrop", New DragEventArgs(lData, 0, 5, 5, DragDropEffects.Copy, DragDropEffects.Copy))
         Assert.Equal({"new data provider...", "DP_2", "DP_COPY", "DP_DROPPED"}, Texts(lList))
         Assert.Equal({"DP_2", "DP_COPY", "DP_DROPPED"}, Names(lXML, "data_provider"))
      Finally
         Close(lWindow)
      End Try
   End Sub

   ''' <summary>
   ''' Selects the first match and types over it. The text must be present, since IndexOf gives -1
   ''' otherwise and Select then throws for the negative start.
   ''' </summary>
   Private Shared Sub Retype(ByVal iEditor As RichTextBox, ByVal iOld As String, ByVal iNew As String)
      iEditor.Select(iEditor.Text.IndexOf(iOld), iOld.Length)
      iEditor.SelectedText = iNew
   End Sub

   <Fact>
   Public Sub XhtmlShowsColouredTextAndAppliesEditsOnLeaving()
      ' Opened on the overview tab and switched to XHTML, so the view is filled on entering it.
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
      Try
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
         Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
         Assert.Equal(lWindow.MyTemplate.XML.ToIndentString.Replace(vbCr, ""), lEditor.Text.Replace(vbCr, ""))
         lEditor.Select(lEditor.Text.IndexOf("<bi:item") + 1, 1)
         Assert.Equal(Drawing.Color.DarkRed.ToArgb, lEditor.SelectionColor.ToArgb)
         ' Showing the text alone does not mark the template modified; only applying an edit does.
         Assert.False(lWindow.MyTemplate.IsModified)
         Retype(lEditor, "<p>Text</p>", "<p>Revenue</p>")
         ' Leaving the tab applies the edited text to the XML and marks the template modified.
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         Assert.Equal("Revenue", lWindow.MyTemplate.XML.SelectSingleNode("//*[local-name()='p']").InnerText)
         Assert.True(lWindow.MyTemplate.IsModified)
      Finally
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub XhtmlRefusesBrokenTextAtTheParsersLineThenKeepsOrRevertsIt()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      Try
         Dim lView As WADctlEditViewRTF = lWindow.ctlRTF
         Dim lEditor As RichTextBox = lView.ocxRTFHTML
         Dim lOriginal As String = lEditor.Text
         ' "a < b" is not well-formed XML, so the text cannot be applied.
         Retype(lEditor, "<p>Text</p>", "<p>a < b</p>")
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         ' The window refuses to leave the tab: it stays on XHTML, turns the view red and keeps
         ' the old XML.
         Assert.Same(lWindow.tpgRTF, lWindow.tabLayoutTab.SelectedTab)
         Assert.Equal(Drawing.Color.Red, lView.BackColor)
         Assert.Equal("Text", lWindow.MyTemplate.XML.SelectSingleNode("//*[local-name()='p']").InnerText)
         ' The parser's error message carries line and column attributes. Passed as "line,column",
         ' they move the caret to index of "a < b" plus 2, which is the "<" itself.
         Dim lError As XmlElement = CType(lWindow.MyTemplate.ParseResult.SelectSingleNode("//message[@type='error']"), XmlElement)
         lWindow.MyTemplate.RaiseEventGotoLine(New WebTemplate.GotoLineEventArgs(Nothing, lWindow.MyTemplate, lError.GetAttribute("line") & "," & lError.GetAttribute("column"), ""))
         Assert.Equal(lEditor.Text.IndexOf("a < b") + 2, lEditor.SelectionStart)
         ' With Yes the broken text is kept and the state still counts as not valid. With No the
         ' text goes back to what it was when opened, and the background returns to the control
         ' colour.
         Answer("Yes")
         Assert.False(lWindow.MyTemplate.ObtainValidAcceptedXMLState())
         Assert.Contains("a < b", lEditor.Text)
         Answer("No")
         Assert.True(lWindow.MyTemplate.ObtainValidAcceptedXMLState())
         Assert.Equal(lOriginal, lEditor.Text)
         Assert.Equal(Drawing.SystemColors.Control, lView.BackColor)
      Finally
         Close(lWindow)
      End Try
   End Sub

   ''' <summary>When the diff dialog shows, the user reads the difference of the edited text to the original and presses the button.</summary>
   Private Function ReadDiff(ByVal iButton As String) As List(Of String)
      ' Picks the second entry of the diff combo and keeps the shown HTML. "Accept" presses
      ' Button1 and any other value presses Button2. The list is filled only when the dialog
      ' shows, so it is read after the call that opens it.
      Dim lShown As New List(Of String)
      OnDialog(Of WADdlgDiff)(Sub(d)
                                 d.cmbDiff.SelectedIndex = 1
                                 lShown.Add(CType(d.ctlDifference.Document, mshtml.IHTMLDocument3).documentElement.outerHTML)
                                 If iButton = "Accept" Then d.Button1.PerformClick() Else d.Button2.PerformClick()
                              End Sub)
      Return lShown
   End Function

   <Fact>
   Public Sub XhtmlShowsTheDifferenceBeforeApplyingWhenAsked()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      Try
         ' With this flag set, leaving the tab shows the difference first.
         lWindow.ctlRTF.mCheckDIffFirst_checked = True
         Retype(lWindow.ctlRTF.ocxRTFHTML, "<p>Text</p>", "<p>Revenue</p>")
         ' Rejecting keeps the window on XHTML and the XML unchanged. The diff marks the new line
         ' in Moccasin and the old one in PaleTurquoise, with the tags HTML-escaped.
         Dim lShown As List(Of String) = ReadDiff("Reject")
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         Assert.Same(lWindow.tpgRTF, lWindow.tabLayoutTab.SelectedTab)
         Assert.Equal("Text", lWindow.MyTemplate.XML.SelectSingleNode("//*[local-name()='p']").InnerText)
         Assert.Matches("Moccasin.*&lt;p&gt;Revenue&lt;/p&gt;", lShown.Single)
         Assert.Matches("PaleTurquoise.*&lt;p&gt;Text&lt;/p&gt;", lShown.Single)
         ' Accepting applies the edit when the tab is left.
         ReadDiff("Accept")
         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         Assert.Equal("Revenue", lWindow.MyTemplate.XML.SelectSingleNode("//*[local-name()='p']").InnerText)
      Finally
         Close(lWindow)
      End Try
   End Sub

   ''' <summary>The user points at the text and opens the editor's context menu; the menu's entries.</summary>
   Private Shared Function ContextMenuAt(ByVal iEditor As RichTextBox, ByVal iText As String) As Menu.MenuItemCollection
      ' Puts the caret before the text and scrolls it into view. xdotool, which needs an X display
      ' and must be on the path, then moves the real pointer 2 by 4 pixels inside the second
      ' character. Invoking the protected OnPopup raises the menu's Popup event without showing
      ' it, and the entries are read afterwards.
      iEditor.Select(iEditor.Text.IndexOf(iText), 0)
      iEditor.ScrollToCaret()
      Dim lPoint As Drawing.Point = iEditor.PointToScreen(iEditor.GetPositionFromCharIndex(iEditor.Text.IndexOf(iText) + 1))
      Process.Start("xdotool", "mousemove " & lPoint.X + 2 & " " & lPoint.Y + 4).WaitForExit()
      GetType(ContextMenu).GetMethod("OnPopup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(iEditor.ContextMenu, {EventArgs.Empty})
      Return iEditor.ContextMenu.MenuItems
   End Function

   <Fact>
   Public Sub XhtmlGoesFromItemToItemEditsThemInTheirDialogsAndPrettyPrints()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      Try
         Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
         Dim lVisited As New List(Of String)
         ' F8 selects the next item or data provider tag and Shift+F8 the previous one. Two steps
         ' forward and one back give TEMPLATE_PARAMETERS, DP_1, and TEMPLATE_PARAMETERS again.
         For Each lKey As Keys In {Keys.F8, Keys.F8, Keys.F8 Or Keys.Shift}
            Raise(lEditor, "KeyDown", New KeyEventArgs(lKey))
            lVisited.Add(lEditor.SelectedText)
         Next
         Assert.Equal({"<bi:item type=""TEMPLATE_PARAMETERS"" name=""TEMPLATE_PARAMETERS"" />", "<bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_1"">", "<bi:item type=""TEMPLATE_PARAMETERS"" name=""TEMPLATE_PARAMETERS"" />"}, lVisited)
         OnDialog(Of WADdlgMaintainMItem)(Sub(d)
                                             ' Takes the second input control from the top, which
                                             ' the asserts show is WIDTH for the chart. Focus
                                             ' moves into the field and then to OK before the
                                             ' click, as a user's would, so any handler on leaving
                                             ' the field runs.
                                             Dim lWidth As Control = d.ctlMDItemParameter.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label).OrderBy(Function(c) c.Top).ElementAt(1)
                                             lWidth.Focus()
                                             lWidth.Text = "500"
                                             d.btnOK.Focus()
                                             d.btnOK.PerformClick()
                                          End Sub)
         ' The menu entry names the item's type and name; the edit must reach the template's XML.
         ContextMenuAt(lEditor, "name=""CHART_1""").Cast(Of MenuItem).First(Function(m) m.Text = "Edit CHART_ITEM CHART_1...").PerformClick()
         Dim lChart As XmlElement = lWindow.MyTemplate.GetItemTag("CHART_1")
         Assert.Equal("500", WADServices.WADsBIXDoc.GetParamValue(lChart, "WIDTH"))
         OnDialog(Of wiz.WADdlgBICommandWizard)(Sub(d)
                                                   d.cmbType.Text = "SET_Y"
                                                   d.btnOK.PerformClick()
                                                End Sub)
         ' Inserting at <bi:instruction> puts SET_Y before the existing SET_X.
         ContextMenuAt(lEditor, "<bi:instruction>").Cast(Of MenuItem).First(Function(m) m.Text = "Insert Command...").PerformClick()
         Assert.Equal({"SET_Y", "SET_X"}, lWindow.MyTemplate.XML.SelectNodes("//bi:command", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).Select(Function(e) e.GetAttribute("type")))
         Retype(lEditor, "<p>Text</p>", "<p>Text</p><p>More</p>")
         ' Pretty printing puts the new paragraph on its own line, indented six spaces, and
         ' applies it, giving two paragraphs in the XML.
         WADEchoKeyBoardMenu.RaiseRTFRectifyPrettyPrint()
         Assert.Contains("<p>Text</p>" & vbLf & "      <p>More</p>", lEditor.Text.Replace(vbCr, ""))
         Assert.Equal(2, lWindow.MyTemplate.XML.SelectNodes("//*[local-name()='p']").Count)
      Finally
         Close(lWindow)
      End Try
   End Sub

   ''' <summary>The point on the screen right at the end of the text before the character iIndex, where the user clicks.</summary>
   Private Shared Function EndOfText(ByVal iEditor As RichTextBox, ByVal iIndex As Integer) As String
      ' The Y is moved 4 pixels down, so the click lands inside the line and not on its top edge.
      ' The result is "X Y" as xdotool takes it.
      Dim lPoint As Drawing.Point = iEditor.PointToScreen(iEditor.GetPositionFromCharIndex(iIndex))
      Return lPoint.X & " " & (lPoint.Y + 4)
   End Function

   ''' <summary>
   ''' The first exception that reaches the message loop during InTheXhtmlViewWithTheLine; a test
   ''' class instance serves a single test, so it starts empty.
   ''' </summary>
   Private mLoopFailure As Exception

   ''' <summary>The user acts in the XHTML view's editor of ZV, whose paragraph is the line given; the first exception the program's message loop meets is kept in mLoopFailure.</summary>
   Private Sub InTheXhtmlViewWithTheLine(ByVal iLine As String, ByVal iUser As Action(Of RichTextBox))
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF, cPage.Replace("<p>Text</p>", iLine))
      ' Application.ThreadException gets exceptions left unhandled on the UI thread, so a failure
      ' inside a key or click handler is kept instead of ending the run. The handler is removed in
      ' Finally before the window closes.
      Dim lHandler As Threading.ThreadExceptionEventHandler = Sub(s, e) mLoopFailure = If(mLoopFailure, e.Exception)
      AddHandler Application.ThreadException, lHandler
      Try
         iUser(lWindow.ctlRTF.ocxRTFHTML)
      Finally
         RemoveHandler Application.ThreadException, lHandler
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub XhtmlReturnAndTypingAtTheEndOfALineGoInWhereTheCaretIs()
      ' A paragraph of five "Revenue" words; lEnd is the index just after it.
      Dim lLine As String = "<p>" & String.Join(" ", Enumerable.Repeat("Revenue", 5)) & "</p>"
      InTheXhtmlViewWithTheLine(lLine,
         Sub(lEditor)
            Dim lEnd As Integer = lEditor.Text.IndexOf(lLine) + lLine.Length
            lEditor.Focus()
            ' Clicking at the line's end, pressing End and then Return adds an empty line there.
            ' The caret lands one past lEnd, and the next item moves down a line.
            UserDoes("mousemove " & EndOfText(lEditor, lEnd) & " click 1 sleep 0.3 key End Return")
            Assert.Null(mLoopFailure)
            Assert.Contains(lLine & vbLf & vbLf & "      <bi:item", lEditor.Text)
            Assert.Equal(lEnd + 1, lEditor.SelectionStart)
            ' A character typed at the same place goes right after the paragraph, before the line
            ' break.
            UserDoes("mousemove " & EndOfText(lEditor, lEnd) & " click 1 sleep 0.3 key x")
            Assert.Null(mLoopFailure)
            Assert.Contains(lLine & "x" & vbLf, lEditor.Text)
         End Sub)
   End Sub

   ''' <summary>A line longer than the view is wide.</summary>
   Private Shared ReadOnly cLongLine As String = "<p>" & String.Join(" ", Enumerable.Repeat("ab", 100)) & "</p>"

   <Fact>
   Public Sub XhtmlUndoAndRedoOfAnInsertBelowALongLineActAtItsPlace()
      InTheXhtmlViewWithTheLine(cLongLine & "<p>Alpha</p>",
         Sub(lEditor)
            ' lAt is the end of the Alpha line that follows the long line, where the chart is
            ' created.
            Dim lAt As Integer = lEditor.Text.IndexOf("<p>Alpha</p>") + "<p>Alpha</p>".Length
            Dim lBefore As String = lEditor.Text
            lEditor.Focus()
            UserDoes("mousemove " & EndOfText(lEditor, lAt) & " click 1 sleep 0.3")
            WADTemplateManipulator.CreateItem("CHART_ITEM")
            Assert.StartsWith("<bi:item type=""CHART_ITEM""", lEditor.Text.Substring(lAt))
            ' The undo must act at lAt and not where a wrapped long line would put it. Text up to
            ' lAt is unchanged, and the rest matches once leading whitespace is trimmed.
            Assert.True(WADEchoKeyBoardMenu.RaiseUndo())
            Assert.Null(mLoopFailure)
            ' Mono's RichTextBox also takes the line break after the undone insert.
            Assert.Equal(lBefore.Substring(0, lAt), lEditor.Text.Substring(0, lAt))
            Assert.Equal(lBefore.Substring(lAt).TrimStart, lEditor.Text.Substring(lAt).TrimStart)
            ' Redo puts the chart back right at lAt.
            Assert.True(WADEchoKeyBoardMenu.RaiseRedo())
            Assert.Null(mLoopFailure)
            Assert.StartsWith(lBefore.Substring(0, lAt) & "<bi:item type=""CHART_ITEM""", lEditor.Text)
         End Sub)
   End Sub

   <Fact>
   Public Sub XhtmlCtrlVOfALongLineAtALinesEndGoesInAtTheCaretAndReturnAndTypingFollow()
      InTheXhtmlViewWithTheLine(cLongLine & "<p>Alpha</p>",
         Sub(lEditor)
            Dim lAt As Integer = lEditor.Text.IndexOf("<p>Alpha</p>") + "<p>Alpha</p>".Length
            Dim lBefore As String = lEditor.Text
            lEditor.Focus()
            ' Copies the whole long line, then pastes it at the end of the Alpha line. Return and
            ' x must follow it there, giving the old text with the line, a LF and x inserted at
            ' lAt.
            lEditor.Select(lEditor.Text.IndexOf(cLongLine), cLongLine.Length)
            UserDoes("key ctrl+c mousemove " & EndOfText(lEditor, lAt) & " click 1 sleep 0.3 key ctrl+v Return x")
            Assert.Null(mLoopFailure)
            Assert.Equal(lBefore.Insert(lAt, cLongLine & vbLf & "x"), lEditor.Text)
         End Sub)
   End Sub

   <Fact>
   Public Sub XhtmlContextMenuEditOfAnItemKeepsItsCommandAndTheTextAround()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      Try
         Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
         Dim lBefore As String = lEditor.Text
         Dim lAction As String = Nothing
         OnDialog(Of WADdlgMaintainMItem)(Sub(d)
                                             ' The ACTION value is read from the input control on
                                             ' the same row as its label, within 5 pixels of its
                                             ' Top.
                                             Dim lLabel As Label = d.ctlMDItemParameter.Controls.OfType(Of Label).Single(Function(l) l.Text = "ACTION")
                                             lAction = d.ctlMDItemParameter.Controls.Cast(Of Control).Single(Function(c) Not TypeOf c Is Label AndAlso Math.Abs(c.Top - lLabel.Top) < 5).Text
                                             d.btnOK.PerformClick()
                                          End Sub)
         ContextMenuAt(lEditor, "name=""BUTTONS""").Cast(Of MenuItem).First(Function(m) m.Text = "Edit BUTTON_GROUP_ITEM BUTTONS...").PerformClick()
         Assert.Equal("SET_X", lAction)
         ' Pressing OK unchanged must leave both the text and the nested SET_X command as they
         ' were.
         Assert.Equal(lBefore, lEditor.Text)
         Assert.Equal("SET_X", CType(lWindow.MyTemplate.XML.SelectSingleNode("//bi:item[@name='BUTTONS']/bi:param[@name='ACTION']/bi:instruction/bi:command", BINamespaceManager.xmlnsmgr), XmlElement).GetAttribute("type"))
      Finally
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub XhtmlContextMenuEditOfADataProviderKeepsItsQuery()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      Try
         Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
         Dim lBefore As String = lEditor.Text
         Dim lShown As New List(Of String)
         ' Edited twice, so the second dialog shows what the first one wrote back.
         For i As Integer = 1 To 2
            OnDialog(Of WADdlgMaintainDP)(Sub(d)
                                             lShown.Add(d.txtQueryName.Text)
                                             d.btnOK.PerformClick()
                                          End Sub)
            ContextMenuAt(lEditor, "name=""DP_1""").Cast(Of MenuItem).First(Function(m) m.Text = "Edit QUERY_VIEW_DATA_PROVIDER DP_1...").PerformClick()
         Next
         Assert.Equal({"ZQ_SALES", "ZQ_SALES"}, lShown)
         ' The dialog keeps the query's description (none here) beside it.
         Assert.Equal(lBefore.Replace("value=""ZQ_SALES"" />", "value=""ZQ_SALES"" text="""" />"), lEditor.Text)
         ' The query survives as the data provider's TechnicalName.
         Dim lDP As XmlElement = CType(lWindow.MyTemplate.XML.SelectSingleNode("//bi:data_provider[@name='DP_1']", BINamespaceManager.xmlnsmgr), XmlElement)
         Assert.Equal("ZQ_SALES", New WebDataProvider(lDP).TechnicalName)
      Finally
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub XhtmlSaveAndSaveAsOfTextTheParserRefusesAskFirst()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      Try
         Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
         Dim lFolder As String = Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "TEMPLATE")
         Dim lStored As String = File.ReadAllText(Path.Combine(lFolder, "ZV.txt"))
         ' Text the parser refuses; saving must ask first.
         Retype(lEditor, "<p>Text</p>", "<p>1 < 2</p>")
         Dim lAsked As List(Of String) = Answer("Yes")
         ' With Yes, saving returns False after one question; the stored file stays as it was and
         ' the broken text stays in the editor.
         Assert.False(WADTemplateController.DoSaveTemplate())
         Assert.Single(lAsked)
         Assert.Equal(lStored, File.ReadAllText(Path.Combine(lFolder, "ZV.txt")))
         Assert.Contains("<p>1 < 2</p>", lEditor.Text)

         Retype(lEditor, "<p>1 < 2</p>", "<p>One</p>")
         ' Valid text is applied and written to ZV.txt.
         Assert.True(WADTemplateController.DoSaveTemplate())
         Assert.Contains("<p>One</p>", File.ReadAllText(Path.Combine(lFolder, "ZV.txt")))

         Retype(lEditor, "<p>One</p>", "<p>1 < 2</p>")
         ' With No, Save As under ZV2 asks once more and reverts the text before saving.
         lAsked = Answer("No")
         OnDialog(Of WADBackend.WADdlgObjectOpenSave)(Sub(d)
                                                         d.txtName.Text = "ZV2"
                                                         d.btnOK.PerformClick()
                                                      End Sub)
         WADTemplateController.DoSaveTemplateAs()
         Assert.Single(lAsked)
         ' Reverted to the text the view was opened with.
         Assert.Contains("<p>Text</p>", File.ReadAllText(Path.Combine(lFolder, "ZV2.txt")))
         Assert.Contains("<p>Text</p>", lEditor.Text)
      Finally
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub UndoAndRedoGiveBackTheDocumentAndEachViewsState()
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
      Try
         Dim lMain As WADfrmMainWindow = CType(lWindow.MdiParent, WADfrmMainWindow)
         Dim lTemplate As WebTemplate = lWindow.MyTemplate
         ' StepIndex counts the template's undo steps; the drop may record more than one, so undo
         ' and redo loop back to the step counts taken before and after it.
         Dim lBefore As Integer = lTemplate.StepIndex
         lWindow.ctlLayout.ocxDHTMLEdit.AxCWADMXBrowser21.Drop(WADpnlItemPane.sCBCache.GetHTMLSafe("TEXT_ITEM"), 5, 5)
         Dim lNew As String = Names(lTemplate.XML, "item").Last
         Dim lAfter As Integer = lTemplate.StepIndex
         While lTemplate.StepIndex > lBefore
            lMain.mnuUndo.PerformClick()
         End While
         Assert.DoesNotContain(lNew, Names(lTemplate.XML, "item"))
         ' Undo and redo must reach the layout document too, not only the XML.
         Assert.Null(Element(lWindow.ctlLayout, "SAPBI:item:" & lNew))
         While lTemplate.StepIndex < lAfter
            lMain.mnuRedo.PerformClick()
         End While
         Assert.Contains(lNew, Names(lTemplate.XML, "item"))
         Assert.NotNull(Element(lWindow.ctlLayout, "SAPBI:item:" & lNew))

         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
         Dim lList As ListView = lWindow.ctlTabularView.lsvMItems
         Row(lList, "BUTTONS")
         ' Deleting in the overview, then undoing and redoing, must update the list's rows each
         ' time.
         lMain.mnuEditDelete.PerformClick()
         lMain.mnuUndo.PerformClick()
         Assert.Contains("BUTTONS", Names(lTemplate.XML, "item"))
         Assert.Contains("BUTTONS", Texts(lList))
         lMain.mnuRedo.PerformClick()
         Assert.DoesNotContain("BUTTONS", Texts(lList))

         lWindow.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
         Dim lEditor As RichTextBox = lWindow.ctlRTF.ocxRTFHTML
         Dim lShown As String = lEditor.Text
         Retype(lEditor, "<p>Text</p>", "<p>Text</p><p>More</p>")
         ' The caret after retyping, which redo must give back.
         Dim lCaret As Integer = lEditor.SelectionStart
         WADEchoKeyBoardMenu.RaiseRTFRectifyPrettyPrint()
         Assert.Equal(2, lTemplate.XML.SelectNodes("//*[local-name()='p']").Count)
         ' One undo returns to the text shown before the retype, ignoring trailing whitespace, and
         ' to one paragraph. One redo brings back the retyped, unformatted text with its caret.
         lMain.mnuUndo.PerformClick()
         Assert.Equal(lShown.TrimEnd, lEditor.Text.TrimEnd)
         Assert.Equal(1, lTemplate.XML.SelectNodes("//*[local-name()='p']").Count)
         lMain.mnuRedo.PerformClick()
         Assert.Contains("<p>Text</p><p>More</p>", lEditor.Text)
         Assert.Equal(lCaret, lEditor.SelectionStart)
      Finally
         Close(lWindow)
      End Try
   End Sub

   ''' <summary>
   ''' Selects exactly the row with this text, clearing any other selection. Single throws if no row
   ''' or several rows carry the text.
   ''' </summary>
   Private Shared Function Row(ByVal iList As ListView, ByVal iText As String) As ListViewItem
      Dim lRow As ListViewItem = iList.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = iText)
      iList.SelectedItems.Cast(Of ListViewItem).ToList.ForEach(Sub(i) i.Selected = False)
      lRow.Selected = True
      Return lRow
   End Function

   <Fact>
   Public Sub OverviewListsByKindAndInTheOrderKeptInTheRegistry()
      ' The order and the command check are stored before opening, so the overview starts from
      ' them.
      BExRegistryServices.RegistrySetInt("WAD", "TABLEVIEWORDER", 0)
      BExRegistryServices.RegistrySetBool("WAD", "TABLEVIEWCHKCOMMANDS", False)
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
      Try
         Dim lView As WADctlEditViewTabularView = lWindow.ctlTabularView
         ' Order 0 lists data providers before items. The second column of the chart's row shows
         ' its data provider.
         Assert.Equal({"DP_1", "TEMPLATE_PARAMETERS", "CHART_1", "BUTTONS"}, Texts(lView.lsvMItems))
         Assert.Equal("DP_1", Row(lView.lsvMItems, "CHART_1").SubItems(1).Text)
         lView.chkCommands.Checked = True
         lView.cmbOrder.SelectedIndex = 2
         ' Order 2 follows the page. Commands show under their item with a "--" prefix.
         Assert.Equal({"TEMPLATE_PARAMETERS", "DP_1", "CHART_1", "BUTTONS", "--SET_X"}, Texts(lView.lsvMItems))
         lView.chkItems.Checked = False
         ' Without items, the command stands alone and without its prefix.
         Assert.Equal({"DP_1", "SET_X"}, Texts(lView.lsvMItems))
         lView.chkDataProviders.Checked = False
         lView.chkCommands.Checked = False
         Assert.Equal({"TEMPLATE_PARAMETERS", "CHART_1", "BUTTONS"}, Texts(lView.lsvMItems))
      Finally
         Close(lWindow)
      End Try
      ' Changing the order stores it in the registry. The reopened list also keeps data providers
      ' hidden, so that choice outlives the window as well.
      Assert.Equal(2, BExRegistryServices.RegistryGetInt("WAD", "TABLEVIEWORDER", 0))
      lWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
      Try
         Assert.Equal({"TEMPLATE_PARAMETERS", "CHART_1", "BUTTONS"}, Texts(lWindow.ctlTabularView.lsvMItems))
         ' Shows data providers again, since that setting would otherwise carry on to later
         ' windows.
         lWindow.ctlTabularView.chkDataProviders.Checked = True
      Finally
         Close(lWindow)
      End Try
   End Sub

   <Fact>
   Public Sub OverviewEditsAndRenamesRowsAndTakesEditMenuAndDrops()
      BExRegistryServices.RegistrySetInt("WAD", "TABLEVIEWORDER", 0)
      Dim lWindow As WADfrmTemplateMDIWindow = OpenWindow(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
      Try
         Dim lView As WADctlEditViewTabularView = lWindow.ctlTabularView
         Dim lList As ListView = lView.lsvMItems
         Dim lMain As WADfrmMainWindow = CType(lWindow.MdiParent, WADfrmMainWindow)
         Row(lList, "DP_1")
         OnDialog(Of WADdlgMaintainDP)(Sub(d)
                                          d.txtDPName.Text = "DP_SALES"
                                          d.btnOK.PerformClick()
                                       End Sub)
         ' Renaming DP_1 in its dialog also updates the data provider column of the chart that
         ' refers to it.
         Raise(lList, "DoubleClick", EventArgs.Empty)
         Assert.Equal("DP_SALES", Row(lList, "CHART_1").SubItems(1).Text)
         Row(lList, "CHART_1")
         OnDialog(Of WADdlgMaintainMItem)(Sub(d)
                                             Dim lWidth As Control = d.ctlMDItemParameter.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label).OrderBy(Function(c) c.Top).ElementAt(1)
                                             lWidth.Focus()
                                             lWidth.Text = "500"
                                             d.btnOK.Focus()
                                             d.btnOK.PerformClick()
                                          End Sub)
         Raise(lList, "DoubleClick", EventArgs.Empty)
         Assert.Equal("500", WADServices.WADsBIXDoc.GetParamValue(lWindow.MyTemplate.GetItemTag("CHART_1"), "WIDTH"))
         Row(lList, "CHART_1")
         Rename("CHART_SALES")
         ' Renames through the view's own menu, with the new name queued above.
         lView.mnuRename.PerformClick()
         Assert.Equal({"DP_SALES", "TEMPLATE_PARAMETERS", "CHART_SALES", "BUTTONS"}, Texts(lList))
         Row(lList, "CHART_SALES")
         ' A copy pasted next to its original asks for a name, so CHART_COPY is queued before the
         ' paste.
         lMain.mnuCopy.PerformClick()
         Rename("CHART_COPY")
         lMain.mnuPaste.PerformClick()
         Row(lList, "BUTTONS")
         ' Cut leaves the item's XML on the clipboard; delete does not.
         lMain.mnuCut.PerformClick()
         Row(lList, "TEMPLATE_PARAMETERS")
         lMain.mnuEditDelete.PerformClick()
         Assert.Equal({"DP_SALES", "CHART_SALES", "CHART_COPY"}, Texts(lList))
         Assert.Contains("name=""BUTTONS""", Clipboard.GetText)
         Rename("DP_DROPPED")
         Dim lData As New DataObject(DataFormats.Text, "<bi:data_provider xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_SALES"" />")
         ' The dropped data provider's name is taken, so the queued DP_DROPPED is used.
         Raise(lList, "DragDrop", New DragEventArgs(lData, 0, 5, 5, DragDropEffects.Copy, DragDropEffects.Copy))
         lData = New DataObject(DataFormats.Text, "<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" type=""TEXT_ITEM"" name=""??"" />")
         ' The dropped item named "??" gets TEXT_1 without any dialog, so no rename is queued.
         Raise(lList, "DragDrop", New DragEventArgs(lData, 0, 5, 5, DragDropEffects.Copy, DragDropEffects.Copy))
         ' With order 0 the list keeps data providers first, though the item was dropped last.
         Assert.Equal({"DP_SALES", "DP_DROPPED", "CHART_SALES", "CHART_COPY", "TEXT_1"}, Texts(lList))
         Assert.Equal({"DP_SALES", "DP_DROPPED"}, Names(lWindow.MyTemplate.XML, "data_provider"))
         ' A pasted data provider is announced as one, to the data provider lists.
         Dim lAdded As New List(Of String)
         ' DataproviderAdded hands over the new element; its name is collected.
         AddHandler lWindow.MyTemplate.DataproviderAdded, Sub(t, e) lAdded.Add(e.GetAttribute("name"))
         Row(lList, "DP_DROPPED")
         lMain.mnuCopy.PerformClick()
         Rename("DP_PASTED")
         lMain.mnuPaste.PerformClick()
         Assert.Equal({"DP_PASTED"}, lAdded)
      Finally
         Close(lWindow)
      End Try
   End Sub

End Class
