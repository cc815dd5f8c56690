Namespace Global.com.sap.bi.et.wad.bispparse

   ''' <summary>
   ''' The template text parser: turns template text (XHTML or sloppy HTML with custom tags such
   ''' as bi:) into well-formed XHTML and reports what it found and repaired in the config's errxml.
   ''' </summary>
   Public Class BISPParseMain

      ''' <summary>Ok: clean (warnings allowed); noktx: problems repaired, the output is usable; abort: no usable output.</summary>
      Public Enum ParseResults
         csuccess = 0
         Ok = 0
         cparsefail_noktx = 1
         cparsefail_abort = 2
         FailOther = 2
      End Enum

      ''' <summary>
      ''' Parses iInput into iOutput (nothing for result 2) and returns the ParseResults value. The
      ''' config's errxml is replaced by this run's report; iErrors, if given, gets it as lines.
      ''' </summary>
      Public Shared Function Main(ByVal iTemplateName As String, ByVal iInput As IO.TextReader, ByVal iOutput As IO.TextWriter, ByVal iErrors As IO.TextWriter, ByVal iConfig As Config) As Integer
         Dim lParser As New BISPParser(iConfig, iInput.ReadToEnd)
         iOutput.Write(lParser.Parse())
         iConfig.errxml = New Xml.XmlDocument
         Dim lReport As Xml.XmlElement = iConfig.errxml.CreateElement("parseresult")
         iConfig.errxml.AppendChild(lReport)
         lReport.SetAttribute("template", iTemplateName)
         lReport.SetAttribute("result", CStr(lParser.Result))
         For Each lMessage As Tuple(Of String, Integer, Integer, String, String) In lParser.Messages
            Dim lElement As Xml.XmlElement = iConfig.errxml.CreateElement("message")
            lElement.SetAttribute("type", lMessage.Item1)
            lElement.SetAttribute("line", CStr(lMessage.Item2))
            lElement.SetAttribute("column", CStr(lMessage.Item3))
            lElement.SetAttribute("key", lMessage.Item4)
            lElement.InnerText = lMessage.Item5
            lReport.AppendChild(lElement)
            If iErrors IsNot Nothing Then iErrors.WriteLine("line {0} column {1} - {2}: {3}", lMessage.Item2, lMessage.Item3, lMessage.Item1, lMessage.Item5)
         Next
         Return lParser.Result
      End Function

   End Class

End Namespace
