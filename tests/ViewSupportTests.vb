Imports System.Drawing
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadrtfservices

''' <summary>
''' Tests that need no running main window: the colouring editor and the split template, both
''' working on a fresh template built from Template.
''' </summary>
Public Class ViewSupportTests

   ''' <summary>
   ''' The page holds one of each thing the editor colours: tags, bi: tags, attribute names and
   ''' values, a comment and plain text. It also holds a bi:data_provider and a bi:item, so the
   ''' split has items to replace.
   ''' </summary>
   Private Const Template As String =
      "<bi:bisp xmlns=""http://www.w3.org/TR/REC-html40"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""><html><head><title>Sales</title>" &
      "<bi:item type=""TEMPLATE_PARAMETERS"" name=""TEMPLATE_PARAMETERS"" /></head><body><bi:data_provider type=""QUERY_VIEW_DATA_PROVIDER"" name=""DP_1"" />" &
      "<p>Text <b>here</b><br /></p><!-- note --><bi:item type=""CHART_ITEM"" name=""CHART_1""><bi:param name=""WIDTH"" value=""300"" /></bi:item></body></html></bi:bisp>"

   ''' <summary>
   ''' The name is "T" plus the first 8 hex digits of a new GUID (format "N" has no hyphens), so
   ''' each call registers a template under a name no other test uses.
   ''' </summary>
   Private Shared Function NewTemplate() As WebTemplate
      Dim lTemplate As WebTemplate = New WebTemplateFactory(Nothing).CreateNewTemplate(False, "T" & Guid.NewGuid.ToString("N").Substring(0, 8), "")
      lTemplate.SetXMLFromStringDirect(Template)
      WebTemplateFactory.RegisterTemplateOrLibrary(lTemplate)
      Return lTemplate
   End Function

   ''' <summary>
   ''' Samples the second character of the first match, for example the "t" of "&lt;title", so the
   ''' colour read is the token's own and not that of what stands before it.
   ''' </summary>
   Private Shared Function ColourAt(ByVal iEditor As RichTextBox, ByVal iText As String) As Color
      iEditor.Select(iEditor.Text.IndexOf(iText) + 1, 1)
      Return iEditor.SelectionColor
   End Function

   <Fact>
   Public Sub EditorShowsTheIndentedTextColoured()
      Dim lTemplate As WebTemplate = NewTemplate()
      Dim lEditor As New WADRTFISColorEditor
      lEditor.SetXMLDocColoredText(lTemplate.XML)
      ' Carriage returns are stripped from both sides, so only the LF line breaks and the text are
      ' compared.
      Assert.Equal(lTemplate.XML.ToIndentString.Replace(vbCr, ""), lEditor.Text.Replace(vbCr, ""))
      Assert.Equal(Color.Blue.ToArgb, ColourAt(lEditor, "<title").ToArgb)
      Assert.Equal(Color.DarkRed.ToArgb, ColourAt(lEditor, "<bi:item").ToArgb)
      ' Sampled at the "a" of name, which is the colour of the attribute name.
      Assert.Equal(Color.Red.ToArgb, ColourAt(lEditor, "name=""CHART_1""").ToArgb)
      ' Sampled at the "C" inside the quotes, which is the colour of the attribute value.
      Assert.Equal(Color.Purple.ToArgb, ColourAt(lEditor, """CHART_1""").ToArgb)
      Assert.Equal(Color.Green.ToArgb, ColourAt(lEditor, "<!-- note").ToArgb)
      ' Element text is expected in black.
      Assert.Equal(Color.Black.ToArgb, ColourAt(lEditor, "Sales").ToArgb)
   End Sub

   <Fact>
   Public Sub SplitThenMergeGivesBackTheTemplate()
      Dim lTemplate As WebTemplate = NewTemplate()
      Dim lOriginal As String = lTemplate.XML.OuterXml
      Dim lSplit As New WADSplitTemplate
      lSplit.XMLToSplitTemplate(lTemplate.XML)
      ' After the split, no bi: tag is left in the HTML; each item stands as a div whose id is
      ' "SAPBI:item:" followed by its name.
      Assert.DoesNotContain("<bi:", lSplit.HTMLText)
      Assert.Contains("<div id=""SAPBI:item:CHART_1""", lSplit.HTMLText)
      ' The merge writes into the same XmlDocument, so the round trip must give back the original
      ' OuterXml character for character.
      lSplit.SplitTemplate2XML(lSplit.HTMLText, lTemplate.XML)
      Assert.Equal(lOriginal, lTemplate.XML.OuterXml)
   End Sub

End Class
