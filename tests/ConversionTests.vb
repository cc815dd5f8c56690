Imports com.sap.bi.et.wad.conv
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

''' <summary>
''' Conversion tests for a 3.x template and a JSP template, which are also used by the dialog tests.
''' </summary>
Public Class ConversionTests

   ''' <summary>
   ''' One SET_DATA_PROVIDER object defines DP_1 on query Q_SALES, and one GET_ITEM object defines
   ''' grid item TABLE_1 bound to DP_1; these are what AssertHasDPAndItem expects after conversion.
   ''' </summary>
   Friend Const Template3x As String =
      "<html><head><title>Sales</title>" & vbLf &
      "<object><param name=""OWNER"" value=""SAP_BW""><param name=""CMD"" value=""SET_DATA_PROVIDER"">" &
      "<param name=""NAME"" value=""DP_1""><param name=""QUERY"" value=""Q_SALES""><param name=""INFOCUBE"" value=""C1"">DATA_PROVIDER: DP_1</object>" & vbLf &
      "</head><body><p>Sales<br>" & vbLf &
      "<object><param name=""OWNER"" value=""SAP_BW""><param name=""CMD"" value=""GET_ITEM""><param name=""NAME"" value=""TABLE_1"">" &
      "<param name=""ITEM_CLASS"" value=""CL_RSR_WWW_ITEM_GRID""><param name=""DATA_PROVIDER"" value=""DP_1"">ITEM: TABLE_1</object>" & vbLf &
      "</body></html>"

   ''' <summary>
   ''' The scriptlet contains a bare "&lt;" and HTML that is not inside any bi tag, so the
   ''' conversion has to carry text that is not XML; the paragraph "Note" is later checked to
   ''' survive.
   ''' </summary>
   Friend Const TemplateJSP As String =
      "<%@ page contentType=""text/html"" %>" & vbLf &
      "<html><body>" & vbLf &
      "<bi:QUERY_VIEW_DATA_PROVIDER name=""DP_1""><bi:QUERY value=""Q_SALES""/></bi:QUERY_VIEW_DATA_PROVIDER>" & vbLf &
      "<% if (a < b) { %><p>Note</p><% } %>" & vbLf &
      "<bi:ANALYSIS_ITEM name=""TABLE_1""><bi:DATA_PROVIDER_REF value=""DP_1""/></bi:ANALYSIS_ITEM>" & vbLf &
      "</body></html>"

   ''' <summary>The converted template, checked for its data provider and item.</summary>
   Friend Shared Sub AssertHasDPAndItem(ByVal iTemplate As WebTemplate)
      Assert.True(iTemplate.TemplateState.XMLValid)
      Assert.Equal("Q_SALES", iTemplate.FindDataProvByName("DP_1").TechnicalName)
      Dim lItem As XmlElement = iTemplate.GetItemTag("TABLE_1")
      ' The 3.x grid item class must come out as an ANALYSIS_ITEM whose DATA_PROVIDER_REF still
      ' points to DP_1.
      Assert.Equal("ANALYSIS_ITEM", WebItemTag.ItemTypeName(lItem))
      Assert.Equal("DP_1", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF", ""))
   End Sub

   <Fact>
   Public Sub JSPImportAnsweredCancelOpensNoWindow()
      Dim lMain As com.sap.bi.et.wad.man.WADfrmMainWindow = MainWindowTests.StartMainWindow()
      Dim lFile As String = Path.Combine(Environment.GetEnvironmentVariable("BEX_SERVER_DIR"), "zjsp.jsp")
      File.WriteAllText(lFile, TemplateJSP)
      ' With OK and then Cancel armed as the answers, the import must return False, open no
      ' template window and register no template named zjsp.
      Answer("OK", "Cancel")
      Assert.False(com.sap.bi.et.wad.man.WADTemplateController.DoImportTemplateFromFile(lFile))
      Application.DoEvents()
      Assert.Empty(lMain.MdiChildren.OfType(Of com.sap.bi.et.wad.man.WADfrmTemplateMDIWindow))
      Assert.Null(WebTemplateFactory.FindTemplateByTechName("zjsp"))
      lMain.Dispose()
   End Sub

   <Fact>
   Public Sub BrokenInputIsReported()
      ' The scriptlet opened in the body is never closed: Convert must fail, give no output and
      ' report exactly one message about it.
      Dim lJSP As New J2T.J2TConverterIn10 With {.TextIn = "<html><body><% if (a) {</body></html>"}
      Assert.False(lJSP.Convert(True))
      Assert.Null(lJSP.TextOut)
      Assert.Contains("not closed", lJSP.Messages.Single)

      ' Removing the item's NAME parameter still lets the conversion succeed, but with one message
      ' and no item in the output; with Silent set, the same input makes Convert return False.
      Dim l3x As New T32T.T32TConverterIn10 With {.TextIn = Template3x.Replace("<param name=""NAME"" value=""TABLE_1"">", "")}
      Assert.True(l3x.Convert(True))
      Assert.Contains("GET_ITEM has no NAME", l3x.Messages.Single)
      Assert.DoesNotContain("bi:item", l3x.TextOut)
      l3x.Silent = True
      Assert.False(l3x.Convert(True))

      Dim lNoXML As New T32T.T32TConverterIn10 With {.TextIn = Template3x}
      ' The same valid 3.x template fails when Convert is called with False, and exactly one
      ' message is reported.
      Assert.False(lNoXML.Convert(False))
      Assert.Single(lNoXML.Messages)
   End Sub

End Class
