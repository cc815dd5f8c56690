Imports com.sap.bi.et.wad.bispparse
Imports com.sap.bi.et.Communication

''' <summary>
''' Runs the template parser on in-memory text and checks three things: its return code, the
''' rewritten text and the XML report. The codes are 0 for clean input, 1 for input it repaired and
''' 2 for input it refused.
''' </summary>
Public Class ParserTests

   ''' <summary>
   ''' A well-formed template with entities, a comment, self-closed void tags, custom bi: elements
   ''' and a script holding an escaped less-than. The parser must return it character for character.
   ''' </summary>
   Private Const Good As String =
      "<bi:bisp xmlns=""http://www.w3.org/TR/REC-html40"" xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"">" & vbLf &
      "<html><head><title>Sales &amp; more</title><meta http-equiv=""Content-Type"" content=""text/html"" /></head>" & vbLf &
      "<body><!-- items -->" & vbLf &
      "<bi:QUERY_VIEW_DATA_PROVIDER name=""DP_1""><bi:QUERY value=""Q1"" text=""Sales"" /></bi:QUERY_VIEW_DATA_PROVIDER>" & vbLf &
      "<p>Text&#160;here<br /><img src=""a.gif"" alt="""" /></p>" & vbLf &
      "<bi:ANALYSIS_ITEM name=""ANALYSIS_ITEM_1""><bi:DATA_PROVIDER_REF value=""DP_1"" /></bi:ANALYSIS_ITEM>" & vbLf &
      "<script type=""text/javascript"">function f(a) { return a &lt; 3; }</script>" & vbLf &
      "</body></html></bi:bisp>"

   ''' <summary>Parses as ParseItRTF does (iLayout: as ParseItHTML does); the report is the config's errxml.</summary>
   Private Shared Function Parse(ByVal iText As String, ByRef eOutput As String, ByRef eReport As XmlDocument, Optional ByVal iLayout As Boolean = False) As Integer
      ' With these settings the tests expect tag and attribute casing kept as written, for example
      ' BI: stays upper case in the layout test. They also expect output that loads as XML.
      Dim lConfig As New Config
      ' Message texts are looked up through this delegate. The unknown-tag test shows a text taken
      ' from texts.txt in the server folder, with &1 filled in.
      lConfig.mDelegGetText = AddressOf BExTextPool.BWMessage
      lConfig.RetainAttributeCasing = True
      lConfig.RetainTagCasing = True
      lConfig.KeepAttributeCasing = True
      lConfig.KeepTagCasing = True
      lConfig.FixKnownAttributeCasing = True
      lConfig.FixKnownTagCasing = True
      lConfig.xHTML = True
      lConfig.ImgNotInline = True
      lConfig.SAPDiscardDocTypeNodes = True
      lConfig.SuppressKnownCustomTagWarning = True
      lConfig.CheckPrefixTags = True
      ' Both layout switches follow iLayout. In layout mode a prefixed tag ending in " >" becomes
      ' empty, and the <?xml:namespace ?> instruction is dropped.
      lConfig.SpaceGTIndicatesEmptyForNS = iLayout
      lConfig.SAPDiscardPINode = iLayout
      ' Every tag under B:, bi: and jsp: is custom: empty by default, inline in layout mode. So an
      ' unclosed <bi:TEXT_ITEM> comes out self-closed, while <BI:GROUP> in layout mode is closed
      ' around its text.
      For Each lPattern As String In {"B:*", "bi:*", "jsp:*"}
         lConfig.CustomTags.Add(New Config.CustomTag(If(iLayout, TagTypes.Inline, TagTypes.empty), lPattern))
      Next
      Dim lOutput As New StringWriter
      ' The name "T1" comes back as the template attribute of the report's root element.
      Dim lResult As Integer = BISPParseMain.Main("T1", New StringReader(iText), lOutput, Nothing, lConfig)
      eOutput = lOutput.ToString
      eReport = New XmlDocument
      ' The report is loaded into a new document, so the tests run XPath on it apart from the
      ' config.
      eReport.LoadXml(lConfig.errxml.InnerXml)
      Return lResult
   End Function

   <Fact>
   Public Sub GoodTemplateParsesCleanUnchangedAndLoads()
      Dim lOutput As String = Nothing, lReport As XmlDocument = Nothing
      Assert.Equal(BISPParseMain.ParseResults.csuccess, CType(Parse(Good, lOutput, lReport), BISPParseMain.ParseResults))
      Assert.Equal(Good, lOutput)
      Assert.Equal("<parseresult template=""T1"" result=""0"" />", lReport.OuterXml)
      Dim lDoc As New XmlDocument
      lDoc.LoadXml(lOutput)
      Assert.Equal("bisp", lDoc.DocumentElement.LocalName)
   End Sub

   <Fact>
   Public Sub SloppyPageIsRepairedAndLoads()
      ' The page has upper-case tags, unquoted and minimized attributes, TD/TR/P with implied
      ' ends, a raw ampersand, an unescaped < in script, an unclosed custom tag and a stray </i>.
      ' The XPath below finds lower-case names after the repair.
      Dim lSloppy As String =
         "<!DOCTYPE HTML PUBLIC ""-//W3C//DTD HTML 4.01//EN"">" & vbLf &
         "<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""><HTML><HEAD><META NAME=keywords CONTENT=""a,b""></HEAD>" & vbLf &
         "<BODY onLoad=init()><TABLE border=1><TR><TD>one<TD>two<TR><TD><B>bold</TD></TABLE>" & vbLf &
         "<P>one<P>two<BR><INPUT type=checkbox checked><a href=""x.jsp?a=1&b=2"">link</a>" & vbLf &
         "<bi:TEXT_ITEM name=""T1""><script>if (a < b) x();</script></i></BODY></HTML></bi:bisp>"
      Dim lOutput As String = Nothing, lReport As XmlDocument = Nothing
      Assert.Equal(1, Parse(lSloppy, lOutput, lReport))
      Dim lDoc As New XmlDocument
      lDoc.LoadXml(lOutput)
      Assert.Equal("init()", lDoc.SelectSingleNode("//body/@onload").Value)
      ' There are three cells: "one", "two" and the one holding <B>bold</TD>. So the open B is
      ' closed inside its cell.
      Assert.Equal(3, lDoc.SelectNodes("//td").Count)
      Assert.Equal("bold", lDoc.SelectSingleNode("//td/b").InnerText)
      Assert.Equal(2, lDoc.SelectNodes("//body/p").Count)
      ' The minimized attribute is written out with its own name as value.
      Assert.Equal("checked", lDoc.SelectSingleNode("//input/@checked").Value)
      Assert.Equal("x.jsp?a=1&b=2", lDoc.SelectSingleNode("//a/@href").Value)
      Assert.Equal("if (a < b) x();", lDoc.SelectSingleNode("//script").InnerText)
      Assert.Contains("<bi:TEXT_ITEM name=""T1"" />", lOutput)
      ' Only error messages are compared, and as a sequence, so their order matters too.
      Assert.Equal({"MISSING_ENDTAG", "STRAY_ENDTAG"}, From m As XmlElement In lReport.SelectNodes("//message[@type='error']") Select m.GetAttribute("key"))
   End Sub

   <Theory>
   <InlineData("<html>|<body>|<div>|<p>x</p>|</body></html>", "MISSING_ENDTAG", 3, 1)>
   <InlineData("<html><body>|x</span>|</body></html>", "STRAY_ENDTAG", 2, 2)>
   <InlineData("<html><body>|<div a=""1""|  a=""2""></div></body></html>", "DUPLICATE_ATTRIBUTE", 3, 3)>
   <InlineData("<html><body><p>a -- <!-- x -- y --></p></body></html>", "BAD_COMMENT", 1, 21)>
   Public Sub ErrorIsReportedAtItsLineAndRepaired(ByVal iText As String, ByVal iKey As String, ByVal iLine As Integer, ByVal iColumn As Integer)
      Dim lOutput As String = Nothing, lReport As XmlDocument = Nothing
      Assert.Equal(1, Parse(iText.Replace("|", vbCrLf), lOutput, lReport))
      ' The report root must carry result 1 as well as the error message.
      Dim lMessage As XmlElement = DirectCast(lReport.SelectSingleNode("/parseresult[@result='1']/message[@type='error']"), XmlElement)
      Assert.Equal({iKey, CStr(iLine), CStr(iColumn)}, {lMessage.GetAttribute("key"), lMessage.GetAttribute("line"), lMessage.GetAttribute("column")})
      ' LoadXml throws if the repaired output isn't well-formed, which fails the test.
      Call New XmlDocument().LoadXml(lOutput)
   End Sub

   <Theory>
   <InlineData("<html><body>a < b</body></html>", "BAD_LT")>
   <InlineData("<html><body><div class=""x"">text</div", "UNTERMINATED")>
   <InlineData("<div>a</div><div>b</div>", "MULTIPLE_ROOTS")>
   <InlineData("text <div>a</div>", "TEXT_BEFORE_ROOT")>
   <InlineData("<!-- only a comment -->", "NO_ROOT")>
   Public Sub BrokenTextGivesTwoAndNoOutput(ByVal iText As String, ByVal iKey As String)
      Dim lOutput As String = Nothing, lReport As XmlDocument = Nothing
      Assert.Equal(BISPParseMain.ParseResults.cparsefail_abort, CType(Parse(iText, lOutput, lReport), BISPParseMain.ParseResults))
      Assert.Equal("", lOutput)
      Assert.Equal(iKey, DirectCast(lReport.SelectSingleNode("/parseresult[@result='2']/message[@type='error']"), XmlElement).GetAttribute("key"))
   End Sub

   <Fact>
   Public Sub UnknownTagIsAWarningWithTextFromTheTextPool()
      Dim lServer As String = NewServer()
      File.WriteAllText(Path.Combine(lServer, "texts.txt"), "BISPPARSE:UNKNOWN_TAG=Unbekanntes Tag <&1>")
      Dim lOutput As String = Nothing, lReport As XmlDocument = Nothing
      Assert.Equal(0, Parse("<html><body><blink>x</blink></body></html>", lOutput, lReport))
      Assert.Equal("<message type=""warning"" line=""1"" column=""13"" key=""UNKNOWN_TAG"">Unbekanntes Tag &lt;blink&gt;</message>", lReport.DocumentElement.InnerXml)
   End Sub

   <Fact>
   Public Sub LayoutOptionsTakeSpacedPrefixedTagsAsEmptyAndDropInstructions()
      Dim lOutput As String = Nothing, lReport As XmlDocument = Nothing
      ' The lower-case pattern bi:* also matches BI:-prefixed tags, and their casing is kept. The
      ' unquoted name=T1 gets quotes.
      Dim lText As String = "<BI:BISP xmlns:BI=""u""><?xml:namespace prefix = bi /><html><body><BI:TEXT_ITEM name=T1 ><BI:GROUP>x</body></html></BI:BISP>"
      ' The unclosed BI:GROUP is closed before </body>, which makes the result 1 and gives the
      ' first message.
      Assert.Equal(1, Parse(lText, lOutput, lReport, True))
      Assert.Equal("<BI:BISP xmlns:BI=""u""><html><body><BI:TEXT_ITEM name=""T1"" /><BI:GROUP>x</BI:GROUP></body></html></BI:BISP>", lOutput)
      Assert.Equal("MISSING_ENDTAG", DirectCast(lReport.SelectSingleNode("//message"), XmlElement).GetAttribute("key"))
   End Sub

End Class
