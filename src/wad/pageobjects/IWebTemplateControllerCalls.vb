Imports System.Xml

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>The changes of data providers and items that a template announces to its views.</summary>
   Public Interface IWebTemplateControllerCalls
      Sub RenameDataprovider(ByVal iDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean)
      Sub AnnounceNewDataprovider(ByVal iDPNode As XmlElement)
      Sub RenameItem(ByVal iNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean)
      Sub AnnounceNewItem(ByVal iNode As XmlElement)
   End Interface

End Namespace
