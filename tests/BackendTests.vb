Imports System.Threading
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.common.BExOH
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
   Public Sub AnotherUsersLockRefusesTheLockAndTheSave()
      Dim lTemplate As WebTemplate = Saved("ZT")
      WADBackendTemplateServices.ReleaseLocks(lTemplate)
      File.WriteAllText(ServerFile("locks.txt"), "TEMPLATE ZT E OTHER" & vbLf)
      Dim lSeen As List(Of String) = Answer("OK", "OK")
      Assert.Null(WADBackendTemplateServices.LoadTemplateBW("ZT", "X", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, False))
      Dim lCopy As WebTemplate = WADBackendTemplateServices.LoadTemplateBW("ZT", " ", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, True)
      Assert.False(lCopy.BEKnown)
      Assert.False(WADBackendTemplateServices.SaveTemplate(lCopy, "ZT", "Changed", True))
      Assert.Equal(2, lSeen.Count)
      Assert.Contains("Text=Sales", File.ReadAllText(ServerFile("TEMPLATE/ZT.txt")))
   End Sub

   <Fact>
   Public Sub UndisplayableTemplateIsRefused()
      Dim lLocked, lDepending As Boolean
      Dim lSeen As List(Of String) = Answer("OK")
      NewServer("DisplayAuth=ZOTHER")
      Saved("ZT")
      Assert.False(WADBackendTemplateServices.CheckTemplateChangeAuth("ZT", lLocked, lDepending))
      Assert.Single(lSeen)
   End Sub

   <Fact>
   Public Sub OpenDialogGivesThePickedObject()
      Dim lName As String = Nothing, lText As String = Nothing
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
