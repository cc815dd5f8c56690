Imports com.sap.bi.et.common.BExOH
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.ui.Controls

''' <summary>
''' Each test arms OnDialog before the call that shows the modal dialog, because that call returns
''' only after the dialog is closed.
''' </summary>
Public Class ControlsTests

   ''' <summary>When the dialog of type T shows, the user does iAction in it.</summary>
   Private Shared Sub OnDialog(Of T As Form)(ByVal iAction As Action(Of T))
      ' A Windows Forms timer ticks on the UI thread through the message loop, so it keeps firing
      ' inside the dialog's modal loop; polling every 100 ms waits until the dialog is actually
      ' up.
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            ' Only visible forms count, so ticks that fire before the dialog shows, or that find a
            ' hidden instance, do nothing and wait for the next tick.
            Dim lForm As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
            If lForm Is Nothing Then Exit Sub
            ' The timer is disposed before the action runs so that it cannot fire again while the
            ' action's clicks run further message loops, which would act on the same form twice.
            lTimer.Dispose()
            iAction(lForm)
         End Sub
      lTimer.Start()
   End Sub

   ''' <summary>The calendar opened on iSAPDate; the user checks the shown date, may pick another and presses iButton.</summary>
   Private Shared Function Calendar(ByVal iSAPDate As String, ByVal iButton As String, ByRef eShown As Date, Optional ByVal iPick As Date = Nothing) As CalendarDate
      ' ByRef parameters cannot be used inside a lambda in Visual Basic, so the shown date goes
      ' through this local and is copied to eShown only after Run returns.
      Dim lShown As Date
      OnDialog(Of frmCalendar)(
         Sub(f)
            lShown = f.ocxMonthView.Value
            ' An omitted iPick is Nothing, which for Date is Date.MinValue, so only a caller-given
            ' date changes the month view's selection.
            If iPick <> Nothing Then f.ocxMonthView.Value = iPick
            ' Single throws unless exactly one button carries this exact text, so a misspelt or
            ' ambiguous button name fails the test instead of clicking the wrong one.
            f.Controls.OfType(Of Button).Single(Function(b) b.Text = iButton).PerformClick()
         End Sub)
      ' CalDate is set before Run, and Run comes back only after the armed action has pressed a
      ' button; the same CalendarDate object then carries the result.
      Dim lDate As New CalendarDate With {.SAPDate = iSAPDate}
      frmCalendar.DefInstance.CalDate = lDate
      frmCalendar.DefInstance.Run()
      eShown = lShown
      Return lDate
   End Function

   <Fact>
   Public Sub CalendarShowsTheDateAndGivesBackTheChoice()
      Dim lShown As Date
      ' 29 Feb 2024 is a leap day: the view must open on it, and picking 7 Mar 2025 must come back
      ' as SAPDate "20250307".
      Dim lDate As CalendarDate = Calendar("20240229", "OK", lShown, New Date(2025, 3, 7))
      Assert.Equal(New Date(2024, 2, 29), lShown.Date)
      Assert.Equal("20250307", lDate.SAPDate)
      ' SelDate is compared with CStr of the date, which follows the current culture's date format
      ' rather than a fixed pattern.
      Assert.Equal(CStr(New Date(2025, 3, 7)), lDate.SelDate)
      ' With an empty SAP date the view opens on today, and OK returns today in yyyyMMdd form.
      lDate = Calendar("", "OK", lShown)
      Assert.Equal(Today, lShown.Date)
      Assert.Equal(Format(Today, "yyyyMMdd"), lDate.SAPDate)
      lDate = Calendar("20240229", "Clear Date", lShown)
      ' Concatenating both fields checks in one assertion that Clear Date empties both SAPDate and
      ' SelDate.
      Assert.Equal("", lDate.SAPDate & lDate.SelDate)
      lDate = Calendar("20240229", "Cancel", lShown)
      ' Cancel does not leave the fields unchanged: both are set to the literal text "Cancel".
      Assert.Equal("Cancel", lDate.SAPDate)
      Assert.Equal("Cancel", lDate.SelDate)
   End Sub

   <Fact>
   Public Sub ChooseDirectoryListsFoldersAndGivesBackTheChosenOne()
      ' A fresh GUID in "N" form, 32 hex digits with no hyphens, keeps each run's folder apart
      ' from earlier runs and from other tests.
      Dim lRoot As String = Path.Combine(Path.GetTempPath(), "seldir_" & Guid.NewGuid.ToString("N"))
      Dim lReports As String = Directory.CreateDirectory(Path.Combine(lRoot, "Reports")).FullName
      Directory.CreateDirectory(Path.Combine(lRoot, "Archive"))
      Dim lDrives As New List(Of String), lFolders As New List(Of String)
      OnDialog(Of SelDirDlg)(
         Sub(f)
            lDrives.AddRange(f.Drive1.Items.Cast(Of String))
            ' Folder entries are trimmed, so any spaces around the names do not affect the
            ' comparison below.
            lFolders.AddRange(f.Dir1.Items.Cast(Of String).Select(Function(s) s.Trim))
            ' Setting Dir1.Path moves the selection to Reports before OK, as a user clicking the
            ' folder would.
            f.Dir1.Path = lReports
            f.OKButton.PerformClick()
         End Sub)
      Dim lDir As String = lRoot
      ' DoIt starts in lDir, and after OK the chosen folder is written back into the same
      ' variable.
      Assert.True(SelDirDlg.DefInstance.DoIt(lDir))
      Assert.Equal(lReports, lDir)
      Assert.Contains(Path.GetPathRoot(lRoot), lDrives)
      ' The entries after the root's own name are taken as its subfolders, and they must be
      ' exactly Archive then Reports, in alphabetical order.
      Assert.Equal({"Archive", "Reports"}, lFolders.Skip(lFolders.IndexOf(Path.GetFileName(lRoot)) + 1))
      OnDialog(Of SelDirDlg)(
         Sub(f)
            f.Dir1.Path = lRoot
            f.CancelButton_Renamed.PerformClick()
         End Sub)
      ' Cancel must return False and leave lDir at Reports, even though the dialog was moved to
      ' the root first.
      Assert.False(SelDirDlg.DefInstance.DoIt(lDir))
      Assert.Equal(lReports, lDir)
   End Sub

   <Fact>
   Public Sub ChangeDescriptionSavesOnlyAText()
      Dim lShown As String = "", lEnabled As New List(Of Boolean)
      OnDialog(Of PubRenameForm)(
         Sub(f)
            lShown = f.edtName.Text & "|" & f.edtOldDesc.Text
            ' OK is read once with an empty new description and once with text, so the enabled
            ' list shows the button following the text as it is typed.
            f.edtNewDesc.Text = ""
            lEnabled.Add(f.cmdOK.Enabled)
            f.edtNewDesc.Text = "Sales 2025"
            lEnabled.Add(f.cmdOK.Enabled)
            f.cmdOK.PerformClick()
         End Sub)
      Dim lDescription As String = "Sales"
      Dim lForm As New PubRenameForm
      ' Run is modal and takes the description by reference: it shows the old one and, on OK,
      ' receives the new one.
      lForm.Run("ZSALES", lDescription)
      Assert.Equal("ZSALES|Sales", lShown)
      Assert.Equal({False, True}, lEnabled)
      Assert.Equal("Sales 2025", lDescription)
      ' OKCode is a Short: 0 after OK here and 1 after Cancel below.
      Assert.Equal(0S, lForm.OKCode)
      OnDialog(Of PubRenameForm)(
         Sub(f)
            f.edtNewDesc.Text = "Other"
            f.cmdCancel.PerformClick()
         End Sub)
      ' A new form instance is used for the second run, rather than the one whose Run has already
      ' finished.
      lForm = New PubRenameForm
      lForm.Run("ZSALES", lDescription)
      Assert.Equal(1S, lForm.OKCode)
   End Sub

   <Fact>
   Public Sub HistoryComesBackFromTheRegistry()
      ' A unique EditID keeps these registry entries apart from other runs and from other history
      ' boxes.
      Dim lId As String = Guid.NewGuid.ToString("N")
      Dim lEdit As New wdbBexHistoryEdit With {.EditID = lId, .UserID = "U1"}
      ' Saving "b" a second time must move it to the front rather than add it twice, so the loaded
      ' history reads b, c, a (newest first, no duplicates).
      For Each lText As String In {"a", "b", "c", "b"}
         lEdit.Text = lText
         lEdit.SaveToHistory()
      Next
      Dim lAgain As New wdbBexHistoryEdit With {.EditID = lId, .UserID = "U1"}
      lAgain.InitHistory()
      Assert.Equal({"b", "c", "a"}, lAgain.ocxCombo.Items.Cast(Of String))
      ' With the length cut to 2, reloading keeps only the two newest entries, b and c.
      lAgain.HistoryLength = 2
      lAgain.InitHistory()
      Assert.Equal({"b", "c"}, lAgain.ocxCombo.Items.Cast(Of String))
      lAgain.Text = "d"
      lAgain.SaveToHistory()
      ' The same EditID under another user must see nothing, so the history is kept per user.
      Dim lOther As New wdbBexHistoryEdit With {.EditID = lId, .UserID = "U2"}
      lOther.InitHistory()
      Assert.Empty(lOther.ocxCombo.Items)
      ' lEdit reloads from storage and sees what lAgain saved: d in front of b, with c gone, so
      ' the stored list was cut to the two-entry limit when it was saved.
      lEdit.InitHistory()
      Assert.Equal({"d", "b"}, lEdit.ocxCombo.Items.Cast(Of String))
   End Sub

   <Fact>
   Public Sub EnumDropdownListsTheNamesAndGivesBackTheChosenValue()
      Using lForm As New Form, lDropdown As New BExBCEnumDropdown With {.EnumType = GetType(TraceLevel)}
         lForm.Controls.Add(lDropdown)
         ' Showing the form creates the control's handle, so the items and selection behave as
         ' they would on screen.
         lForm.Show()
         ' Enum.GetNames returns names in value order (Off, Error, Warning, Info, Verbose), and
         ' the shown texts must match that list exactly.
         Assert.Equal([Enum].GetNames(GetType(TraceLevel)), lDropdown.Items.Cast(Of Object).Select(Function(i) lDropdown.GetItemText(i)))
         lDropdown.SelectedIndex = lDropdown.FindStringExact("Warning")
         Assert.Equal(TraceLevel.Warning, lDropdown.SelectedKey)
         ' Setting the key must also move the shown text, the reverse of reading the key from a
         ' selection.
         lDropdown.SelectedKey = TraceLevel.Verbose
         Assert.Equal("Verbose", lDropdown.Text)
      End Using
   End Sub

   ''' <summary>
   ''' Opened only by their callers: with their input (an item node, a converter, a parameter), or as the start page, panes
   ''' and views of the main and template windows, which stay on the program's shared events (the main window's tests open them).
   ''' </summary>
   Private Shared ReadOnly OpenedByCallers As Type() = {GetType(WADdlgMaintainMItem), GetType(com.sap.bi.et.wad.conv.WADdlgConversionIn), GetType(com.sap.bi.et.wad.prop3.WADctlTSDDListBox),
      GetType(WADfrmMainWindow), GetType(WADpnlErrorsPane), GetType(WADpnlItemPane), GetType(WADpnlItemPropertiesPane), GetType(WADpnlReusableWebItemPane), GetType(WADctlItemGeneralProperties),
      GetType(WADctlWebTemplatePropertiesGeneral), GetType(WADfrmMDIInitialSelection), GetType(WADfrmTemplateMDIWindow), GetType(WADctlEditViewLayout), GetType(WADctlEditViewRTF), GetType(WADctlEditViewTabularView)}

   <Fact>
   Public Sub EveryFormAndControlOpens()
      ' HistorySelectionLabel has no parameterless constructor, so it is built from this row with
      ' a technical name, while every other type goes through Activator.
      Dim lRow As BExOHdtsOpenHistory.dtaBExOHRow = New BExOHdtsOpenHistory().dtaBExOH.NewdtaBExOHRow
      lRow.TECHNAME = "ZSALES"
      Dim lFailed As New List(Of String)
      ' lType is declared outside the loop so the thread-exception handler can name the type that
      ' was being shown when an event handler failed.
      Dim lType As Type = Nothing
      ' Exceptions thrown in event handlers while DoEvents pumps messages go to
      ' Application.ThreadException instead of escaping to the Catch below, so they are collected
      ' here as well.
      Dim lOnError As Threading.ThreadExceptionEventHandler = Sub(s, e) lFailed.Add(lType.Name & ": " & e.Exception.ToString)
      AddHandler Application.ThreadException, lOnError
      Try
         ' Every concrete Control subclass in the main window's assembly is tried, except the
         ' types in OpenedByCallers; For Each assigns to the outer lType rather than to a new loop
         ' variable.
         For Each lType In GetType(WADfrmMainWindow).Assembly.GetTypes.Where(Function(t) t.IsSubclassOf(GetType(Control)) AndAlso Not t.IsAbstract AndAlso Not OpenedByCallers.Contains(t))
            Try
               ' CreateInstance with nonPublic True also reaches non-public parameterless
               ' constructors; both the control and its host form are disposed after each type.
               Using lShown As Control = If(lType Is GetType(HistorySelectionLabel), New HistorySelectionLabel(lRow), CType(Activator.CreateInstance(lType, True), Control)), lHost As New Form
                  ' In a single-line If, everything after Else up to the line's end belongs to
                  ' Else, so the host form is shown only when the control was added to it; a Form
                  ' is shown on its own instead.
                  If TypeOf lShown Is Form Then CType(lShown, Form).Show() Else lHost.Controls.Add(lShown) : lHost.Show()
                  ' DoEvents lets load and paint handlers run now, so their failures are reported
                  ' while lType still names this type.
                  Application.DoEvents()
               End Using
            Catch ex As Exception
               ' Activator wraps a constructor's exception in an outer one, so the inner exception
               ' is reported when there is one.
               lFailed.Add(lType.Name & ": " & If(ex.InnerException, ex).ToString)
            End Try
         Next
      Finally
         ' The handler is removed in Finally so later tests do not add to this test's list.
         RemoveHandler Application.ThreadException, lOnError
      End Try
      ' All failures are collected first, so a single run reports every type that failed, one per
      ' line.
      Assert.True(lFailed.Count = 0, String.Join(vbLf, lFailed))
   End Sub

End Class
