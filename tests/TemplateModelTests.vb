Imports com.sap.bi.et.wad.man
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADSnapShots
Imports com.sap.bi.et.wad.WADServices

''' <summary>
''' Builds templates in memory through WebTemplateFactory. It checks registration, refused and
''' accepted loads, renaming, injecting and removing data providers with their events, undo and redo
''' with view state, and categorization by markup.
''' </summary>
Public Class TemplateModelTests

   ''' <summary>
   ''' It holds one data provider, DP_1, and one analysis item, TABLE_1, that refers to it. The
   ''' tests rename, copy and resize these.
   ''' </summary>
   Friend Const Skeleton As String =
      "<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" xmlns=""http://www.w3.org/TR/REC-html40""><html><head><title>T</title></head><body>" &
      "<bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_1""><bi:param name=""QUERY"" value=""Q1""/></bi:data_provider>" &
      "<bi:item type=""ANALYSIS_ITEM"" name=""TABLE_1""><bi:param name=""DATA_PROVIDER_REF"" value=""DP_1""/></bi:item>" &
      "</body></html></bi:bisp>"

   ''' <summary>An open, current template holding the text.</summary>
   Friend Shared Function OpenTemplate(Optional ByVal iText As String = Skeleton) As WebTemplate
      ' The default factory is made on first use with its own undo controller, and later calls
      ' reuse it. This is why the undo test takes its undo provider from it.
      If WebTemplateFactory.DefInstance Is Nothing Then WebTemplateFactory.DefInstance = New WebTemplateFactory(New UDController)
      ' A random six-character tech name keeps each test's template apart in the registry.
      Dim lTemplate As WebTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "T" & Guid.NewGuid.ToString("N").Substring(0, 6), "Test")
      lTemplate.SetXMLFromStringDirect(iText)
      WebTemplateFactory.RegisterTemplateOrLibrary(lTemplate)
      WebTemplateFactory.ActivateTemplateIfNotCurrent(lTemplate)
      ' The flag is cleared last, so every test starts from an unmodified template whatever the
      ' steps before set.
      lTemplate.IsModified = False
      Return lTemplate
   End Function

   <Fact>
   Public Sub NewTemplateIsRegisteredCurrentUnmodifiedAndItsBIElementsAreFound()
      Dim lTemplate As WebTemplate = OpenTemplate()
      Assert.Same(lTemplate, WebTemplateFactory.CurTemplate)
      Assert.Same(lTemplate, WebTemplateFactory.FindTemplateByTechName(lTemplate.TechName))
      Assert.False(lTemplate.IsModified)
      Assert.Equal(1, lTemplate.XML.SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr).Count)
      Assert.Equal("DP_1", lTemplate.getDefaultDataProvider())
   End Sub

   <Fact>
   Public Sub BrokenTextIsRefusedAndTheDocumentKept()
      Dim lTemplate As WebTemplate = OpenTemplate()
      Dim lBefore As String = lTemplate.XML.OuterXml
      Dim lSeen As List(Of String) = Answer("OK")
      ' A body that is never closed makes the load fail. One dialog is answered OK, the old XML
      ' stays, and XMLValid stays false until a good text loads, which also marks the template
      ' modified.
      Assert.False(lTemplate.TryLoadTemplateString(False, False, "<bi:bisp><html>" & vbLf & "<body></html>", False, Nothing, Nothing))
      Assert.Single(lSeen)
      Assert.Equal(lBefore, lTemplate.XML.OuterXml)
      Assert.False(lTemplate.TemplateState.XMLValid)
      Assert.True(lTemplate.TryLoadTemplateString(False, False, Skeleton.Replace("TABLE_1", "TABLE_2"), False, Nothing, Nothing))
      Assert.True(lTemplate.TemplateState.XMLValid)
      Assert.NotNull(lTemplate.GetItemTag("TABLE_2"))
      Assert.True(lTemplate.IsModified)
   End Sub

   <Fact>
   Public Sub RenamedDataProviderTakesItsReferencesAlong()
      Dim lTemplate As WebTemplate = OpenTemplate()
      Dim lRenamed As New List(Of String)
      ' The handler gets the new name before the old one.
      AddHandler lTemplate.DataproviderRenamed, Sub(n, iNew, iOld) lRenamed.Add(iOld & ">" & iNew)
      Dim lDP As XmlElement = lTemplate.FindDataProvByName("DP_1").pNode
      ' 'table_1' counts as taken although the item is TABLE_1 and a DP name was asked for. Names
      ' clash across case and across items and providers.
      Assert.False(lTemplate.IsUniqueName(WADsBIXDoc.EnumNameType.DP, "table_1", lDP))
      WADTemplateManipulator.RenameDataprovider(lDP, "SALES", "DP_1")
      Assert.Equal({"DP_1>SALES"}, lRenamed)
      Assert.Equal("SALES", WADsBIXDoc.GetParamValue(lTemplate.GetItemTag("TABLE_1"), "DATA_PROVIDER_REF"))
   End Sub

   <Fact>
   Public Sub InjectedDataProviderGetsAUniqueNameAndIsRemovedWithItsEvent()
      Dim lTemplate As WebTemplate = OpenTemplate()
      Dim lEvents As New List(Of String)
      AddHandler lTemplate.DataproviderAdded, Sub(s, n) lEvents.Add("added " & n.GetAttribute("name"))
      AddHandler lTemplate.DataproviderRemoved, Sub(s, n) lEvents.Add("removed " & n)
      ' A deep copy of DP_1 is injected and comes back renamed DP_2. Announcing it raises
      ' DataproviderAdded.
      Dim lNew As XmlElement = lTemplate.InjectMDItem(CType(lTemplate.FindDataProvByName("DP_1").pNode.CloneNode(True), XmlElement))
      CType(lTemplate, IWebTemplateControllerCalls).AnnounceNewDataprovider(lNew)
      Assert.Equal("DP_2", lNew.GetAttribute("name"))
      lTemplate.RemoveMItemTag(lNew)
      Assert.Equal({"added DP_2", "removed DP_2"}, lEvents)
      Assert.Null(lTemplate.FindDataProvByName("DP_2"))
      ' After the removal no name conflicts remain.
      Assert.Empty(lTemplate.CheckItemAndDataproviderNamesAllowed())
   End Sub

   <Fact>
   Public Sub UndoAndRedoGiveBackTheStepsWithTheViewsState()
      Dim lTemplate As WebTemplate = OpenTemplate()
      Dim lView As New Object
      Dim lState As String = "first"
      ' Each snapshot asks the views for context, and this view stores whatever lState holds at
      ' that moment.
      AddHandler lTemplate.SerializeStep, Sub(s, e) e.AddContext(lView, lState)
      Dim lRestored As New List(Of Object)
      AddHandler lTemplate.RestoreStep, Sub(s, e) lRestored.Add(e.GetMyContext(lView))
      ' The opening snapshot is the base. Each resize records one step, so two undos reach the
      ' base and a third one returns False.
      lTemplate.StoreStep(UDController.MakeNewSnapshot(lTemplate, SnaphotType.Opening, "open"))
      lTemplate.TouchItemTagNodeSize("TABLE_1", 300, 0)
      lState = "second"
      lTemplate.TouchItemTagNodeSize("TABLE_1", 500, 0)
      Dim lUndo As UDController = WebTemplateFactory.DefInstance.UndoProvider
      Assert.True(lUndo.Undo(lTemplate))
      Assert.Equal("300", WADsBIXDoc.GetParamValue(lTemplate.GetItemTag("TABLE_1"), "WIDTH"))
      Assert.True(lUndo.Undo(lTemplate))
      ' At the base there is no WIDTH parameter, which reads as an empty string.
      Assert.Equal("", WADsBIXDoc.GetParamValue(lTemplate.GetItemTag("TABLE_1"), "WIDTH"))
      Assert.False(lUndo.Undo(lTemplate))
      Assert.True(lUndo.Redo(lTemplate))
      Assert.Equal("300", WADsBIXDoc.GetParamValue(lTemplate.GetItemTag("TABLE_1"), "WIDTH"))
      ' Each of the three restores (two undos, one redo) gives back "first", never the later
      ' "second".
      Assert.Equal(New Object() {"first", "first", "first"}, lRestored.ToArray)
      Assert.True(lTemplate.IsModified)
   End Sub

   <Theory>
   <InlineData(Skeleton, IWebTemplate.EnumTemplateType.BISP_New)>
   <InlineData("<html><body><object><param name=""OWNER"" value=""SAP_BW""/></object></body></html>", IWebTemplate.EnumTemplateType.InHTML)>
   <InlineData("<html><body><% out.print(1); %></body></html>", IWebTemplate.EnumTemplateType.JSP)>
   Public Sub CategorizeTellsTheKindByTheMarkup(ByVal iText As String, ByVal iType As IWebTemplate.EnumTemplateType)
      Dim lTemplate As WebTemplate = OpenTemplate(iText)
      WADConvert.Categorize(lTemplate)
      Assert.Equal(iType, lTemplate.TemplateType)
   End Sub

End Class
