Imports System.Xml
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.wiz

   Public Class WADPreviousNodeServices

      ''' <summary>The bi: element that encloses the element (the item, data provider or parameter above it); Nothing at the top.</summary>
      Public Shared Function getBIPreviousElement(ByVal iElement As XmlElement) As XmlElement
         Return CType(iElement.SelectSingleNode("ancestor::bi:*[1]", BINamespaceManager.xmlnsmgr), XmlElement)
      End Function

   End Class

End Namespace
