Imports com.sap.bi.et.BExDiff
Imports com.sap.bi.et.wad.conv
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Public Class ConversionTests

   Private Const Template3x As String =
      "<html><head><title>Sales</title>" & vbLf &
      "<object><param name=""OWNER"" value=""SAP_BW""><param name=""CMD"" value=""SET_DATA_PROVIDER"">" &
      "<param name=""NAME"" value=""DP_1""><param name=""QUERY"" value=""Q_SALES""><param name=""INFOCUBE"" value=""C1"">DATA_PROVIDER: DP_1</object>" & vbLf &
      "</head><body><p>Sales<br>" & vbLf &
      "<object><param name=""OWNER"" value=""SAP_BW""><param name=""CMD"" value=""GET_ITEM""><param name=""NAME"" value=""TABLE_1"">" &
      "<param name=""ITEM_CLASS"" value=""CL_RSR_WWW_ITEM_GRID""><param name=""DATA_PROVIDER"" value=""DP_1"">ITEM: TABLE_1</object>" & vbLf &
      "</body></html>"

   Private Const TemplateJSP As String =
      "<%@ page contentType=""text/html"" %>" & vbLf &
      "<html><body>" & vbLf &
      "<bi:QUERY_VIEW_DATA_PROVIDER name=""DP_1""><bi:QUERY value=""Q_SALES""/></bi:QUERY_VIEW_DATA_PROVIDER>" & vbLf &
      "<% if (a < b) { %><p>Note</p><% } %>" & vbLf &
      "<bi:ANALYSIS_ITEM name=""TABLE_1""><bi:DATA_PROVIDER_REF value=""DP_1""/></bi:ANALYSIS_ITEM>" & vbLf &
      "</body></html>"

   ''' <summary>The BISP text as a new template (as the wizard's caller makes it), checked for its data provider and item.</summary>
   Private Shared Sub AssertLoadsWithDPAndItem(ByVal iBISP As String)
      Dim lTemplate As WebTemplate = New WebTemplateFactory(Nothing).CreateNewTemplate(False, "T_CONV", "Converted")
      lTemplate.SetXMLFromStringDirect(iBISP)
      Assert.True(lTemplate.TemplateState.XMLValid)
      Assert.Equal("Q_SALES", lTemplate.FindDataProvByName("DP_1").TechnicalName)
      Dim lItem As XmlElement = lTemplate.GetItemTag("TABLE_1")
      Assert.Equal("ANALYSIS_ITEM", WebItemTag.ItemTypeName(lItem))
      Assert.Equal("DP_1", WADsBIXDoc.GetParamValue(lItem, "DATA_PROVIDER_REF", ""))
   End Sub

   <Fact>
   Public Sub DiffOfTwoTextsAsHTMLAllLinesAndOnlyChanges()
      Dim lDiff As New BExDiffCollapsed
      lDiff.MatchLineStrings("a" & vbLf & "same" & vbLf & "old <b>", "a" & vbLf & "same" & vbLf & "new")
      Dim lAll As New StringWriter
      lDiff.Mismatches2HTMLBelow(lAll, False, "Moccasin", "PaleGreen")
      Dim lDelta As New StringWriter
      lDiff.Mismatches2HTMLBelow(lDelta, True, "Moccasin", "PaleGreen")
      Assert.Contains("same", lAll.ToString)
      Assert.DoesNotContain("same", lDelta.ToString)
      Assert.Matches("background-color:Moccasin""><td>3</td><td></td><td[^>]*>old &lt;b&gt;", lDelta.ToString)
      Assert.Matches("background-color:PaleGreen""><td></td><td>3</td><td[^>]*>new<", lDelta.ToString)
      Dim lFile As String = New Uri(New BExTextDoc(lDelta).AsLocalURL).LocalPath
      Assert.Equal(lDelta.ToString, File.ReadAllText(lFile))
   End Sub

   <Fact>
   Public Sub Template3xConvertsToBISPWithDataProviderAndItem()
      Dim lShort As New CtlConversionShort With {.Converter = New T32T.T32TConverterIn10 With {.TextIn = Template3x}}
      CtlConversionShort.mCbPrepareXMLAuto = True
      CtlConversionShort.mCbShowConversionInput = True
      Assert.True(lShort.Execute())
      AssertLoadsWithDPAndItem(lShort.Converter.TextOut)
      Assert.Contains("<object>", File.ReadAllText(CtlConversionShort.mInputXML))
      Assert.True(File.Exists(CtlConversionShort.mInputXSLT))
   End Sub

   <Fact>
   Public Sub JSPConvertsInItsDialogToBISP()
      Dim lDialog As New WADdlgConversionIn With {.ConverterIn10 = New J2T.J2TConverterIn10}
      lDialog.TextIn = TemplateJSP
      Answer("OK")
      Assert.Equal(WADDialogStarter.DialogResultPlusLess.OK, WADDialogStarter.ShowDialog(lDialog))
      AssertLoadsWithDPAndItem(lDialog.TextOut)
      Assert.Contains("<p>Note</p>", lDialog.TextOut)
      Assert.Contains(lDialog.ConverterIn10.Messages, Function(m) m.Contains("JSP code"))
   End Sub

   <Fact>
   Public Sub BrokenInputIsReported()
      Dim lJSP As New J2T.J2TConverterIn10 With {.TextIn = "<html><body><% if (a) {</body></html>"}
      Assert.False(lJSP.Convert(True))
      Assert.Null(lJSP.TextOut)
      Assert.Contains("not closed", lJSP.Messages.Single)

      Dim l3x As New T32T.T32TConverterIn10 With {.TextIn = Template3x.Replace("<param name=""NAME"" value=""TABLE_1"">", "")}
      Assert.True(l3x.Convert(True))
      Assert.Contains("GET_ITEM has no NAME", l3x.Messages.Single)
      Assert.DoesNotContain("bi:item", l3x.TextOut)
      l3x.Silent = True
      Assert.False(l3x.Convert(True))

      Dim lNoXML As New T32T.T32TConverterIn10 With {.TextIn = Template3x}
      Assert.False(lNoXML.Convert(False))
      Assert.Single(lNoXML.Messages)
   End Sub

End Class
