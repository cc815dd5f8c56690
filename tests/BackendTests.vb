Imports System.Threading
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.common.BExOH
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.wad.WADSnapShots

Public Class BackendTests

   Private Const cText As String = "<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""><html><body><bi:data_provider name=""DP_1"" type=""QUERY_VIEW_DATA_PROVIDER""><bi:param name=""QUERY"" value=""ZQ_SALES""/></bi:data_provider><bi:item type=""BUTTON_GROUP"" name=""B1""><bi:param name=""WIDTH"" value=""300""/></bi:item><p>Sales</p></body></html></bi:bisp>"
   Private ReadOnly mServer As String

   Public Sub New()
      mServer = NewServer()
      WADExtendedSettings.InitSettings()
      WebTemplateFactory.DefInstance = New WebTemplateFactory(New UDController)
   End Sub

   Private Function NewTemplate() As WebTemplate
      Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")
      lTemplate.SetXMLFromStringDirect(cText)
      Return lTemplate
   End Function

   Private Function Saved(ByVal iTechName As String) As WebTemplate
      Dim lTemplate As WebTemplate = NewTemplate()
      Assert.True(WADBackendTemplateServices.SaveTemplate(lTemplate, iTechName, "Sales", True))
      Return lTemplate
   End Function

   Private Function ServerFile(ByVal iName As String) As String
      Return Path.Combine(mServer, iName)
   End Function

   ''' <summary>Types the texts into the next dialog's visible text boxes (in tab order) as a user would, then answers the dialogs (Answer).</summary>
   Private Sub Enter(ByVal iTexts As String(), ByVal ParamArray iButtons() As String)
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      AddHandler lTimer.Tick,
         Sub()
            For Each lForm As Form In Windows.Forms.Application.OpenForms.Cast(Of Form).ToList
               Dim lBoxes As List(Of TextBox) = AllControls(lForm).OfType(Of TextBox).Where(Function(b) b.Visible).OrderBy(Function(b) b.TabIndex).ToList
               If lBoxes.Count < iTexts.Length OrElse lBoxes.Count = 0 Then Continue For
               lTimer.Stop()
               For i As Integer = 0 To iTexts.Length - 1
                  lBoxes(i).Text = iTexts(i)
               Next
               Answer(iButtons)
               Exit For
            Next
         End Sub
      lTimer.Start()
   End Sub

   <Fact>
   Public Sub SavedTemplateLoadsAgainLockedForTheUser()
      Dim lTemplate As WebTemplate = NewTemplate()
      Enter({"zsales", "Sales"}, "OK")
      Assert.True(WADBackendUIServices.DoSaveTemplateInt(lTemplate, False, Nothing))
      Assert.Equal("ZSALES", lTemplate.TechName)
      Assert.True(lTemplate.BEKnown AndAlso Not lTemplate.IsNew AndAlso Not lTemplate.IsModified)

      Dim lLocked, lDepending As Boolean
      Assert.True(WADBackendTemplateServices.CheckTemplateChangeAuth("ZSALES", lLocked, lDepending))
      Assert.True(lLocked)
      Dim lLoaded As WebTemplate = WADBackendTemplateServices.LoadTemplateBW("ZSALES", "X", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, False)
      Assert.Equal(lTemplate.XML.OuterXml, lLoaded.XML.OuterXml)
      Assert.Equal("Sales", lLoaded.TxtLG)
      Assert.Equal(CommunicationFactory.SAPConnection.User, lLoaded.Owner)
      Assert.True(lLoaded.BEKnown)
      Assert.Contains("TEMPLATE ZSALES X " & CommunicationFactory.SAPConnection.User, File.ReadAllText(ServerFile("locks.txt")))
      WADBackendTemplateServices.ReleaseLocks(lLoaded)
      Assert.Equal("", File.ReadAllText(ServerFile("locks.txt")))
   End Sub

   <Fact>
   Public Sub AnotherUsersLockLeavesOnlyACopy()
      Dim lTemplate As WebTemplate = Saved("ZT")
      WADBackendTemplateServices.ReleaseLocks(lTemplate)
      File.WriteAllText(ServerFile("locks.txt"), "TEMPLATE ZT E OTHER" & vbLf)
      Dim lLocked, lDepending As Boolean
      Assert.True(WADBackendTemplateServices.CheckTemplateChangeAuth("ZT", lLocked, lDepending))
      Assert.False(lLocked)
      Assert.True(lDepending)

      Dim lSeen As List(Of String) = Answer("OK", "OK")
      Assert.Null(WADBackendTemplateServices.LoadTemplateBW("ZT", "X", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, False))
      Dim lCopy As WebTemplate = WADBackendTemplateServices.LoadTemplateBW("ZT", " ", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, True)
      Assert.False(lCopy.BEKnown)
      Assert.False(WADBackendTemplateServices.SaveTemplate(lCopy, "ZT", "Changed", True))
      Assert.Equal(2, lSeen.Count)
      Assert.Contains("Text=Sales", File.ReadAllText(ServerFile("TEMPLATE/ZT.txt")))
   End Sub

   <Fact>
   Public Sub UnknownOrUndisplayableTemplateIsRefused()
      Dim lLocked, lDepending As Boolean
      Dim lSeen As List(Of String) = Answer("OK", "OK")
      Assert.False(WADBackendTemplateServices.CheckTemplateChangeAuth("ZNONE", lLocked, lDepending))
      NewServer("DisplayAuth=ZOTHER")
      Saved("ZT")
      Assert.False(WADBackendTemplateServices.CheckTemplateChangeAuth("ZT", lLocked, lDepending))
      Assert.Equal(2, lSeen.Count)
   End Sub

   <Fact>
   Public Sub OpenDialogGivesThePickedObjectAndNothingWithoutName()
      Dim lName As String = Nothing, lText As String = Nothing
      Enter({""}, "OK")
      Assert.False(WADOSDialogues.OpenSimpleObject(BExObjectType.Template, lName, lText, Nothing))
      Enter({"zq_sales"}, "OK")
      Assert.True(WADOSDialogues.OpenSimpleObject(BExObjectType.Query, lName, lText, Nothing))
      Assert.Equal({"ZQ_SALES", "Sales overview"}, {lName, lText})
   End Sub

   <Fact>
   Public Sub LargeTextsStayOutOfTheEditedDocumentButReachTheServer()
      Dim lScript As String = New String("x"c, 70000)
      Dim lTemplate As WebTemplate = NewTemplate()
      lTemplate.SetXMLFromStringDirect(cText.Replace("<p>Sales</p>", "<script>" & lScript & "</script>"))
      Assert.True(WADBackendTemplateServices.SaveTemplate(lTemplate, "ZT", "Sales", True))
      Assert.Contains(lScript, File.ReadAllText(ServerFile("TEMPLATE/ZT.txt")))
      Dim lLoaded As WebTemplate = WADBackendTemplateServices.LoadTemplateBW("ZT", "X", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, False)
      Assert.DoesNotContain(lScript, lLoaded.XML.OuterXml)
      Assert.True(WADBackendTemplateServices.SaveTemplate(lLoaded, "ZT", "Sales", True))
      Assert.Contains(lScript, File.ReadAllText(ServerFile("TEMPLATE/ZT.txt")))
   End Sub

   <Fact>
   Public Sub DeletedTemplateIsGoneWithItsLocks()
      Dim lTemplate As WebTemplate = Saved("ZT")
      Assert.True(WADBackendTemplateServices.DeleteTemplate(lTemplate, True))
      Assert.False(File.Exists(ServerFile("TEMPLATE/ZT.txt")))
      Assert.False(lTemplate.BEKnown)
      Assert.Equal("", File.ReadAllText(ServerFile("locks.txt")))
      Dim lSeen As List(Of String) = Answer("OK")
      Assert.False(WADBackendTemplateServices.DeleteTemplate(lTemplate, True))
      Assert.Single(lSeen)
   End Sub

   <Fact>
   Public Sub DeployWritesTheRunnablePageAndGivesItsUrl()
      Saved("ZT")
      Dim lURL As String = WADBackendTemplateServices.DeployTemplate("ZT", True)
      Assert.EndsWith("deploy/ZT.html?TEMPLATE=ZT", lURL)
      Dim lPage As String = File.ReadAllText(ServerFile("deploy/ZT.html"))
      Assert.Equal(File.ReadAllText(New Uri(lURL.Substring(0, lURL.IndexOf("?"c))).LocalPath), lPage)
      Assert.Contains("<div id=""B1"" class=""BUTTON_GROUP"">", lPage)
      Assert.DoesNotContain("bi:", lPage)
      Dim lConverted As String = WADBackendTemplateServices.RTFMConvertSource("ZT", EscapingServices.encodeUTF8Base64(cText), True)
      Assert.Equal(lPage, EscapingServices.decodeUTF8Base64(lConverted))
      Assert.Null(WADBackendTemplateServices.RTFMConvertSource("ZT", EscapingServices.encodeUTF8Base64("<p>"), True))
   End Sub

   <Fact>
   Public Sub ServerHistoryListsTheLastOpenedFirst()
      Saved("ZA")
      Saved("ZB")
      WADBackendTemplateServices.LoadTemplateBW("ZA", " ", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, False)
      Dim lHistory As BExOHdtsOpenHistory.dtaBExOHDataTable = WADOSDialogues.GetHistoryTemplateList()
      Assert.Equal({"ZA", "ZB"}, lHistory.Cast(Of BExOHdtsOpenHistory.dtaBExOHRow).Select(Function(r) r.TECHNAME))
      Assert.All(lHistory.Cast(Of BExOHdtsOpenHistory.dtaBExOHRow), Sub(r) Assert.Equal(3, r.OBJTYPE))
   End Sub

   <Fact>
   Public Sub ReusableItemIsSavedLockedChangedAndDeleted()
      Dim lTemplate As WebTemplate = NewTemplate()
      WebTemplateFactory.RegisterTemplateOrLibrary(lTemplate)
      Dim lTag As Xml.XmlElement = lTemplate.GetItemTag("B1")
      Enter({"zbuttons", "Buttons"}, "OK")
      Dim lNew As WebLibItem = WADBackendTemplateServices.SaveNewWebLibItem(lTag, Nothing, True)
      Assert.Equal("ZBUTTONS", lNew.TechName)
      Assert.Equal("ZBUTTONS", lTag.GetAttribute("webitem"))

      Dim lItem As WebLibItem = WADBackendTemplateServices.LoadWebLibItem("ZBUTTONS", "S", True)
      Assert.Same(lItem, WebLibItemFactory.FindWebLibItemByTechName("ZBUTTONS"))
      Assert.Equal("Buttons", lItem.Text)
      Dim lChangeable As WebLibItem = WebLibItemFactory.AssureRegisteredAndAligned(WADBackendTemplateServices.OpenAndLockItemForModify(lItem))
      Assert.Same(lItem, lChangeable)
      lChangeable.pNode.SetAttribute("designwidth", "500")
      WADBackendTemplateServices.SaveWebLibItem(lChangeable, "E", True)
      WADBackendTemplateServices.RenameWebLibItem(lItem, "More buttons")
      Dim lStored As String = File.ReadAllText(ServerFile("REUSABLEITEM/ZBUTTONS.txt"))
      Assert.Contains("designwidth=""500""", lStored)
      Assert.Contains("Text=More buttons", lStored)
      Assert.DoesNotContain(" E ", File.ReadAllText(ServerFile("locks.txt")))

      File.AppendAllText(ServerFile("locks.txt"), "REUSABLEITEM ZBUTTONS S OTHER" & vbLf)
      Assert.Null(WADBackendTemplateServices.OpenAndLockItemForModify(lItem))
      Dim lSeen As List(Of String) = Answer("OK")
      Assert.False(WADBackendTemplateServices.DeleteWebLibItem(lItem, True))
      Assert.Single(lSeen)
      File.WriteAllText(ServerFile("locks.txt"), "")
      Assert.True(WADBackendTemplateServices.DeleteWebLibItem(lItem, True))
      Assert.False(File.Exists(ServerFile("REUSABLEITEM/ZBUTTONS.txt")))
      WADBackendTemplateServices.CloseWebLibItem(lItem, True)
      Assert.Null(WebLibItemFactory.FindWebLibItemByTechName("ZBUTTONS"))
   End Sub

   <Fact>
   Public Sub PublicationsAreRecordedAndTheServersMessagesShown()
      Saved("ZT")
      Enter({"ZROLE"}, "OK", "OK")
      Assert.True(WADOSDialogues.DoPublishObject(BExObjectType.Template, "ZT", "Sales", Nothing, ""))

      Dim lBrowserLog As String = Path.Combine(mServer, "browser.log")
      Dim lBrowser As String = Path.Combine(mServer, "browser.sh")
      File.WriteAllText(lBrowser, "#!/bin/sh" & vbLf & "echo ""$1"" > " & lBrowserLog & vbLf)
      Process.Start("chmod", "+x " & lBrowser).WaitForExit()
      PubSettings.AppSettings.BrowserPath = lBrowser
      Dim lCode As Integer, lText As String = "", lMessages As New RSWAD.BICS_PROV_T_MESSAGE, lException As Exception = Nothing
      Assert.True(BExURLServices.LaunchBroadcasterForObjectInBrowser(BExObjectType.Template, "ZT", "DISTRIBUTION_TYPE=PCD_EXPORT", lCode, lText, lMessages, lException))
      Assert.Equal("I", lMessages.Single.MSGTY)
      For i As Integer = 1 To 50
         If File.Exists(lBrowserLog) Then Exit For
         Thread.Sleep(100)
      Next
      Assert.Contains("broadcaster?SOURCE_OBJECT_TYPE=TEMPLATE&SOURCE_OBJECT=ZT&DISTRIBUTION_TYPE=PCD_EXPORT", File.ReadAllText(lBrowserLog))

      Dim lGUID As Integer, lPortalRC As String = "", lPortalMessages As RSWAD.BICS_PROV_T_MESSAGE = Nothing
      Assert.True(BExURLServices.ExportObjectIntoPortalContentDirectory(BExObjectType.Template, "ZT", "", lGUID, lPortalRC, lPortalMessages, lException))
      Assert.Equal(3, lGUID)
      Assert.Equal("S", lPortalMessages.Single.MSGTY)
      Dim lRecords As String() = File.ReadAllLines(ServerFile("publications.txt")).Select(Function(l) l.Substring(l.IndexOf(" "c) + 1)).ToArray
      Dim lUser As String = CommunicationFactory.SAPConnection.User
      Assert.Equal({lUser & " ROLE TEMPLATE ZT ZROLE", lUser & " BROADCASTER TEMPLATE ZT DISTRIBUTION_TYPE=PCD_EXPORT", lUser & " PORTAL TEMPLATE ZT -"}, lRecords)

      Dim lSeen As List(Of String) = Answer("OK")
      lMessages.Clear()
      Assert.False(BExURLServices.LaunchBroadcasterForObjectInBrowser(BExObjectType.Template, "ZNONE", "", lCode, lText, lMessages, lException))
      Assert.Equal(1, WADRFCMessageDisplay.processRFCResult(lMessages, lCode, lText, "RSWAD_URL_GET"))
      Assert.Single(lSeen)
   End Sub

   <Fact>
   Public Sub OpenHistoryIsKeptInTheRegistryPerSystem()
      BExRegistryServices.RegistrySet("BExOH", "OpenHistory", "")
      BExOpenHistory.RecordDocumentOpen("ZA", "A", BExObjectType.Template)
      BExOpenHistory.RecordDocumentOpen("ZB", "B", BExObjectType.Template)
      Thread.Sleep(20)
      BExOpenHistory.RecordDocumentClose("ZA", BExObjectType.Template, "A2")
      BExOpenHistory.RecordDocumentRename("ZB", "ZC", BExObjectType.Template, "C")
      Dim lRows As List(Of BExOHdtsOpenHistory.dtaBExOHRow) = BExOpenHistory.GetCurrentList().Cast(Of BExOHdtsOpenHistory.dtaBExOHRow).ToList
      Assert.Equal({"ZC", "ZA"}, lRows.Select(Function(r) r.TECHNAME))
      Assert.Equal({"C", "A2"}, lRows.Select(Function(r) r.DESCRIPTION))
      Assert.Equal({True, False}, lRows.Select(Function(r) r.ISOPEN))
      BExOpenHistory.RecordDocumentDelete("ZC", BExObjectType.Template)
      Assert.Equal({"ZA"}, BExOpenHistory.GetCurrentList().Cast(Of BExOHdtsOpenHistory.dtaBExOHRow).Select(Function(r) r.TECHNAME))
      NewServer("System=QAS")
      Assert.Empty(BExOpenHistory.GetCurrentList())
   End Sub

End Class
