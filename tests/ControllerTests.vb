Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExOH
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

''' <summary>
''' Drives the template and reusable-item controllers through a running main window, as a user
''' would. Each dialog is answered by a timer started before the call that shows it, and results are
''' checked in the server folder's files, the open windows and the open history.
''' </summary>
Public Class ControllerTests
   Implements IDisposable

   Private Const cText As String = "<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""><html><body><bi:data_provider name=""DP_1"" type=""QUERY_VIEW_DATA_PROVIDER""><bi:param name=""QUERY"" value=""ZQ_SALES""/></bi:data_provider><bi:item type=""BUTTON_GROUP_ITEM"" name=""B1""><bi:param name=""WIDTH"" value=""300""/></bi:item><p>Sales</p></body></html></bi:bisp>"
   Private ReadOnly mMain As WADfrmMainWindow
   Private ReadOnly mServer As String

   ''' <summary>
   ''' xUnit builds one instance per test, so each test starts its own main window and clears the
   ''' history; BEX_SERVER_DIR names the server folder.
   ''' </summary>
   Public Sub New()
      mMain = MainWindowTests.StartMainWindow()
      mServer = Environment.GetEnvironmentVariable("BEX_SERVER_DIR")
      ' The user waits until the start page shows maximized.
      Dim lStart As Form = mMain.MdiChildren.OfType(Of WADfrmMDIInitialSelection).Single
      ' Pumps messages until the start page is maximized; only then are the controllers called.
      While lStart.WindowState <> FormWindowState.Maximized
         Windows.Forms.Application.DoEvents()
      End While
      BExRegistryServices.RegistrySet("BExOH", "OpenHistory", "")
      ' Every browser start is then logged to browser.log in the server folder, which BrowserCalls
      ' reads.
      PubSettings.AppSettings.BrowserPath = RecordingCommand("browser")
   End Sub

   Public Sub Dispose() Implements IDisposable.Dispose
      For Each lWindow As WADfrmTemplateMDIWindow In mMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow)()
         ' Closing is forced without a question, so a modified template does not open a dialog
         ' that no timer answers.
         lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
         lWindow.Close()
      Next
      mMain.Dispose()
   End Sub

   Private Function ServerFile(ByVal iName As String) As String
      Return Path.Combine(mServer, iName)
   End Function

   ''' <summary>A command (iName.sh in the server folder) that adds the argument it is started with to iName.log.</summary>
   Friend Shared Function RecordingCommand(ByVal iName As String) As String
      Dim lServer As String = Environment.GetEnvironmentVariable("BEX_SERVER_DIR")
      Dim lCommand As String = Path.Combine(lServer, iName & ".sh")
      ' The script appends its first argument as one line to iName.log. For example,
      ' RecordingCommand("browser") gives browser.sh writing to browser.log, both in the server
      ' folder.
      File.WriteAllText(lCommand, "#!/bin/sh" & vbLf & "echo ""$1"" >> " & Path.Combine(lServer, iName & ".log") & vbLf)
      ' The script is made executable before it is returned, because the program starts it
      ' directly.
      Process.Start("chmod", "+x " & lCommand).WaitForExit()
      Return lCommand
   End Function

   ''' <summary>A template on the server as another program left it.</summary>
   Private Sub PutOnServer(ByVal iTechName As String, ByVal iText As String, Optional ByVal iContent As String = cText)
      Directory.CreateDirectory(ServerFile("TEMPLATE"))
      ' Stored as header lines Text= and Owner=OTHER, an empty line, then the page; the upload
      ' test expects the same layout.
      File.WriteAllText(ServerFile("TEMPLATE/" & iTechName & ".txt"), "Text=" & iText & vbLf & "Owner=OTHER" & vbLf & vbLf & iContent)
   End Sub

   Private Function TemplateWindows() As List(Of WADfrmTemplateMDIWindow)
      ' Lets the opening or closing started by the last call finish before the windows are listed.
      Windows.Forms.Application.DoEvents()
      Return mMain.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).ToList
   End Function

   Private Function LastInHistory() As String
      ' The first row of the current list, which the tests compare with the name just opened or
      ' saved.
      Return BExOpenHistory.GetCurrentList.Cast(Of BExOHdtsOpenHistory.dtaBExOHRow).First.TECHNAME
   End Function

   Private Shared Function LoadXml(ByVal iFile As String) As XmlDocument
      Dim lDoc As New XmlDocument
      lDoc.Load(iFile)
      Return lDoc
   End Function

   ''' <summary>Answers the next file dialog as a user would: types the file name, chooses the file type (format) and presses Save or Open.</summary>
   Private Sub PickFile(ByVal iFileName As String, ByVal iFormat As Integer)
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            For Each lForm As Form In Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
               ' Only controls of exactly type ComboBox count, so derived combo boxes are ignored;
               ' the file dialog is the form with two of them and a Save or Open button.
               Dim lBoxes As List(Of ComboBox) = AllControls(lForm).OfType(Of ComboBox).Where(Function(b) b.GetType Is GetType(ComboBox)).ToList
               Dim lButton As Button = AllControls(lForm).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save" OrElse b.Text = "Open")
               If lButton Is Nothing OrElse lBoxes.Count <> 2 Then Continue For
               lTimer.Stop()
               ' The drop-down list is the file type and the editable box the file name; type 0
               ' writes the template's XML and type 1 its compact representation, as the export
               ' test checks.
               lBoxes.Single(Function(b) b.DropDownStyle = ComboBoxStyle.DropDownList).SelectedIndex = iFormat
               lBoxes.Single(Function(b) b.DropDownStyle = ComboBoxStyle.DropDown).Text = iFileName
               lButton.PerformClick()
               Exit For
            Next
         End Sub
      lTimer.Start()
   End Sub

   ''' <summary>The arguments the browser command of the settings was started with, once it has been started iCount times.</summary>
   Friend Shared Function BrowserCalls(ByVal iCount As Integer) As String()
      Dim lLog As String = Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "browser.log")
      ' Waits up to 50 × 100 ms = 5 s for iCount lines, then reads the log anyway, so fewer lines
      ' may come back and a missing log throws FileNotFoundException.
      For i As Integer = 1 To 50
         If File.Exists(lLog) AndAlso File.ReadAllLines(lLog).Length >= iCount Then Exit For
         Threading.Thread.Sleep(100)
      Next
      Return File.ReadAllLines(lLog)
   End Function

   ''' <summary>What the dialogs answered by Reply said: a message box its message, another dialog its title.</summary>
   Private ReadOnly mAnswered As New List(Of String)

   ''' <summary>
   ''' Answers the next dialogs as a user would: types the texts into the visible text boxes (in tab
   ''' order) of the first dialog that has them, then presses the buttons in turn, each in the dialog that shows it.
   ''' </summary>
   Private Sub Reply(ByVal iTexts As String(), ByVal ParamArray iButtons() As String)
      ' Cleared first, so each test's assertions see only the answers of its latest Reply.
      mAnswered.Clear()
      Dim lTexts As String() = iTexts
      Dim lQueue As New Queue(Of String)(iButtons)
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            ' The timer stops once every button has been pressed; while a button is still awaited,
            ' it keeps looking.
            If lQueue.Count = 0 Then lTimer.Stop() : Exit Sub
            ' Only modal forms are searched, so the main window and the template windows are
            ' passed over.
            For Each lForm As Form In Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
               Dim lBoxes As List(Of TextBox) = AllControls(lForm).OfType(Of TextBox).Where(Function(b) b.Visible).OrderBy(Function(b) b.TabIndex).ToList
               ' The texts are typed once, into the first modal form with enough visible boxes,
               ' and then emptied so later dialogs are left as they are.
               If lTexts.Length > 0 AndAlso lBoxes.Count >= lTexts.Length Then
                  For i As Integer = 0 To lTexts.Length - 1
                     lBoxes(i).Text = lTexts(i)
                  Next
                  lTexts = {}
               End If
               ' Access keys are ignored, so a button shown as &Yes matches "Yes".
               Dim lButton As Button = AllControls(lForm).OfType(Of Button).FirstOrDefault(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = lQueue.Peek)
               If lButton Is Nothing Then Continue For
               ' Message boxes keep their text in a private field msgbox_text, read here by
               ' reflection; a form without it is recorded by its title, e.g. "Open Web Template".
               Dim lMessage As Reflection.FieldInfo = lForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
               mAnswered.Add(If(lMessage Is Nothing, lForm.Text, CStr(lMessage.GetValue(lForm))))
               ' The button is dequeued before the click, because a click that opens another modal
               ' dialog does not return until that dialog closes, and the ticks inside it must
               ' look for the next button.
               lQueue.Dequeue()
               lButton.PerformClick()
               Exit For
            Next
         End Sub
      lTimer.Start()
   End Sub

   <Fact>
   Public Sub OpenTakesTheLockOrOffersACopyAndRefusesUnknownNames()
      PutOnServer("ZT", "Sales")
      PutOnServer("ZO", "Other's")
      File.WriteAllText(ServerFile("locks.txt"), "TEMPLATE ZO E OTHER" & vbLf)

      ' Set up before DoLoadTemplateFromBW, which blocks in the open dialog until the timer
      ' presses OK.
      Reply({"zt"}, "OK")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW())
      Dim lOpened As WebTemplate = TemplateWindows.Single.MyTemplate
      Assert.Equal({"ZT", "Sales"}, {lOpened.TechName, lOpened.TxtLG})
      Assert.True(lOpened.BEKnown AndAlso Not lOpened.IsNew AndAlso Not lOpened.IsModified)
      ' Opening ZT takes an X lock for the logged-on user.
      Assert.Contains("TEMPLATE ZT X " & CommunicationFactory.SAPConnection.User, File.ReadAllText(ServerFile("locks.txt")))
      ' With ZT already open, answering Yes puts a new template object into the same single window
      ' and keeps the lock.
      Reply({}, "Yes")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      Assert.NotSame(lOpened, TemplateWindows.Single.MyTemplate)
      Assert.Contains("TEMPLATE ZT X ", File.ReadAllText(ServerFile("locks.txt")))

      ' ZO is locked by OTHER. After OK in the open dialog, Yes to the copy question gives ZO_2
      ' with text Other's (2), new, unknown to the backend and without a lock.
      Reply({"ZO"}, "OK", "Yes")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW())
      Assert.EndsWith("Do you want to create a copy?", mAnswered.Last)
      Dim lCopy As WebTemplate = TemplateWindows.Last.MyTemplate
      Assert.Equal({"ZO_2", "Other's (2)"}, {lCopy.TechName, lCopy.TxtLG})
      Assert.True(lCopy.IsNew AndAlso Not lCopy.BEKnown)
      Assert.DoesNotContain("ZO X", File.ReadAllText(ServerFile("locks.txt")))

      ' An unknown name shows the open dialog and then an error, recorded as its title and the
      ' message.
      Reply({"ZNONE"}, "OK", "OK")
      Assert.False(WADTemplateController.DoLoadTemplateFromBW())
      Assert.Equal({"Open Web Template", "ZNONE does not exist on the server."}, mAnswered)
      Dim lLocks As String = File.ReadAllText(ServerFile("locks.txt"))
      ' An empty name ends after the open dialog alone; the windows, the current template and the
      ' locks stay as before.
      Reply({""}, "OK")
      Assert.False(WADTemplateController.DoLoadTemplateFromBW())
      Assert.Equal({"Open Web Template"}, mAnswered)
      Assert.Equal(2, TemplateWindows.Count)
      Assert.Same(lCopy, WebTemplateFactory.CurTemplate)
      Assert.Equal(lLocks, File.ReadAllText(ServerFile("locks.txt")))
   End Sub

   <Fact>
   Public Sub SaveAndSaveAsStoreWhatLoadsBackAndTheHistoryRecordsIt()
      WADTemplateController.CreateNewBlankTemplate()
      Dim lWindow As WADfrmTemplateMDIWindow = TemplateWindows.Single
      Dim lTemplate As WebTemplate = lWindow.MyTemplate
      ' Name and description are typed in lower case, yet the saved template is ZNEW.
      Reply({"znew", "New sales"}, "OK")
      Assert.True(WADTemplateController.DoSaveTemplate())
      Assert.Equal({"ZNEW", "New sales"}, {lTemplate.TechName, lTemplate.TxtLG})
      Assert.Contains("Text=New sales", File.ReadAllText(ServerFile("TEMPLATE/ZNEW.txt")))
      Assert.Equal("ZNEW", LastInHistory())
      ' The XML as saved, compared after ZNEW is reloaded below.
      Dim lSaved As String = lTemplate.XML.OuterXml

      Reply({"zcopy", "Copy of sales"}, "OK")
      ' Save As renames the open template to ZCOPY and writes a new file, while ZNEW stays on the
      ' server.
      WADTemplateController.DoSaveTemplateAs()
      Assert.Equal("ZCOPY", lTemplate.TechName)
      Assert.Equal("ZCOPY", LastInHistory())
      Assert.Contains("Text=Copy of sales", File.ReadAllText(ServerFile("TEMPLATE/ZCOPY.txt")))
      Assert.True(File.Exists(ServerFile("TEMPLATE/ZNEW.txt")))
      ' Closing the only window releases its locks, leaving locks.txt empty.
      lWindow.Close()
      Assert.Empty(TemplateWindows)
      Assert.Equal("", File.ReadAllText(ServerFile("locks.txt")))

      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZNEW"))
      Dim lLoaded As WebTemplate = TemplateWindows.Single.MyTemplate
      Assert.Equal("New sales", lLoaded.TxtLG)
      Assert.Equal(lSaved, lLoaded.XML.OuterXml)
   End Sub

   <Fact>
   Public Sub ExportInEachFormatAndImportBack()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      Dim lTemplate As WebTemplate = TemplateWindows.Single.MyTemplate
      ' Each PickFile is started before the call whose file dialog it answers.
      PickFile(ServerFile("zt.html"), 0)
      WADTemplateController.DoExportTemplate()
      PickFile(ServerFile("zcompact.xml"), 1)
      WADTemplateController.DoExportTemplate()
      Assert.Equal("ZT", lTemplate.TechName)
      Assert.Equal(lTemplate.XML.DocumentElement.OuterXml, LoadXml(ServerFile("zt.html")).DocumentElement.OuterXml)
      Assert.Equal(lTemplate.CompactRepresentation.DocumentElement.OuterXml, LoadXml(ServerFile("zcompact.xml")).DocumentElement.OuterXml)
      ' The two formats differ, and exporting leaves the template's name as ZT.
      Assert.NotEqual(lTemplate.XML.OuterXml, lTemplate.CompactRepresentation.OuterXml)

      PickFile(ServerFile("zcompact.xml"), 1)
      Assert.True(WADTemplateController.DoImportTemplateFromFile())
      Dim lImported As WebTemplate = TemplateWindows.Last.MyTemplate
      ' The import takes its name from the file name as written, in lower case, and is unknown to
      ' the backend; the item and data provider parameters come through.
      Assert.Equal("zcompact", lImported.TechName)
      Assert.False(lImported.BEKnown)
      Assert.Equal("300", WADsBIXDoc.GetParamValue(lImported.GetItemTag("B1"), "WIDTH"))
      Assert.Equal("ZQ_SALES", WADsBIXDoc.GetParamValue(lImported.FindDataProvByName("DP_1").pNode, "QUERY"))
      PickFile(ServerFile("zother.html"), 0)
      WADTemplateController.DoExportTemplate()
      ' Exporting the imported template renames it after the new file.
      Assert.Equal("zother", lImported.TechName)
   End Sub

   <Fact>
   Public Sub ExportKeepsAnUnknownBiElement()
      PutOnServer("ZT", "Sales", cText.Replace("<p>Sales</p>", "<bi:initial_state/>"))
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      ' Exports while the TAB_RTF tab is shown; the unknown bi:initial_state element is still
      ' written, serialized with a space before the slash.
      TemplateWindows.Single.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
      PickFile(ServerFile("zt.html"), 0)
      WADTemplateController.DoExportTemplate()
      Assert.Contains("<bi:initial_state />", File.ReadAllText(ServerFile("zt.html")))
   End Sub

   <Fact>
   Public Sub UploadAFileAndDownloadATemplate()
      File.WriteAllText(ServerFile("page.html"), cText)
      ' Both timers run together: PickFile answers the file dialog, and Reply the dialog that asks
      ' for name and description.
      PickFile(ServerFile("page.html"), 0)
      Reply({"zup", "Uploaded"}, "OK")
      WADTemplateController.DoUploadTemplate()
      Dim lStored As String = File.ReadAllText(ServerFile("TEMPLATE/ZUP.txt"))
      Assert.StartsWith("Text=Uploaded", lStored)
      ' The server file is the header, an empty line and the uploaded page unchanged.
      Assert.EndsWith(vbLf & vbLf & cText, lStored)

      Reply({"zup"}, "OK")
      PickFile(ServerFile("down.html"), 0)
      ' Downloading writes the stored page to the file exactly and opens no template window.
      WADTemplateController.DoDownloadTemplate()
      Assert.Equal(cText, File.ReadAllText(ServerFile("down.html")))
      Assert.Empty(TemplateWindows)
   End Sub

   <Fact>
   Public Sub DeleteRemovesTheTemplateFromServerHistoryAndWindow()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      Dim lTemplate As WebTemplate = TemplateWindows.Single.MyTemplate
      ' The template is marked modified, yet the successful delete below still needs only one
      ' answer.
      lTemplate.IsModified = True
      Assert.Equal("ZT", LastInHistory())

      ' With an edit lock of OTHER, Yes and then OK are answered and nothing is deleted: the file
      ' and the window remain.
      File.AppendAllText(ServerFile("locks.txt"), "TEMPLATE ZT E OTHER" & vbLf)
      Reply({}, "Yes", "OK")
      WADTemplateController.DoDeleteTemplate()
      Assert.Equal(2, mAnswered.Count)
      Assert.True(File.Exists(ServerFile("TEMPLATE/ZT.txt")))
      Assert.Single(TemplateWindows)

      ' Replaces the locks with an X lock of this user, so the delete goes through.
      File.WriteAllText(ServerFile("locks.txt"), "TEMPLATE ZT X " & CommunicationFactory.SAPConnection.User & vbLf)
      Reply({}, "Yes")
      WADTemplateController.DoDeleteTemplate()
      Assert.Single(mAnswered)
      Assert.False(File.Exists(ServerFile("TEMPLATE/ZT.txt")))
      ' Deleting closes the window, drops the template from the factory, frees the locks and
      ' removes ZT from the history.
      Assert.Empty(TemplateWindows)
      Assert.Null(WebTemplateFactory.FindTemplateByTechName("ZT"))
      Assert.Equal("", File.ReadAllText(ServerFile("locks.txt")))
      Assert.DoesNotContain("ZT", WADTemplateController.GetHistoryForDisplay.Cast(Of BExOHdtsOpenHistory.dtaBExOHRow).Select(Function(r) r.TECHNAME))
      Assert.Empty(BExOpenHistory.GetCurrentList)
   End Sub

   <Fact>
   Public Sub ExecuteCopyUrlDocumentationAndHelpReachTheBrowser()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      WADTemplateController.DoExecuteTemplate()
      ' Waiting for each call keeps the log lines in the order of the calls.
      BrowserCalls(1)
      Assert.True(WADTemplateController.DoCopyURL())
      WADTemplateController.DoDisplayDocumentation()
      BrowserCalls(2)
      mMain.mnuHelp.PerformClick()
      Dim lCalls As String() = BrowserCalls(3)
      Dim lURL As String = Clipboard.GetText
      ' The executed URL is the copied one plus &DUMMY= and a value. Cutting after the last "="
      ' drops that value, e.g. "…&DUMMY=123" becomes "…&DUMMY=".
      Assert.Equal(lURL & "&DUMMY=", lCalls(0).Substring(0, lCalls(0).LastIndexOf("=") + 1))
      ' The page behind the URL, with the query string cut off, has the same content as
      ' deploy/ZT.html in the server folder.
      Assert.Equal(File.ReadAllText(ServerFile("deploy/ZT.html")), File.ReadAllText(New Uri(lURL.Substring(0, lURL.IndexOf("?"c))).LocalPath))
      Assert.EndsWith("docu?CLASS=BTMP&OBJECT=ZT", lCalls(1))
      Assert.EndsWith("help?ID=1A456A3BADC1B315E10000000A114084", lCalls(2))

      WADTemplateController.CreateNewBlankTemplate()
      Reply({}, "OK")
      ' An unsaved template cannot be executed: one message and no fourth browser start.
      WADTemplateController.DoExecuteTemplate()
      Assert.Equal({"Web Template cannot be executed because it has not yet been saved."}, mAnswered)
      Assert.Equal(3, BrowserCalls(3).Length)
   End Sub

   <Fact>
   Public Sub PublishingIsRecordedAndTheServersMessagesShown()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      ' Publishing into a role asks for the role and then shows the server's message; both are
      ' recorded.
      Reply({"zrole"}, "OK", "OK")
      Assert.True(WADTemplateController.DoPublishTemplateIntoRole())
      Assert.Equal({"Publish Sales into a Role", "ZT was added to role ZROLE."}, mAnswered)
      Reply({}, "OK")
      Assert.True(WADTemplateController.DoPublishTemplateIntoPortal())
      Assert.Equal({"ZT was exported into the portal content directory."}, mAnswered)
      Reply({}, "OK")
      Assert.True(WADTemplateController.DoPublishTemplateIntoPCD())
      Assert.Equal({"ZT was passed to the broadcaster."}, mAnswered)
      ' Waits for the PCD publication's browser start, so the broadcaster's start comes second in
      ' the log.
      BrowserCalls(1)
      Reply({}, "OK")
      Assert.True(WADTemplateController.DoPublishTempateToBroadcaster())
      Assert.Equal({"ZT was passed to the broadcaster."}, mAnswered)
      Dim lCalls As String() = BrowserCalls(2)
      Assert.EndsWith("broadcaster?SOURCE_OBJECT_TYPE=TEMPLATE&SOURCE_OBJECT=ZT&START_WIZARD=X&DISTRIBUTION_TYPE=PCD_EXPORT", lCalls(0))
      Assert.EndsWith("broadcaster?SOURCE_OBJECT_TYPE=TEMPLATE&SOURCE_OBJECT=ZT", lCalls(1))
      ' Each line is split into at most three parts at spaces, the third keeping the rest of the
      ' line. For example, "a b ROLE TEMPLATE ZT ZROLE" gives "ROLE TEMPLATE ZT ZROLE".
      Assert.Equal({"ROLE TEMPLATE ZT ZROLE", "PORTAL TEMPLATE ZT -", "BROADCASTER TEMPLATE ZT START_WIZARD=X&DISTRIBUTION_TYPE=PCD_EXPORT", "BROADCASTER TEMPLATE ZT -"},
                   File.ReadAllLines(ServerFile("publications.txt")).Select(Function(l) l.Split({" "c}, 3)(2)))

      File.Delete(ServerFile("TEMPLATE/ZT.txt"))
      Reply({}, "OK")
      ' Once ZT is gone from the server, publishing to the broadcaster fails with a message and
      ' starts no browser.
      Assert.False(WADTemplateController.DoPublishTempateToBroadcaster())
      Assert.Equal({"ZT does not exist."}, mAnswered)
      Assert.Equal(2, BrowserCalls(2).Length)
   End Sub

   <Fact>
   Public Sub RuntimePreviewOpensTheConvertedSourceInTheEditor()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      ' The editor command logs the path it is started with; the file at that path is the
      ' converted page.
      PubSettings.AppSettings.HTMLEditorPath = RecordingCommand("editor")
      WADTemplateController.DoExportJSPTemplate()
      Dim lSource As String = File.ReadAllText(File.ReadAllText(ServerFile("editor.log")).Trim)
      Assert.Contains("<div id=""B1"" class=""BUTTON_GROUP_ITEM"">", lSource)
      ' The item becomes a div with its name as id and its type as class, and no bi: markup
      ' remains.
      Assert.DoesNotContain("bi:", lSource)
   End Sub

   <Fact>
   Public Sub HelpDocumentationAndPreviewTellWhenTheirProgramCannotStart()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      ' These programs do not exist; each of the three calls reports it in a message box answered
      ' OK.
      PubSettings.AppSettings.BrowserPath = ServerFile("none")
      PubSettings.AppSettings.HTMLEditorPath = ServerFile("none")
      Reply({}, "OK", "OK", "OK")
      mMain.mnuHelp.PerformClick()
      WADTemplateController.DoDisplayDocumentation()
      WADTemplateController.DoExportJSPTemplate()
      Assert.Equal(3, mAnswered.Count)
      ' The help message gives the help URL; only its start, up to ID=, is checked.
      Assert.StartsWith("The Web browser could not be started for " & RSWAD.Url("help", "ID="), mAnswered(0))
      Assert.StartsWith("The Web browser could not be started for " & RSWAD.Url("docu", "CLASS=BTMP&OBJECT=ZT"), mAnswered(1))
      Assert.StartsWith(ServerFile("none") & " could not be started for ", mAnswered(2))
   End Sub

   <Theory>
   <InlineData("Client", "ZX ZB", "B client")>
   <InlineData("Server", "ZB ZC", "B server")>
   <InlineData("Join", "ZB", "B server")>
   <InlineData("Mixed", "ZB ZC", "B server")>
   Public Sub HistoryForDisplayFollowsTheHistoryMode(ByVal iMode As String, ByVal iNames As String, ByVal iTextOfB As String)
      PutOnServer("ZB", "B server")
      PutOnServer("ZC", "C server")
      Dim lUser As String = CommunicationFactory.SAPConnection.User
      ' Server history: ZC, then ZB with the later timestamp; the client history records ZB and
      ' then ZX.
      File.WriteAllLines(ServerFile("history.txt"), {"20240101000000 " & lUser & " TEMPLATE ZC", "20240102000000 " & lUser & " TEMPLATE ZB"})
      BExOpenHistory.RecordDocumentOpen("ZB", "B client", BExObjects.BExObjectType.Template)
      ' Keeps ZX's time after ZB's.
      Threading.Thread.Sleep(20)
      BExOpenHistory.RecordDocumentOpen("ZX", "X client", BExObjects.BExObjectType.Template)
      BExRegistryServices.RegistrySet("WAD", "HistoryMode", iMode)
      Try
         Dim lRows As List(Of BExOHdtsOpenHistory.dtaBExOHRow) = WADTemplateController.GetHistoryForDisplay.Cast(Of BExOHdtsOpenHistory.dtaBExOHRow).ToList
         ' Client lists ZX ZB with client texts; Server and Mixed list ZB ZC with server texts;
         ' Join lists only ZB, with its server text.
         Assert.Equal(iNames, String.Join(" ", lRows.Select(Function(r) r.TECHNAME)))
         Assert.Equal(iTextOfB, lRows.Single(Function(r) r.TECHNAME = "ZB").DESCRIPTION)
         Assert.Equal(lRows.Count, WADTemplateController.CurrentHistory.Count)
         ' An unknown mode gives Nothing and an empty CurrentHistory.
         BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Unknown")
         Assert.Null(WADTemplateController.GetHistoryForDisplay)
         Assert.Empty(WADTemplateController.CurrentHistory)
      Finally
         ' The registry is shared, so the mode is set back to Mixed even when an assertion fails.
         BExRegistryServices.RegistrySet("WAD", "HistoryMode", "Mixed")
      End Try
   End Sub

   <Fact>
   Public Sub ReusableItemIsSavedFromATemplateOpenedEditedRenamedClosedAndDeleted()
      PutOnServer("ZT", "Sales")
      Assert.True(WADTemplateController.DoLoadTemplateFromBW("ZT"))
      Dim lTag As XmlElement = TemplateWindows.Single.MyTemplate.GetItemTag("B1")
      Reply({"zbuttons", "Buttons"}, "OK")
      ' Creating a reusable item from tag B1 stores it as REUSABLEITEM/ZBUTTONS.txt and marks the
      ' tag with webitem=ZBUTTONS.
      Assert.True(WADWebLibItemController.DoCreateWebLibItemFromItemTag(lTag))
      Assert.Equal("ZBUTTONS", lTag.GetAttribute("webitem"))
      Dim lStored As String = ServerFile("REUSABLEITEM/ZBUTTONS.txt")
      Assert.StartsWith("Text=Buttons", File.ReadAllText(lStored))
      ' Closing drops the item from the factory; opening it again registers the returned object
      ' there.
      WADWebLibItemController.DoCloseWebLibItem(WebLibItemFactory.FindWebLibItemByTechName("ZBUTTONS"))
      Assert.Null(WebLibItemFactory.FindWebLibItemByTechName("ZBUTTONS"))

      Reply({"zbuttons"}, "OK")
      Dim lItem As WebLibItem = WADWebLibItemController.DoOpenWebLibItem()
      Assert.Same(lItem, WebLibItemFactory.FindWebLibItemByTechName("ZBUTTONS"))
      Assert.Equal("Buttons", lItem.Text)

      ' Answers the item maintenance dialog. Focusing OK before PerformClick takes focus off the
      ' width box, as a user's click would, before 500 is confirmed.
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            Dim lDialog As WADdlgMaintainMItem = Windows.Forms.Application.OpenForms.OfType(Of WADdlgMaintainMItem).FirstOrDefault
            If lDialog Is Nothing Then Exit Sub
            lTimer.Stop()
            Dim lWidth As TextBox = lDialog.ctlMDItemParameter.Controls.OfType(Of TextBox).Single
            lWidth.Focus()
            lWidth.Text = "500"
            lDialog.btnOK.Focus()
            lDialog.btnOK.PerformClick()
         End Sub
      lTimer.Start()
      Assert.Same(lItem, WADWebLibItemController.DoEditItem(lItem))
      Assert.Contains("<bi:param name=""WIDTH"" value=""500"" />", File.ReadAllText(lStored))
      ' After editing, no edit lock (" E ") is left in locks.txt.
      Assert.DoesNotContain(" E ", File.ReadAllText(ServerFile("locks.txt")))

      ' A rename answered Cancel keeps the text; one answered Save writes More buttons to the
      ' server and to the item.
      Reply({"More buttons"}, "Cancel")
      WADWebLibItemController.DoRenameWebLibItem(lItem)
      Assert.StartsWith("Text=Buttons", File.ReadAllText(lStored))
      Reply({"More buttons"}, "Save")
      WADWebLibItemController.DoRenameWebLibItem(lItem)
      Assert.StartsWith("Text=More buttons", File.ReadAllText(lStored))
      Assert.Equal("More buttons", lItem.Text)
      ' Both windows are enabled again once the rename dialog has closed.
      Assert.True(mMain.Enabled AndAlso TemplateWindows.Single.Enabled)

      File.AppendAllText(ServerFile("locks.txt"), "REUSABLEITEM ZBUTTONS E OTHER" & vbLf)
      ' Another user's edit lock makes the delete fail; no Reply is pending for this call.
      Assert.False(WADWebLibItemController.DoDeleteWebLibItem(lItem))
      File.WriteAllText(ServerFile("locks.txt"), "")
      ' Answering No keeps the file. Answering Yes deletes it after a single question and removes
      ' the item and its lock lines.
      Reply({}, "No")
      Assert.False(WADWebLibItemController.DoDeleteWebLibItem(lItem))
      Assert.True(File.Exists(lStored))
      Reply({}, "Yes")
      Assert.True(WADWebLibItemController.DoDeleteWebLibItem(lItem))
      Assert.Single(mAnswered)
      Assert.False(File.Exists(lStored))
      Assert.Null(WebLibItemFactory.FindWebLibItemByTechName("ZBUTTONS"))
      Assert.DoesNotContain("REUSABLEITEM", File.ReadAllText(ServerFile("locks.txt")))
   End Sub

   <Fact>
   Public Sub ReusableItemNeedsTheDisplayAuthorization()
      Directory.CreateDirectory(ServerFile("REUSABLEITEM"))
      File.WriteAllText(ServerFile("REUSABLEITEM/ZHIDDEN.txt"), "Text=Hidden" & vbLf & vbLf & "<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" type=""BUTTON_GROUP_ITEM"" name=""ZHIDDEN"" text=""Hidden"" />")
      ' Display authorization is ZOTHER, and the log-off makes the next call log on again under
      ' that setting.
      File.WriteAllText(ServerFile("server.ini"), "DisplayAuth=ZOTHER")
      CommunicationFactory.LogOff()
      ' OK in the open dialog, then OK on the refusal message, which is the last answer.
      Reply({"zhidden"}, "OK", "OK")
      Assert.Null(WADWebLibItemController.DoOpenWebLibItem())
      Assert.Equal("You do not have the necessary authorizations to display the Reusable Web Item ZHIDDEN.", mAnswered.Last)
      Assert.Null(WebLibItemFactory.FindWebLibItemByTechName("ZHIDDEN"))
   End Sub

End Class
