Imports System.Xml
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.common.BExXMLServices.WADRTFIntellisense

   Public Class WADRTFIntellisenseServices

      ''' <summary>
      ''' The node to insert for a pasted or dropped text: its first bi: element, given the default
      ''' parameters of its type that it lacks; or, for the name of an item or data provider type,
      ''' a new element of the type with its defaults. Nothing for other text.
      ''' </summary>
      Public Shared Function resolveToMIMENode(ByVal iText As String) As XmlNode
         If WADsBIXDoc.isBIXMLSubTree(iText) Then
            Dim lNode As XmlElement = CType(WADsBIXDoc.MakeBIXMLSubTreeXMLDocument(iText, Nothing), XmlElement)
            Dim lType As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(lNode.GetAttribute("type"))
            If lType Is Nothing Then Return lNode
            For Each lDefault As XmlElement In lType.getDefaultTree.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr)
               Dim lName As String = lDefault.GetAttribute("name")
               ' The text may write its parameters short (bi:NAME).
               If WADsBIXDoc.GetParamValue(lNode, lName, Nothing) Is Nothing AndAlso lNode.SelectSingleNode("bi:" & lName, BINamespaceManager.xmlnsmgr) Is Nothing Then
                  lNode.AppendChild(lNode.OwnerDocument.ImportNode(lDefault, True))
               End If
            Next
            Return lNode
         End If
         Dim lNamed As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(If(iText, "").Trim)
         Return If(lNamed Is Nothing, Nothing, lNamed.getDefaultTree)
      End Function

   End Class

End Namespace
