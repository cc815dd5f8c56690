Imports System.Xml
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADServices

   Public Class WADcBIxDocMetadataAwareServices

      ''' <summary>
      ''' Puts the parameters of each item and data provider in the order in which the metadata of
      ''' its type lists them; parameters the metadata doesn't know follow in their own order.
      ''' </summary>
      Public Shared Sub StandardAlignments(ByVal iDoc As XmlDocument)
         For Each lElement As XmlElement In iDoc.SelectNodes("//bi:item|//bi:data_provider", BINamespaceManager.xmlnsmgr)
            Dim lType As XmlNode = WADcMetadata.Document.SelectSingleNode("/metadata/*[@name=" & pageobjects.WebTemplate.XPathLiteral(lElement.GetAttribute("type")) & "]")
            If lType Is Nothing Then Continue For
            Dim lOrder As List(Of String) = (From lParam As XmlElement In lType.SelectNodes("param") Select lParam.GetAttribute("name")).ToList
            Dim lParams As List(Of XmlElement) = lElement.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
            Dim lSorted As List(Of XmlElement) = lParams.OrderBy(Function(p) If(lOrder.IndexOf(p.GetAttribute("name")) < 0, Integer.MaxValue, lOrder.IndexOf(p.GetAttribute("name")))).ToList
            If lSorted.SequenceEqual(lParams) Then Continue For
            For Each lParam As XmlElement In lSorted
               lElement.AppendChild(lParam)
            Next
         Next
      End Sub

   End Class

End Namespace
