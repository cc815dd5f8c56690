Imports System.Xml
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>What a bi:item element of a template says of itself.</summary>
   Public Class WebItemTag

      Public Shared Function Name(ByVal iTag As XmlElement) As String
         Return iTag.GetAttribute("name")
      End Function

      Public Shared Function ItemTypeName(ByVal iTag As XmlElement) As String
         Return iTag.GetAttribute("type")
      End Function

      ''' <summary>The template that holds the item.</summary>
      Public Shared Function Template(ByVal iTag As XmlElement) As WebTemplate
         Return WebTemplateFactory.FindTemplateByOwnerDocument(iTag)
      End Function

      ''' <summary>The item's data provider (DATA_PROVIDER_REF); Nothing when it has none.</summary>
      Public Shared Function DataProv(ByVal iTag As XmlElement) As IWebDataProvider
         Dim lTemplate As WebTemplate = Template(iTag)
         Dim lName As String = WADsBIXDoc.GetParamValue(iTag, "DATA_PROVIDER_REF", "")
         If lTemplate Is Nothing OrElse lName = "" Then Return Nothing
         Return lTemplate.FindDataProvByName(lName)
      End Function

      ''' <summary>The reusable Web item the item is based on (its webitem attribute); Nothing when none is open.</summary>
      Public Shared Function LibItem(ByVal iTag As XmlElement) As XmlElement
         If Not iTag.HasAttribute("webitem") Then Return Nothing
         Dim lLibItem As WebLibItem = WebLibItemFactory.FindWebLibItemByTechName(iTag.GetAttribute("webitem"))
         Return If(lLibItem Is Nothing, Nothing, lLibItem.pNode)
      End Function

      ''' <summary>Both are the same item of the same template (the same node, or a copy of it by type and name).</summary>
      Public Shared Function ItemTagEquals(ByVal iTag1 As XmlElement, ByVal iTag2 As XmlElement) As Boolean
         If iTag1 Is iTag2 Then Return True
         If iTag1 Is Nothing OrElse iTag2 Is Nothing Then Return False
         Return iTag1.LocalName = iTag2.LocalName AndAlso Name(iTag1) = Name(iTag2) AndAlso ItemTypeName(iTag1) = ItemTypeName(iTag2)
      End Function

   End Class

End Namespace
