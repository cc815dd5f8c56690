Imports com.sap.bi.et.common.BExXMLServices.WADRTFIntellisense
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.prop3
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.WADTokenSearch
Imports com.sap.bi.et.wad.wiz

''' <summary>
''' Checks the item-type metadata and the services built on it. It covers type lookup with captions
''' and ordered parameters, the value help a parameter gets inside a template, the parameter set and
''' property grid shown for an item, and cleansing of parameters left at their default. It also
''' covers the fixed state of items inside an included template, the search that corrects misspelt
''' names, and turning a type name or snippet into an insertable item. Most tests open their own
''' template through TemplateModelTests.OpenTemplate, sometimes from an edited copy of its Skeleton,
''' and work on the item TABLE_1. The token search test sets up its dialog replies through Answer
''' before each call that raises them.
''' </summary>
Public Class MetadataTests

   <Fact>
   Public Sub MetadataListsTypesWithTheirParameters()
      ' A chart has five parameters in a fixed order, and the Params(4) lookup further down
      ' depends on that order: index 4 is CHART_TYPE.
      Dim lChart As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem("CHART_ITEM")
      Assert.Equal("Chart", lChart.Caption)
      Assert.Equal({"DATA_PROVIDER_REF", "WIDTH", "HEIGHT", "VISIBILITY", "CHART_TYPE"}, lChart.Params.Select(Function(p) p.Name))
      ' Width and height are flags of the type, not of an item: a chart has both, while a dropdown
      ' box has no height.
      Assert.True(lChart.hasWidth AndAlso lChart.hasHeight)
      Assert.False(WADsMDItemMetaDataParameter.GetMDItem("DROPDOWN_ITEM").hasHeight)
      ' Only types bound to a data provider answer True; a container item is not bound.
      Assert.True(WADsMDItemMetaDataParameter.IsDataproviderBoundItem("ANALYSIS_ITEM"))
      Assert.False(WADsMDItemMetaDataParameter.IsDataproviderBoundItem("CONTAINER_ITEM"))
      ' An unknown type name gives Nothing rather than throwing.
      Assert.Null(WADsMDItemMetaDataParameter.GetMDItem("NO_SUCH_ITEM"))
      ' The allowed values of a parameter are XML entries whose value attribute holds the choice,
      ' here four chart types in order.
      Assert.Equal({"COLUMNS", "BARS", "LINES", "PIE"}, lChart.Params(4).Entries.Select(Function(e) e.GetAttribute("value")))
      ' Group names that are not item types are looked up separately through getNonMItem.
      Assert.Equal("Standard", WADcMetadata.getNonMItem("IGR_STANDARD_ITEMS").Caption)
   End Sub

   <Fact>
   Public Sub ATypeNarrowsTheSharedDataProviderValueHelp()
      ' The skeleton gets a selector data provider FILTER in front of its first item, so the
      ' template holds a second provider of another type next to DP_1.
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate(TemplateModelTests.Skeleton.Replace("<bi:item", "<bi:data_provider type=""SELECTOR_DATA_PROVIDER"" name=""FILTER""/><bi:item"))
      ' For a type name, resolves a fresh item node, injects it into the template and wraps the
      ' item's first child parameter as an instance bound to that template.
      Dim lParam As Func(Of String, WADcParameterInstance) =
         Function(iType) WADcParameterInstance.createParameterInstance(CType(lTemplate.InjectMDItem(CType(WADRTFIntellisenseServices.resolveToMIMENode(iType), XmlElement)).FirstChild, XmlElement), lTemplate)
      ' The metadata gives DP for the dropdown's parameter, but the type-specific override turns
      ' it into DS.
      Assert.Equal("DP", lParam("DROPDOWN_ITEM").MDParam.F4TYPE)
      Assert.Equal("DS", WADF4HelpProvider.GetF4TypeOverwriteIfProvided(lParam("DROPDOWN_ITEM")))
      ' Nothing marks a type that has no override for this parameter.
      Assert.Null(WADF4HelpProvider.GetF4TypeOverwriteIfProvided(lParam("TEXT_ITEM")))
      ' For an analysis item the list box offers only DP_1, so the selector provider FILTER is
      ' left out.
      Dim lBox As New WADctlTSDDListBox(lParam("ANALYSIS_ITEM"), New Panel)
      Assert.Equal({"DP_1"}, lBox.Items.Cast(Of String))
   End Sub

   <Fact>
   Public Sub ParameterSetShowsTheTypesParametersWithTheirDefaults()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      ' The set is built from the item together with its previous BI element, which decides among
      ' other things whether the set is fixed.
      Dim lSet As WADcParameterSet = WADcParameterSet.getParameterSet(lItem, WADPreviousNodeServices.getBIPreviousElement(lItem), lTemplate)
      ' Name=value pairs come in the order of the table type's metadata, six parameters in all.
      Assert.Equal({"DATA_PROVIDER_REF=DP_1", "WIDTH=400", "HEIGHT=300", "VISIBILITY=VISIBLE", "ROWS_PER_PAGE=100", "SUPPRESS_REPETITION=X"},
                   lSet.Parameters.Select(Function(p) p.Name & "=" & p.Value))
      ' TABLE_1 sits directly in the template, not in an included one, so its set can be edited.
      Assert.False(lSet.Fixed)
      Dim lGrid As New WADctlMDItemPropertiesTable With {.MDItemNode = lItem}
      ' Each of the six rows takes 24 pixels, plus 4 for the grid: 6 * 24 + 4 = 148.
      Assert.Equal(6 * 24 + 4, lGrid.DefaultHeightForAllChildren)
      ' The data provider row is a list box with the item's current DP_1 already selected.
      Assert.Equal("DP_1", lGrid.Controls.OfType(Of WADctlTSDDListBox).Single.SelectedItem)
   End Sub

   <Fact>
   Public Sub EditingTheGridWritesTheItemsParameters()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      Dim lChanged As Integer
      ' Counts node insertions in the template document, to prove that edits in the grid reach the
      ' XML.
      AddHandler lTemplate.XML.NodeInserted, Sub() lChanged += 1
      Using lForm As New Form
         ' The form is shown before MDItemNode is set, so the editors live on a visible window
         ' where Focus can move between them.
         Dim lGrid As New WADctlMDItemPropertiesTable With {.Dock = DockStyle.Fill}
         lForm.Controls.Add(lGrid)
         lForm.Show()
         lGrid.MDItemNode = lItem
         ' With labels removed and sorted top to bottom, the editors follow the parameter order: 0
         ' data provider, 1 width, 2 height, 3 visibility, 4 rows per page, 5 suppress repetition.
         Dim lEditors As List(Of Control) = lGrid.Controls.Cast(Of Control).Where(Function(c) Not TypeOf c Is Label).OrderBy(Function(c) c.Top).ToList
         CType(lEditors(5), CheckBox).Checked = False
         ' Index 1 of the visibility choices is HIDDEN, as the check after the form closes shows.
         CType(lEditors(3), ComboBox).SelectedIndex = 1
         lEditors(1).Focus()
         ' A non-numeric width is rejected when focus leaves, and the box falls back to 400.
         lEditors(1).Text = "x500"
         lEditors(2).Focus()
         Assert.Equal("400", lEditors(1).Text)
         lEditors(1).Focus()
         ' A valid width is only written once focus moves on to the height box.
         lEditors(1).Text = "500"
         lEditors(2).Focus()
      End Using
      ' An unchecked box stores an empty value; the parameter is not removed, since the default
      ' Nothing is not returned.
      Assert.Equal("", WADsBIXDoc.GetParamValue(lItem, "SUPPRESS_REPETITION", Nothing))
      Assert.Equal("HIDDEN", WADsBIXDoc.GetParamValue(lItem, "VISIBILITY"))
      Assert.Equal("500", WADsBIXDoc.GetParamValue(lItem, "WIDTH"))
      ' HEIGHT was never edited, so no parameter is written for it, even though the grid showed
      ' 300.
      Assert.Null(WADsBIXDoc.GetParamValue(lItem, "HEIGHT", Nothing))
      Assert.True(lChanged > 0)
   End Sub

   <Fact>
   Public Sub CleansingDropsTheParametersAtTheirDefault()
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate()
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      ' WIDTH 400 equals the type default, so cleansing drops it, while HEIGHT 250 differs from
      ' 300 and stays.
      WADsBIXDoc.Simple.setParameter(lItem, "WIDTH", "400")
      WADsBIXDoc.Simple.setParameter(lItem, "HEIGHT", "250")
      ' %NV% is the data provider value a freshly resolved item carries, and it is dropped as
      ' well.
      WADsBIXDoc.Simple.setParameter(lItem, "DATA_PROVIDER_REF", "%NV%")
      ' A parameter the type does not know survives cleansing, even with an empty value.
      WADsBIXDoc.Simple.setParameter(lItem, "MY_OWN", "")
      WADsPrepareParameterSet.CleanseParameterSet(lItem)
      Assert.Equal({"HEIGHT", "MY_OWN"}, From p As XmlElement In lItem.ChildNodes Select p.GetAttribute("name"))
   End Sub

   <Fact>
   Public Sub ItemsInAnIncludedTemplateAreFixed()
      ' Wraps the analysis item in an include item INC whose TEMPLATE parameter is HEADER; the
      ' closing tag is doubled so that the include ends right after it.
      Dim lTemplate As WebTemplate = TemplateModelTests.OpenTemplate(TemplateModelTests.Skeleton.Replace("<bi:item type=""ANALYSIS_ITEM""",
         "<bi:item type=""TEMPLATE_INCLUDE_ITEM"" name=""INC""><bi:param name=""TEMPLATE"" value=""HEADER""/><bi:item type=""ANALYSIS_ITEM""").Replace("</bi:item>", "</bi:item></bi:item>"))
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      ' TABLE_1 counts as inside the include, and its template name comes from the include's
      ' TEMPLATE parameter.
      Assert.True(WADsPrepareParameterSet.WithinTnT(lItem))
      Assert.Equal("HEADER", WADsPrepareParameterSet.TnTTemplateName(lItem))
      Assert.Same(lTemplate.GetItemTag("INC"), WADPreviousNodeServices.getBIPreviousElement(lItem))
      ' With the include as previous element, the parameter set is fixed and cannot be edited.
      Assert.True(WADcParameterSet.getParameterSet(lItem, WADPreviousNodeServices.getBIPreviousElement(lItem), lTemplate).Fixed)
      ' The include item itself is not inside an include.
      Assert.False(WADsPrepareParameterSet.WithinTnT(lTemplate.GetItemTag("INC")))
   End Sub

   <Fact>
   Public Sub TokenSearchCorrectsMisspeltNames()
      Dim lCancelled As Boolean
      ' An exact name is returned as is, a misspelt one is corrected, and lower case is matched to
      ' WIDTH.
      Assert.Equal("CHART_ITEM", WADsTokenSearch.BestApproximation("CHART_ITEM", Nothing, lCancelled))
      Assert.Equal("ANALYSIS_ITEM", WADsTokenSearch.BestApproximation("ANALYSYS_ITEM", Nothing, lCancelled))
      Assert.Equal("WIDTH", WADsTokenSearch.BestApproximation("width", Nothing, lCancelled))
      ' With no near name, the input comes back unchanged and nothing is cancelled.
      Assert.Equal("NOTHING_LIKE_IT", WADsTokenSearch.BestApproximation("NOTHING_LIKE_IT", Nothing, lCancelled))
      Assert.False(lCancelled)
      ' Equally near to CHART_ITEM and CHART_TYPE: the user is asked for each in turn.
      NewServer()
      ' Declining the first offer and accepting the second yields CHART_TYPE; lSeen records both
      ' dialogs.
      Dim lSeen As List(Of String) = Answer("No", "Yes")
      Assert.Equal("CHART_TYPE", WADsTokenSearch.BestApproximation("CHART_TYEM", Nothing, lCancelled))
      Assert.Equal(2, lSeen.Count)
      ' Cancelling gives an empty string and sets the cancelled flag for the caller.
      Answer("Cancel")
      Assert.Equal("", WADsTokenSearch.BestApproximation("CHART_TYEM", Nothing, lCancelled))
      Assert.True(lCancelled)
   End Sub

   <Fact>
   Public Sub TypeNameOrSnippetResolvesToTheItemToInsert()
      ' Spaces around a type name are ignored, and the type becomes an item element with the name
      ' ?? and all five parameters at their defaults.
      Dim lNode As XmlElement = CType(WADRTFIntellisenseServices.resolveToMIMENode(" CHART_ITEM "), XmlElement)
      Assert.Equal("item", lNode.LocalName)
      Assert.Equal("??", lNode.GetAttribute("name"))
      Assert.Equal({"DATA_PROVIDER_REF=%NV%", "WIDTH=400", "HEIGHT=300", "VISIBILITY=VISIBLE", "CHART_TYPE=COLUMNS"},
                   From p As XmlElement In lNode.ChildNodes Select p.GetAttribute("name") & "=" & p.GetAttribute("value"))
      ' A snippet is completed to five children while keeping its own WIDTH value of 200.
      lNode = CType(WADRTFIntellisenseServices.resolveToMIMENode("<bi:item type=""CHART_ITEM"" name=""C""><bi:WIDTH value=""200""/></bi:item>"), XmlElement)
      Assert.Equal(5, lNode.ChildNodes.Count)
      Assert.Equal("200", lNode.SelectSingleNode("bi:WIDTH/@value", BINamespaceManager.xmlnsmgr).Value)
      ' Text that is neither a type name nor an item snippet resolves to Nothing.
      Assert.Null(WADRTFIntellisenseServices.resolveToMIMENode("no item"))
   End Sub

End Class
