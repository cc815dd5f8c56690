Imports System.Xml
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>The open reusable Web items, one per technical name.</summary>
   Public Class WebLibItemFactory

      Public Shared Event BeforeLibItemDelete(ByVal iItem As WebLibItem)
      Public Shared Event AfterLibItemDelete(ByVal iKey As String)
      Public Shared Event UpdateLibItem(ByVal iItem As WebLibItem)
      Public Shared Event AfterLibItemOpen(ByVal iItem As WebLibItem)
      ''' <summary>An item's element was replaced while a dialog edits it.</summary>
      Public Shared Event EventItemTagUpdated(ByVal iTag As XmlElement)

      Private Shared ReadOnly mItems As New List(Of WebLibItem)

      Public Shared Function FindWebLibItemByTechName(ByVal iTechName As String) As WebLibItem
         Return mItems.FirstOrDefault(Function(i) String.Equals(i.TechName, iTechName, StringComparison.OrdinalIgnoreCase))
      End Function

      Public Shared ReadOnly Property getAllLibItems() As IList
         Get
            Return mItems.OrderBy(Function(i) i.TechName).ToList
         End Get
      End Property

      ''' <summary>A bi:item of a Web item type can be made into a reusable item.</summary>
      Public Shared Function isValidWebLibItemType(ByVal iNode As XmlElement) As Boolean
         Return iNode IsNot Nothing AndAlso iNode.LocalName = "item" AndAlso iNode.NamespaceURI = BINamespaceManager.cBINamespace AndAlso WADcMetadata.hasAllMItem(iNode.GetAttribute("type"))
      End Function

      ''' <summary>
      ''' The open item of that technical name, now holding the data of iItem (which becomes the open
      ''' one when none is open yet).
      ''' </summary>
      Public Shared Function AssureRegisteredAndAligned(ByVal iItem As WebLibItem) As WebLibItem
         Dim lOpen As WebLibItem = FindWebLibItemByTechName(iItem.TechName)
         If lOpen Is Nothing Then
            mItems.Add(iItem)
            RaiseEvent AfterLibItemOpen(iItem)
            Return iItem
         End If
         If lOpen IsNot iItem Then
            WebLibItem.copyData(lOpen.pNode, iItem.pNode)
            lOpen.RendDescr = iItem.RendDescr
            lOpen.Renderer = iItem.Renderer
            lOpen.RendType = iItem.RendType
         End If
         RaiseEvent UpdateLibItem(lOpen)
         Return lOpen
      End Function

      Public Shared Sub RemoveWebLibItem(ByVal iItem As WebLibItem)
         RaiseEvent BeforeLibItemDelete(iItem)
         mItems.Remove(iItem)
         RaiseEvent AfterLibItemDelete(iItem.TechName)
      End Sub

   End Class

End Namespace
