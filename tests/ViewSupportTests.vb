Imports System.Drawing
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadhtmlediting
Imports com.sap.bi.et.wad.wadrtfservices

Public Class ViewSupportTests

   Private Const Template As String =
      "<bi:bisp xmlns=""http://www.w3.org/TR/REC-html40"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""><html><head><title>Sales</title>" &
      "<bi:item type=""TEMPLATE_PARAMETERS"" name=""TEMPLATE_PARAMETERS"" /></head><body><bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_1"" />" &
      "<p>Text <b>here</b><br /></p><!-- note --><bi:item type=""CHART_ITEM"" name=""CHART_1""><bi:param name=""WIDTH"" value=""300"" /></bi:item></body></html></bi:bisp>"

   Private Shared Function NewTemplate() As WebTemplate
      Dim lTemplate As WebTemplate = New WebTemplateFactory(Nothing).CreateNewTemplate(False, "T" & Guid.NewGuid.ToString("N").Substring(0, 8), "")
      lTemplate.SetXMLFromStringDirect(Template)
      WebTemplateFactory.RegisterTemplateOrLibrary(lTemplate)
      Return lTemplate
   End Function

   Private Shared Function ColourAt(ByVal iEditor As RichTextBox, ByVal iText As String) As Color
      iEditor.Select(iEditor.Text.IndexOf(iText) + 1, 1)
      Return iEditor.SelectionColor
   End Function

   <Fact>
   Public Sub EditorShowsTheIndentedTextColoured()
      Dim lTemplate As WebTemplate = NewTemplate()
      Dim lEditor As New WADRTFISColorEditor
      lEditor.SetXMLDocColoredText(lTemplate.XML)
      Assert.Equal(lTemplate.XML.ToIndentString.Replace(vbCr, ""), lEditor.Text.Replace(vbCr, ""))
      Assert.Equal(Color.Blue.ToArgb, ColourAt(lEditor, "<title").ToArgb)
      Assert.Equal(Color.DarkRed.ToArgb, ColourAt(lEditor, "<bi:item").ToArgb)
      Assert.Equal(Color.Red.ToArgb, ColourAt(lEditor, "name=""CHART_1""").ToArgb)
      Assert.Equal(Color.Purple.ToArgb, ColourAt(lEditor, """CHART_1""").ToArgb)
      Assert.Equal(Color.Green.ToArgb, ColourAt(lEditor, "<!-- note").ToArgb)
      Assert.Equal(Color.Black.ToArgb, ColourAt(lEditor, "Sales").ToArgb)
   End Sub

   <Fact>
   Public Sub TextManipInsertsAndRemovesMovingTheCaret()
      Dim lEditor As New WADRTFISColorEditor With {.Text = "<p></p>"}
      lEditor.TextManip.Insert(3, "abc")
      Assert.Equal("<p>abc</p>", lEditor.Text)
      Assert.Equal(6, lEditor.SelectionStart)
      lEditor.TextManip.Remove(3, 2)
      Assert.Equal("<p>c</p>", lEditor.Text)
      Assert.Equal(3, lEditor.SelectionStart)
   End Sub

   <Fact>
   Public Sub NavigatorAndTagLocatorGoToTheItemsTags()
      Dim lTemplate As WebTemplate = NewTemplate()
      Dim lEditor As New WADRTFISColorEditor
      lEditor.SetXMLDocColoredText(lTemplate.XML)
      Dim lNavigator As New WADMDItemTextNavigator
      Dim lVisited As New List(Of String)
      AddHandler lNavigator.NavigateTo,
         Sub(s, e)
            e.Found = WADTagLocator.PositionCursorOnTag(e.TagLocation, lEditor) IsNot Nothing
            lVisited.Add(e.TagLocation & "=" & lEditor.SelectedText)
         End Sub
      lNavigator.SetDocument(lTemplate.XML)
      lNavigator.GoPrev()
      lNavigator.GoNext()
      lNavigator.GoNext()
      Assert.Equal({"item:CHART_1=<bi:item type=""CHART_ITEM"" name=""CHART_1"">",
                    "item:TEMPLATE_PARAMETERS=<bi:item type=""TEMPLATE_PARAMETERS"" name=""TEMPLATE_PARAMETERS"" />",
                    "data_provider:DP_1=<bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_1"" />"}, lVisited)
      Assert.Null(WADTagLocator.PositionCursorOnTag("item:DP_1", lEditor))
   End Sub

   <Fact>
   Public Sub SplitThenMergeGivesBackTheTemplateAndTakesTheEditedPage()
      Dim lTemplate As WebTemplate = NewTemplate()
      Dim lOriginal As String = lTemplate.XML.OuterXml
      Dim lSplit As New WADSplitTemplate
      lSplit.XMLToSplitTemplate(lTemplate.XML)
      Assert.DoesNotContain("<bi:", lSplit.HTMLText)
      Assert.Contains("<div id=""SAPBI:item:CHART_1""", lSplit.HTMLText)
      lSplit.SplitTemplate2XML(lSplit.HTMLText, lTemplate.XML)
      Assert.Equal(lOriginal, lTemplate.XML.OuterXml)

      Dim lEditor As New WADctlWADHTMLControl
      lEditor.SetHTML(lSplit.HTMLText, True)
      lSplit.HTMLDocument = CType(lEditor.Document, mshtml.IHTMLDocument2)
      Dim lParagraph As mshtml.IHTMLElement = CType(lEditor.Document, mshtml.HTMLDocument).all.Cast(Of mshtml.HTMLGenericElementClass).First(Function(e) e.tagName = "P")
      lEditor.AxCWADMXBrowser21.Select(lParagraph)
      lEditor.AxCWADMXBrowser21.ExecCommandNoPar(17)
      lEditor.AxCWADMXBrowser21.Drop("<div id=""SAPBI:NEWID"" bixml=""&lt;bi:item type=&quot;BUTTON_ITEM&quot; name=&quot;??&quot; /&gt;""></div>", 5, 5)
      Dim lNew As mshtml.IHTMLElement = CType(lEditor.Document, mshtml.IHTMLDocument3).getElementById(WADSplitTemplate.cNewID)
      Dim lKey As String = lSplit.UpdateItemAfterInjectionReturningKey(lSplit.InjectandAssignItem(lNew), lNew)
      lSplit.SplitTemplate2XML(lEditor.GetHTML, lTemplate.XML)
      Assert.Null(lTemplate.XML.SelectSingleNode("//*[local-name()='p']"))
      Assert.Equal({"TEMPLATE_PARAMETERS", "DP_1", "CHART_1", lKey.Substring(5)}, From n As XmlElement In lTemplate.XML.SelectNodes("//*[@type]") Select n.GetAttribute("name"))
   End Sub

   <Fact>
   Public Sub EditingControlAnswersTheDOMAndRaisesSelectionChanged()
      Dim lEditor As New WADctlWADHTMLControl
      Dim lSelected As New List(Of Object)
      AddHandler lEditor.AxCWADMXBrowser21.SelectionChanged, Sub(s, e) lSelected.Add(CType(lEditor.Document, mshtml.IHTMLDocument2).selection.type)
      Dim lFile As String = lEditor.SetHTML("<html><body><p>a</p><div id=""d1"" style=""width:40px"">b</div></body></html>", True)
      Assert.Equal("file://" & lFile, CType(lEditor.Document, mshtml.IHTMLDocument2).url)
      Dim lDiv As mshtml.IHTMLElement = CType(lEditor.Document, mshtml.IHTMLDocument3).getElementById("d1")
      Assert.IsAssignableFrom(Of mshtml.IHTMLDivElement)(lDiv)
      Assert.Equal(40, lDiv.offsetWidth)
      lEditor.AxCWADMXBrowser21.Select(lDiv)
      Dim lRange As mshtml.IHTMLControlRange = CType(CType(lEditor.Document, mshtml.IHTMLDocument2).selection.createRange, mshtml.IHTMLControlRange)
      Assert.Same(lDiv, lRange.item(0))
      lEditor.AxCWADMXBrowser21.ExecCommandNoPar(17)
      Assert.Equal({"Control", "None"}, lSelected)
      Assert.Null(CType(lEditor.Document, mshtml.IHTMLDocument3).getElementById("d1"))
      Assert.Equal("<html><body><p>a</p></body></html>", lEditor.GetHTML)
   End Sub

End Class
