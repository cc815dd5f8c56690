Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz
Imports com.sap.bi.et.wad.prop3
Imports OpenSave = com.sap.bi.et.wad.WADBackend.WADdlgObjectOpenSave

''' <summary>
''' xUnit creates a new instance for each test, so each test starts on a new server from the
''' constructor and ends in Dispose, which also reports failures from inside dialogs.
''' </summary>
Public Class DialogTests
   Implements IDisposable

   ''' <summary>
   ''' Only the first exception raised by a dialog action is kept; without it, an assertion failing
   ''' inside a timer tick during a modal loop would not fail the test.
   ''' </summary>
   Private mFailure As Exception
   ''' <summary>
   ''' Timers are kept so that Dispose can dispose them all after the test, including ones whose
   ''' form never appeared.
   ''' </summary>
   Private ReadOnly mTimers As New List(Of Windows.Forms.Timer)

   Public Sub New()
      NewServer()
   End Sub

   ''' <summary>A failure seen inside a dialog fails the test.</summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      mTimers.ForEach(Sub(t) t.Dispose())
      ' Throwing from Dispose makes xUnit fail the test, with the dialog's exception as the inner
      ' exception.
      If mFailure IsNot Nothing Then Throw New Exception("In a dialog", mFailure)
   End Sub

   ''' <summary>When a visible form of the type opens, acts on it as a user would; a failure closes it.</summary>
   Private Sub OnDialog(Of T As Form)(ByVal iAct As Action(Of T), Optional ByVal iWhich As Func(Of T, Boolean) = Nothing)
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      mTimers.Add(lTimer)
      AddHandler lTimer.Tick,
         Sub()
            ' iWhich narrows the choice when several forms share the type T, for example only
            ' message boxes among all forms.
            Dim lForm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible AndAlso (iWhich Is Nothing OrElse iWhich(f)))
            If lForm Is Nothing Then Exit Sub
            ' The timer is stopped before acting, because the action may open nested modal dialogs
            ' whose loops would let this timer tick again; it is disposed later in Dispose.
            lTimer.Stop()
            Try
               iAct(lForm)
            Catch ex As Exception
               ' A later failure does not replace the first one, which usually explains the rest.
               mFailure = If(mFailure, ex)
               ' Closing the form lets the modal call in the test return, so a failed action ends
               ' the test instead of leaving the dialog open.
               lForm.Close()
            End Try
         End Sub
      lTimer.Start()
   End Sub

   ''' <summary>Answers the next message box with the button; the list gets its title.</summary>
   Private Function AnswerMessage(ByVal iButton As String) As List(Of String)
      ' The list is returned still empty, and it is filled with the box's title when the box
      ' appears; callers read it only after the modal call has returned.
      Dim lTexts As New List(Of String)
      ' Message boxes are recognised by the runtime type name "MessageBoxForm", since their class
      ' cannot be named as T.
      OnDialog(Of Form)(
         Sub(f)
            lTexts.Add(f.Text)
            ' Ampersands are removed before comparing because they mark mnemonic keys in button
            ' texts.
            AllControls(f).OfType(Of Button).Single(Function(b) b.Text.Replace("&", "") = iButton).PerformClick()
         End Sub, Function(f) f.GetType.Name = "MessageBoxForm")
      Return lTexts
   End Function

   ''' <summary>Picks the object from the server's open dialog (the next one that opens).</summary>
   Private Sub PickFromServer(ByVal iTechName As String)
      OnDialog(Of OpenSave)(
         Sub(d)
            ' The open dialog must hold exactly one list view with exactly one item of this name,
            ' otherwise Single throws and the failure is recorded.
            AllControls(d).OfType(Of ListView).Single.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = iTechName).Selected = True
            d.btnOK.PerformClick()
         End Sub)
   End Sub

   <Fact>
   Public Sub NewDataProviderGetsANameTypeAndAQueryFromTheServer()
      ' DP_1 already exists in the opened template, so the dialog must propose DP_2 as the next
      ' free name.
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      OnDialog(Of WADdlgMaintainDP)(
         Sub(d)
            Assert.Equal("DP_2", d.txtDPName.Text)
            d.rbtQuery.PerformClick()
            ' The server pick is armed before the button that opens the server dialog, because
            ' that click is modal and does not return until the pick is done.
            PickFromServer("ZQ_SALES")
            d.btnOpenBWQuery.PerformClick()
            Assert.Equal("ZQ_SALES", d.txtQueryName.Text)
            d.btnOK.PerformClick()
         End Sub)
      Dim lAdded As New List(Of String)
      ' The handler is attached before CreateDP, so the list shows that exactly one
      ' DataproviderAdded event fires for the new node.
      AddHandler lTemplate.DataproviderAdded, Sub(t, n) lAdded.Add(n.GetAttribute("name"))
      ' CreateDP shows the armed dialog modally and returns the node it added, which must be the
      ' same node the template now finds as DP_2.
      Dim lNew As XmlElement = WADdlgMaintainDP.CreateDP(lTemplate, WADdlgMaintainDP.EnumFrmMaintainDPMode.Create)
      Assert.Same(lNew, lTemplate.FindDataProvByName("DP_2").pNode)
      Assert.Equal("QUERY_VIEW_DATA_PROVIDER", lNew.GetAttribute("type"))
      Assert.Equal("ZQ_SALES", WADsBIXDoc.GetParamValue(lNew, "QUERY"))
      Assert.Equal({"DP_2"}, lAdded)

      ' With Cancel armed as the answer, CreateDP returns Nothing and no DP_3 is added.
      Answer("Cancel")
      Assert.Null(WADdlgMaintainDP.CreateDP(lTemplate, WADdlgMaintainDP.EnumFrmMaintainDPMode.Create))
      Assert.Null(lTemplate.FindDataProvByName("DP_3"))
   End Sub

   <Fact>
   Public Sub MaintainedDataProviderRefusesBadNamesAndIsRestoredOrDeleted()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lDP As XmlElement = lTemplate.FindDataProvByName("DP_1").pNode
      ' The data provider's XML is saved so the test can check after Cancel that nothing changed.
      Dim lBefore As String = lDP.OuterXml
      Dim lRefused As New List(Of Boolean)
      OnDialog(Of WADdlgMaintainDP)(
         Sub(d)
            Assert.Equal("Q1", d.txtQueryName.Text)
            ' "1 BAD" is not a valid name, "TABLE_1" clashes with the item's name and "SALES" is
            ' free, so OK must be disabled, disabled, then enabled.
            For Each lName As String In {"1 BAD", "TABLE_1", "SALES"}
               d.txtDPName.Text = lName
               lRefused.Add(Not d.btnOK.Enabled)
            Next
            ' Switching to a view, picking one from the server and changing the type all change
            ' the dialog's state, which Cancel must then discard.
            d.rbtView.PerformClick()
            PickFromServer("ZV_SALES")
            d.btnOpenBWView.PerformClick()
            Assert.Equal("ZV_SALES", d.txtViewName.Text)
            d.cmbDPType.SelectedIndex = 1
            Assert.True(d.grpDPProperties.Visible)
            d.btnCancel.PerformClick()
         End Sub)
      Assert.Equal(WADdlgMaintainDP.MaintainDPDialogResult.Cancel, WADdlgMaintainDP.MaintainDP(lDP, WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle))
      Assert.Equal({True, True, False}, lRefused)
      ' After all the edits in the dialog, Cancel must leave the node's XML identical to the saved
      ' copy.
      Assert.Equal(lBefore, lDP.OuterXml)

      ' Delete asks for confirmation; answering Yes makes MaintainDP return Deleted and removes
      ' DP_1 from the template.
      OnDialog(Of WADdlgMaintainDP)(Sub(d) d.btnDelete.PerformClick())
      Answer("Yes")
      Assert.Equal(WADdlgMaintainDP.MaintainDPDialogResult.Deleted, WADdlgMaintainDP.MaintainDP(lDP, WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle))
      Assert.Null(lTemplate.FindDataProvByName("DP_1"))
   End Sub


   <Fact>
   Public Sub AssignmentComboSetsTheItemsDataProviderAndNewCreatesOne()
      ' A second data provider, DP_B, is put in front of the item, so the combo has two entries to
      ' choose from.
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate(TemplateModelTests.Skeleton.Replace("<bi:item", "<bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_B""/><bi:item"))
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      Using lForm As New Form
         Dim lAssignment As New WADctlWADDPAssignmentComboNewButton
         lForm.Controls.Add(lAssignment)
         lForm.Show()
         ' The item node is set after Show, so the combo is filled on a control whose handle
         ' already exists.
         lAssignment.ItemNode = lItem
         Dim lCombo As ComboBox = lAssignment.Controls.OfType(Of WADctlTSDDListBox).Single
         Assert.Equal({"DP_1", "DP_B"}, lCombo.Items.Cast(Of String))
         Assert.Equal("DP_1", lCombo.SelectedItem)
         ' Choosing the second entry must write DP_B into the item's DATA_PROVIDER_REF and also
         ' make DP_B the template's default data provider.
         lCombo.SelectedIndex = 1
         Assert.Equal("DP_B", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF"))
         Assert.Equal("DP_B", lTemplate.getDefaultDataProvider())

         OnDialog(Of WADdlgMaintainDP)(Sub(d) d.btnOK.PerformClick())
         ' New opens the data provider dialog (armed above to press OK on the proposed DP_2), and
         ' the item is switched to the new data provider.
         lAssignment.btnNew.PerformClick()
         Assert.Equal("DP_2", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF"))
         ' The combo is looked up again rather than reused from lCombo, so the assertion reads
         ' whatever combo the control holds after New.
         lCombo = lAssignment.Controls.OfType(Of WADctlTSDDListBox).Single
         Assert.Equal("DP_2", lCombo.SelectedItem)
      End Using
   End Sub

   <Fact>
   Public Sub NewItemGetsAGeneratedNameAndTheDefaultDataProviderOfItsKind()
      ' A selector data provider named FILTER is added next to the query data provider DP_1, so
      ' each item kind can pick a different default.
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate(TemplateModelTests.Skeleton.Replace("<bi:item", "<bi:data_provider type=""SELECTOR_DATA_PROVIDER"" name=""FILTER""/><bi:item"))
      Dim lDataProviders As New List(Of String)
      For Each lType As String In {"CHART_ITEM", "DROPDOWN_ITEM"}
         Dim lItem As XmlElement = lTemplate.InjectMDItem(CType(BExXMLServices.WADRTFIntellisense.WADRTFIntellisenseServices.resolveToMIMENode(lType), XmlElement))
         Dim lDialog As New WADdlgMaintainInitialItem With {.Node = lItem}
         ' ProcessSilent completes the item without showing the dialog.
         lDialog.ProcessSilent()
         ' The item type is turned into a pattern, e.g. "CHART_ITEM" becomes "^CHART_\d+$", which
         ' a generated name such as CHART_1 matches.
         Assert.Matches("^" & lType.Replace("_ITEM", "_\d+$"), lItem.GetAttribute("name"))
         ' A generated name must clash with no other item or data provider name in the template.
         Assert.Empty(lTemplate.CheckItemAndDataproviderNamesAllowed())
         lDataProviders.Add(WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF"))
      Next
      ' The chart item gets the query data provider DP_1 and the dropdown gets the selector
      ' FILTER.
      Assert.Equal({"DP_1", "FILTER"}, lDataProviders)
   End Sub

   ''' <summary>Types the width into the Edit Web Item dialog's grid (its second row) and leaves the box, then presses the button.</summary>
   Private Sub EditWidth(ByVal iWidth As String, ByVal iButton As String)
      OnDialog(Of WADdlgMaintainMItem)(
         Sub(d)
            ' The parameter controls are sorted by Top and then Left, so labels and editors are
            ' read row by row as they appear on screen.
            Dim lRows As List(Of Control) = d.ctlMDItemParameter.Controls.Cast(Of Control).OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left).ToList
            Assert.Equal({"Data Provider", "Width in Pixels", "Height in Pixels", "Visibility", "Rows per Page", "Hide Repeated Key Values"}, lRows.OfType(Of Label).Select(Function(l) l.Text))
            ' The second editor that is not a label sits in the "Width in Pixels" row, the second
            ' label above.
            Dim lWidth As Control = lRows.Where(Function(c) Not TypeOf c Is Label).ElementAt(1)
            lWidth.Focus()
            lWidth.Text = iWidth
            ' Focus moves to OK before the click, so the width editor loses focus and commits the
            ' typed value first.
            d.btnOK.Focus()
            If iButton = "OK" Then d.btnOK.PerformClick() Else d.btnCancel.PerformClick()
         End Sub)
   End Sub

   <Fact>
   Public Sub EditWebItemMergesTheChangedParametersOnOKOnly()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      Dim lBefore As String = lItem.OuterXml
      EditWidth("500", "Cancel")
      ' Cancel must make MaintainItem return False and leave the item's XML unchanged.
      Assert.False(WADdlgMaintainMItem.MaintainItem(lItem, Nothing))
      Assert.Equal(lBefore, lItem.OuterXml)
      ' Run without a node, under a parent that holds no single command, has nothing to edit.
      Dim lNoNode As XmlElement = Nothing
      Assert.False(WADdlgMaintainMItem.Run(lItem.OwnerDocument, lNoNode, lItem, Nothing))
      EditWidth("500", "OK")
      ' After OK, the change is merged into the same node that the template holds, and it sets
      ' both the WIDTH parameter and the designwidth attribute.
      Assert.True(WADdlgMaintainMItem.MaintainItem(lItem, Nothing))
      Assert.Same(lTemplate.GetItemTag("TABLE_1"), lItem)
      Assert.Equal("500", WADsBIXDoc.GetParamValue(lItem, "WIDTH"))
      Assert.Equal("500", lItem.GetAttribute("designwidth"))
   End Sub

   <Fact>
   Public Sub ReusableWebItemIsEditedWithItsDescription()
      Dim lDoc As New XmlDocument
      ' The islibitem="X" attribute makes the item a reusable web item; it is loaded into a bare
      ' document, not an opened template.
      lDoc.LoadXml(TemplateModelTests.Skeleton.Replace("<bi:item ", "<bi:item islibitem=""X"" "))
      Dim lItem As XmlElement = lDoc.SelectSingleNode("//bi:item", BINamespaceManager.xmlnsmgr)
      Dim lRefused As New List(Of String)
      OnDialog(Of WADdlgMaintainMItem)(
         Sub(d)
            Assert.Equal("Edit Reusable Web Item", d.Text)
            ' The message answer is armed first, because the first OK with no description brings
            ' up a message and keeps the dialog open.
            lRefused = AnswerMessage("OK")
            d.btnOK.PerformClick()
            Assert.True(d.Visible)
            d.txtItemDescription.Text = "Sales table"
            ' The second OK, with a description typed in, is accepted and closes the dialog.
            d.btnOK.PerformClick()
         End Sub)
      Using lHost As New WADdlgMaintainReusableWebItem
         Assert.Equal(DialogResult.OK, lHost.Run(lItem))
      End Using
      ' Exactly one message was shown, the one for the first, refused OK.
      Assert.Single(lRefused)
      Assert.Equal("Sales table", lItem.GetAttribute("text"))
   End Sub

   ''' <summary>Types the names into the next rename dialog (noting whether OK is offered for each), then presses the button, which must be shown.</summary>
   Private Function Rename(ByVal iButton As String, ByVal ParamArray iNames() As String) As List(Of Boolean)
      Dim lOffered As New List(Of Boolean)
      OnDialog(Of WADdlgRenameObject)(
         Sub(d)
            For Each lName As String In iNames
               d.txtNewName.Text = lName
               lOffered.Add(d.btnOK.Enabled)
            Next
            ' Any button name other than OK or Delete means Cancel.
            Dim lButton As Button = If(iButton = "OK", d.btnOK, If(iButton = "Delete", d.btnDelete, d.btnCancel))
            ' The button must be visible before it is clicked, so this also tests which buttons
            ' the dialog's mode shows.
            Assert.True(lButton.Visible)
            lButton.PerformClick()
         End Sub)
      Return lOffered
   End Function

   <Fact>
   Public Sub RenameChecksTheNameAsTypedAndRenamesOnOK()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      ' "DP_1" clashes with the data provider and "" is empty, so only "SALES_TABLE" enables OK.
      Dim lOffered As List(Of Boolean) = Rename("Cancel", "DP_1", "", "SALES_TABLE")
      ' Cancel returns Nothing and leaves the item's name unchanged.
      Assert.Null(WADdlgRenameObject.RenameObject(lItem, WADdlgRenameObject.EnumRenameObjectMode.DisableDelete, WADsBIXDoc.EnumNameType.BI_WEBITEM))
      Assert.Equal({False, False, True}, lOffered)
      Assert.Equal("TABLE_1", lItem.GetAttribute("name"))

      Rename("OK", "SALES_TABLE")
      ' OK returns the same node, now found under its new name.
      Assert.Same(lItem, WADdlgRenameObject.RenameObject(lItem, WADdlgRenameObject.EnumRenameObjectMode.DisableDelete, WADsBIXDoc.EnumNameType.BI_WEBITEM))
      Assert.Same(lItem, lTemplate.GetItemTag("SALES_TABLE"))

      Rename("OK", "SALES")
      ' Renaming the data provider also updates the item's DATA_PROVIDER_REF that points to it.
      WADdlgRenameObject.RenameObject(lTemplate.FindDataProvByName("DP_1").pNode, WADdlgRenameObject.EnumRenameObjectMode.DisableDelete, WADsBIXDoc.EnumNameType.DP)
      Assert.Equal("SALES", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF"))
      ' Without a node (a new object) the dialog opens with empty names.
      Rename("Cancel")
      Assert.Null(WADdlgRenameObject.RenameObject(Nothing, WADdlgRenameObject.EnumRenameObjectMode.Create))
   End Sub

   <Fact>
   Public Sub ANameClashIsRenamedBeforeInjection()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      ' A deep copy of DP_1 clashes with the original's name and is not yet in the template.
      Dim lCopy As XmlElement = lTemplate.FindDataProvByName("DP_1").pNode.CloneNode(True)
      ' The copy's current name DP_1 is refused, and DP_COPY is offered.
      Dim lOffered As List(Of Boolean) = Rename("OK", "DP_1", "DP_COPY")
      Assert.Same(lCopy, WADdlgRenameObject.ForceRenameObjectPriorInjection(lTemplate, lCopy))
      Assert.Equal({False, True}, lOffered)
      Assert.Equal("DP_COPY", lCopy.GetAttribute("name"))
      Rename("Delete")
      ' Pressing Delete in the rename dialog returns Nothing, so the copy is not injected.
      Assert.Null(WADdlgRenameObject.ForceRenameObjectPriorInjection(lTemplate, lCopy))
   End Sub

   ''' <summary>Opens the settings as the main window's Tools > Settings does, and acts in the dialog as a user.</summary>
   Private Sub Settings(ByVal iAct As Action(Of WADdlgSettings))
      ' The action is armed before the modal ShowDialog, which does not return until the action
      ' presses a button.
      OnDialog(iAct)
      ' The dialog's default instance is loaded from the current settings before it shows, as the
      ' menu command does.
      WADdlgSettings.DefInstance.UpdateFromSettings()
      WADDialogStarter.ShowDialog(WADdlgSettings.DefInstance)
   End Sub

   <Fact>
   Public Sub SettingsShowTheCurrentValuesAndOKKeepsThemForTheNextStart()
      WADExtendedSettings.InitSettings()
      ' A second form is shown so the test can check that it is enabled again after the modal
      ' settings dialog closes.
      Using lOther As New Form
         lOther.Show()
         PubSettings.AppSettings.ErrorUpdateWaitTime = 7
         Dim lShown As New List(Of String)
         ' Worked values: starting from 7, typing 500 with OK stores 200, typing 9 with Cancel
         ' keeps 200, and typing 0 with OK stores 1.
         For Each lTyped As String In {"500", "9", "0"}
            Settings(
               Sub(d)
                  lShown.Add(d.txtErrorUpdateWaitTime.Text & " " & d.cmbTrace.SelectedKey.ToString)
                  d.txtErrorUpdateWaitTime.Text = lTyped
                  If lTyped = "9" Then d.cmdCancel.PerformClick() Else d.cmdOK.PerformClick()
               End Sub)
            ' The stored integer is added to the list of strings as its text, after each entry
            ' showing what the dialog displayed.
            lShown.Add(PubSettings.AppSettings.ErrorUpdateWaitTime)
         Next
         Assert.Equal({"7 " & BExTrace.TrcApp.Level.ToString, "200", "200 " & BExTrace.TrcApp.Level.ToString, "200", "200 " & BExTrace.TrcApp.Level.ToString, "1"}, lShown)
         ' Setting 50 only in memory and reloading gives 1 back, so OK wrote the value to
         ' persistent settings.
         PubSettings.AppSettings.ErrorUpdateWaitTime = 50
         WADExtendedSettings.InitSettings()
         Assert.Equal(1, PubSettings.AppSettings.ErrorUpdateWaitTime)
         Assert.True(lOther.Enabled)
      End Using
   End Sub

   <Fact>
   Public Sub TraceLevelChosenInTheSettingsIsInForceAfterTheNextStart()
      WADExtendedSettings.InitSettings()
      Dim lOld As TraceLevel = BExTrace.TrcApp.Level
      Try
         Settings(Sub(d)
                     d.cmbTrace.SelectedKey = TraceLevel.Error
                     d.cmdOK.PerformClick()
                  End Sub)
         ' The trace level is set to Off in memory first, so the reload must bring Error back from
         ' the stored settings.
         BExTrace.SetTraceLevel(TraceLevel.Off)
         WADExtendedSettings.InitSettings()
         Assert.Equal(TraceLevel.Error, BExTrace.TrcApp.Level)
      Finally
         ' The old level is restored both in storage and in the running trace, so later tests are
         ' not affected.
         PubSettings.AppSettings.TraceLevel = lOld
         PubSettings.AppSettings.WriteSettingsToRegistry()
         BExTrace.SetTraceLevel(lOld)
      End Try
   End Sub

   ''' <summary>A server with two stylesheets in its MIME repository.</summary>
   Private Shared Sub ServerStylesheets()
      ' CreateDirectory creates any missing folders along the path and also works when the folder
      ' already exists.
      Dim lFolder As String = Directory.CreateDirectory(Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "MIME", "StyleSheets")).FullName
      File.WriteAllText(Path.Combine(lFolder, "corp.css"), "body {color: navy}")
      ' blue.css is written after corp.css but must be listed first, so the list is in
      ' alphabetical order.
      File.WriteAllText(Path.Combine(lFolder, "blue.css"), "body {color: blue}")
   End Sub

   ''' <summary>In the next stylesheet picker, notes its list, then picks the entry or types the URL and presses OK.</summary>
   Private Function PickStylesheet(ByVal iName As String, Optional ByVal iURL As String = Nothing) As List(Of String)
      Dim lListed As New List(Of String)
      OnDialog(Of WADdlgPickStylesheet)(
         Sub(p)
            lListed.AddRange(p.lstStylesheets.Items.Cast(Of String))
            If iURL Is Nothing Then
               p.lstStylesheets.SelectedItem = iName
            Else
               ' Check1 is ticked before the URL is typed; the test then expects the typed URL
               ' back from Run.
               p.Check1.Checked = True
               p.txtURL.Text = iURL
            End If
            p.cmdOK.PerformClick()
         End Sub)
      Return lListed
   End Function

   <Fact>
   Public Sub StylesheetPickerListsTheServersStylesheetsOrTakesAURL()
      ServerStylesheets()
      Dim lListed As List(Of String) = PickStylesheet("corp.css")
      Assert.Equal("corp.css", WADdlgPickStylesheet.DefInstance.Run("Stylesheets", False))
      ' Besides returning the name, the dialog's OK flag must be set after the OK button.
      Assert.True(WADdlgPickStylesheet.DefInstance.OK)
      Assert.Equal({"blue.css", "corp.css"}, lListed)
      lListed = PickStylesheet(Nothing, "http://host/my.css")
      Assert.Equal("http://host/my.css", WADdlgPickStylesheet.DefInstance.Run("Stylesheets", False))
      ' The server's two stylesheets are still listed when a URL is typed instead.
      Assert.Equal(2, lListed.Count)
   End Sub

   <Fact>
   Public Sub FullSettingsRefreshMetadataAndChooseProgramAndStylesheet()
      WADExtendedSettings.InitSettings()
      ServerStylesheets()
      ' The full-options registry flag is needed for the tab control to show; it is reset in
      ' Finally so later tests start without it.
      BExRegistryServices.RegistrySetBool("WAD", "ShowFullOptions", True)
      Dim lStamp As String = BExFileServices.ResolveFilename(Resources.TimeStampFile)
      ' The timestamp file is written here so the test can check that refreshing the metadata
      ' deletes it.
      File.WriteAllText(lStamp, "20240101")
      Dim lProgram As String = Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "browser.exe")
      File.WriteAllText(lProgram, "")
      Dim lSeen As New List(Of String)
      Try
         Settings(
            Sub(d)
               ' The message answer is armed before the download button, whose single message must
               ' be answered for the click to return.
               lSeen = AnswerMessage("OK")
               d.btnDownloadMD.PerformClick()
               Assert.True(d.tbcTab.Visible)
               d.tbcTab.SelectedTab = d.tpgExpert
               ' The file dialog is told apart from other forms by its namespace and its title
               ' "Open"; the program path is typed into its editable combo box.
               OnDialog(Of Form)(
                  Sub(f)
                     AllControls(f).OfType(Of ComboBox).First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = lProgram
                     AllControls(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                  End Sub, Function(f) f.GetType.Namespace = "System.Windows.Forms" AndAlso f.Text = "Open")
               d.cmdBrowserPath.PerformClick()
               d.tbcTab.SelectedTab = d.tpgDocBehaviour
               PickStylesheet("blue.css")
               d.cmdStylesheet.PerformClick()
               ' The settings dialog must be enabled again after the stylesheet picker has closed.
               Assert.True(d.Enabled)
               d.cmdOK.PerformClick()
            End Sub)
         Assert.Single(lSeen)
         Assert.False(File.Exists(lStamp))
         Assert.Equal(lProgram, PubSettings.AppSettings.BrowserPath)
         Assert.Equal("blue.css", PubSettings.AppSettings.DefStyleSheet)
      Finally
         BExRegistryServices.RegistrySetBool("WAD", "ShowFullOptions", False)
      End Try
   End Sub

   <Fact>
   Public Sub DiffShowsTheChangedOrAllLinesAndAcceptReturnsOK()
      Dim lPages As New List(Of String)
      OnDialog(Of WADdlgDiff)(
         Sub(d)
            ' Each step changes the view (all lines, changed lines only, then the second
            ' comparison in cmbDiff), and the rendered body is captured after each one.
            For Each lStep As Action In {Sub() d.rbtAll.Checked = True, Sub() d.rbtDelta.Checked = True, Sub() d.cmbDiff.SelectedIndex = 1}
               lStep()
               lPages.Add(CType(d.ctlDifference.Document, mshtml.HTMLDocumentClass).body.outerHTML)
            Next
            d.Button1.PerformClick()
         End Sub)
      Dim lDiff As New WADdlgDiff With {.sOrig = "a" & vbLf & "same" & vbLf & "old", .sEdit = "a" & vbLf & "same" & vbLf & "<b>edited", .sParse = "a" & vbLf & "same" & vbLf & "parsed"}
      Assert.Equal(WADDialogStarter.DialogResultPlusLess.OK, WADDialogStarter.ShowDialog(lDiff))
      Assert.Contains("same", lPages(0))
      ' In the changed-lines view the shared line "same" must not appear.
      Assert.DoesNotContain("same", lPages(1))
      Assert.Matches("background-color:Moccasin""><td>3</td><td></td><td[^>]*>&lt;b&gt;edited<", lPages(1))
      Assert.Matches("background-color:PaleGreen""><td></td><td>3</td><td[^>]*>parsed<", lPages(1))
      Assert.Matches("background-color:PaleTurquoise""><td></td><td>3</td><td[^>]*>old<", lPages(2))
      Assert.DoesNotContain("parsed", lPages(2))
   End Sub

   ''' <summary>A 3.x Web template ZT35 on the server; the locks file as it is after each step of the wizard is noted.</summary>
   Private Shared Function Server3xTemplate() As String
      Dim lServer As String = Environment.GetEnvironmentVariable("BEX_SERVER_DIR")
      Directory.CreateDirectory(Path.Combine(lServer, "TEMPLATE35"))
      ' Header lines (text, owner, changed by, changed on) are followed by a blank line and then
      ' the 3.x template body.
      File.WriteAllText(Path.Combine(lServer, "TEMPLATE35", "ZT35.txt"), "Text=Sales 3.x" & vbLf & "Owner=U" & vbLf & "ChangedBy=U" & vbLf & "ChangedOn=20240101120000" & vbLf & vbLf & ConversionTests.Template3x)
      ' Only the path of the locks file is returned; the file itself is not created here.
      Return Path.Combine(lServer, "locks.txt")
   End Function

   <Fact>
   Public Sub A3xTemplateIsConvertedToANewWebTemplateAndItsLockReleased()
      Dim lLocks As String = Server3xTemplate()
      ' The template factory is created only if no earlier test has set one.
      If WebTemplateFactory.DefInstance Is Nothing Then WebTemplateFactory.DefInstance = New WebTemplateFactory(New com.sap.bi.et.wad.WADSnapShots.UDController)
      Dim lLocked As New List(Of String)
      OnDialog(Of dlgConversionView)(
         Sub(d)
            ' The verbose view, on, off and on again before any template is chosen; then off.
            For lClick As Integer = 1 To 3
               d.mnuVerbose.PerformClick()
            Next
            ' After three clicks the verbose view is on; the fourth click turns it off.
            Assert.True(d.Controls.OfType(Of com.sap.bi.et.wad.conv.WADctlConversionVerbose).Single.Visible)
            d.mnuVerbose.PerformClick()
            PickFromServer("ZT35")
            d.btnContinue.PerformClick()
            ' After the first Continue, the locks file holds a line for ZT35, which begins
            ' "TEMPLATE35 ZT35 S".
            lLocked.Add(File.ReadAllText(lLocks))
            d.cbShowConversionInput.Checked = True
            d.btnContinue.PerformClick()
            ' After the second Continue the lock is released and the file is empty.
            lLocked.Add(File.ReadAllText(lLocks))
            ' The XSL source shown in the dialog must contain the 3.x object tags, and the XSLT
            ' file it names must exist.
            Assert.Contains("<object>", File.ReadAllText(d.llbusedXSLSource.Text))
            Assert.True(File.Exists(d.llbUsedXSLT.Text))
            d.btnOK.PerformClick()
         End Sub)
      Dim lTemplate As WebTemplate = WADConvert.Open35ConversionWizard()
      ' Only the first three space-separated fields of each snapshot are compared, so any further
      ' fields on a lock line do not matter.
      Assert.Equal({"TEMPLATE35 ZT35 S", ""}, lLocked.Select(Function(l) String.Join(" ", l.Split(" "c).Take(3))))
      Assert.Equal("ZT35", lTemplate.TechName)
      Assert.Equal("Sales 3.x", lTemplate.TxtLG)
      ConversionTests.AssertHasDPAndItem(lTemplate)
   End Sub

   <Fact>
   Public Sub A3xTemplateOpenOrLockedIsRefusedAndAnotherChoiceOrCancelReleasesTheLock()
      Dim lLocks As String = Server3xTemplate()
      ' A second template, ZT36, is made as a copy of ZT35.
      File.Copy(Path.Combine(Path.GetDirectoryName(lLocks), "TEMPLATE35", "ZT35.txt"), Path.Combine(Path.GetDirectoryName(lLocks), "TEMPLATE35", "ZT36.txt"))
      File.WriteAllText(lLocks, "")
      ' An opened template with the technical name ZT35 makes ZT35 count as already open, so
      ' choosing it is refused.
      Dim lOpen As WebTemplate = TemplateModelTests.OpenTemplate()
      lOpen.TechName = "ZT35"
      Dim lOthersLock As String = "TEMPLATE35 ZT35 X OTHER" & vbLf
      Dim lSeen As New List(Of String)
      Dim lMessages As New List(Of List(Of String))
      OnDialog(Of dlgConversionView)(
         Sub(d)
            Dim lChoose As Action(Of String, Control, Boolean) =
               Sub(iName, iButton, iRefused)
                  PickFromServer(iName)
                  If iRefused Then lMessages.Add(AnswerMessage("OK"))
                  CType(iButton, Button).PerformClick()
                  ' Each step records the name field and this program's own locks as name plus
                  ' mode, leaving out the lines that end in OTHER.
                  lSeen.Add(d.txtTemplateName.Text & ":" & String.Join(",", File.ReadAllLines(lLocks).Where(Function(l) Not l.EndsWith("OTHER")).Select(Function(l) l.Split(" "c)(1) & l.Split(" "c)(2))))
               End Sub
            ' Refused because ZT35 is open: one message, no name, no lock (":").
            lChoose("ZT35", d.btnContinue, True)
            lOpen.TechName = "ZT_OTHER"
            File.WriteAllText(lLocks, lOthersLock)
            ' Refused because another user holds the lock: again one message and ":".
            lChoose("ZT35", d.btnContinue, True)
            File.WriteAllText(lLocks, "")
            lChoose("ZT35", d.btnContinue, False)
            ' Choosing ZT36 by the open button locks ZT36 and drops the lock on ZT35, giving
            ' "ZT36:ZT36S".
            lChoose("ZT36", d.btnOpen3XWebTemplate, False)
            File.AppendAllText(lLocks, lOthersLock)
            ' ZT35 is locked by another user again, so it is refused, the name is cleared and this
            ' program's lock on ZT36 is released (":").
            lChoose("ZT35", d.btnOpen3XWebTemplate, True)
            OnDialog(Of OpenSave)(Sub(o) o.btnCancel.PerformClick())
            ' Cancelling the server dialog leaves Continue visible, which is recorded as "True".
            d.btnContinue.PerformClick()
            lSeen.Add(d.btnContinue.Visible.ToString)
            File.WriteAllText(lLocks, "")
            lChoose("ZT36", d.btnContinue, False)
            ' Cancel makes the wizard return Nothing and releases the lock on ZT36, leaving the
            ' locks file empty.
            d.btnCancel.PerformClick()
         End Sub)
      Assert.Null(WADConvert.Open35ConversionWizard())
      ' Each of the three refusals showed exactly one message.
      Assert.Equal({1, 1, 1}, lMessages.Select(Function(m) m.Count))
      Assert.Equal({":", ":", "ZT35:ZT35S", "ZT36:ZT36S", ":", "True", "ZT36:ZT36S"}, lSeen)
      Assert.Equal("", File.ReadAllText(lLocks))
   End Sub

   <Fact>
   Public Sub JSPTemplateIsConvertedOnYesKeptAsTextOnNoAndCancelReturnsMinusOne()
      If WebTemplateFactory.DefInstance Is Nothing Then WebTemplateFactory.DefInstance = New WebTemplateFactory(New com.sap.bi.et.wad.WADSnapShots.UDController)
      Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "ZJSP", "JSP")
      lTemplate.SetXMLFromStringDirect(ConversionTests.TemplateJSP)
      ' Cancel on the question makes the call return -1.
      AnswerMessage("Cancel")
      Assert.Equal(-1, WADConvert.OptionalConvertJSPtoBISP(lTemplate))
      AnswerMessage("No")
      ' No returns 0 and keeps the template as text: text mode, the old JSP type, and not valid
      ' XML.
      Assert.Equal(0, WADConvert.OptionalConvertJSPtoBISP(lTemplate))
      Assert.True(lTemplate.TEXTMODE)
      Assert.Equal(IWebTemplate.EnumTemplateType.OldJSP, lTemplate.TemplateType)
      Assert.False(lTemplate.TemplateState.XMLValid)

      AnswerMessage("Yes")
      ' After Yes, the conversion dialog is accepted with OK, and the template becomes valid XML
      ' with the data provider and the item; the scriptlet's HTML is kept.
      OnDialog(Of conv.WADdlgConversionIn)(Sub(d) AllControls(d).OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick())
      Assert.Equal(0, WADConvert.OptionalConvertJSPtoBISP(lTemplate))
      Assert.True(lTemplate.TemplateState.XMLValid)
      ConversionTests.AssertHasDPAndItem(lTemplate)
      Assert.Contains("<p>Note</p>", lTemplate.XML.OuterXml)
   End Sub

End Class
