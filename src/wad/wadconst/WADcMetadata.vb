Imports System.Xml

Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>
   ''' The Web item metadata (mime/wadmd/metadata.xml): the data provider types, the item types with
   ''' their parameters, and the captions of other entries such as the item groups.
   ''' </summary>
   Public Class WADcMetadata

      ''' <summary>A type of the metadata: its technical name and caption.</summary>
      Public Class MItemEntry
         Public ReadOnly MItemName As String
         Public ReadOnly Caption As String
         Public Sub New(ByVal iName As String, ByVal iCaption As String)
            MItemName = iName
            Caption = iCaption
         End Sub
      End Class

      Private Shared mDocument As XmlDocument

      ''' <summary>The metadata document, read at first use.</summary>
      Public Shared ReadOnly Property Document() As XmlDocument
         Get
            If mDocument Is Nothing Then
               Dim lDoc As New XmlDocument
               lDoc.Load(common.BExFileServices.ResolveFilename(WADDirectories.WADMDLANGToURN("metadata.xml")))
               mDocument = lDoc
            End If
            Return mDocument
         End Get
      End Property

      ''' <summary>The data provider types, the query view data provider first.</summary>
      Public Shared Function getAllDPs() As IList
         Return (From lNode As XmlElement In Document.SelectNodes("/metadata/dataprovider")
                 Select New MItemEntry(lNode.GetAttribute("name"), lNode.GetAttribute("caption"))).ToList
      End Function

      Public Shared Function hasAllMItem(ByVal iType As String) As Boolean
         Return Document.SelectSingleNode("/metadata/item[@name=" & pageobjects.WebTemplate.XPathLiteral(iType) & "]") IsNot Nothing
      End Function

      ''' <summary>The metadata of an item or data provider type; Nothing when it has none.</summary>
      Public Shared Function getMItemNode(ByVal iType As String) As XmlElement
         Return CType(Document.SelectSingleNode("/metadata/*[(self::item or self::dataprovider) and @name=" & pageobjects.WebTemplate.XPathLiteral(iType) & "]"), XmlElement)
      End Function

      ''' <summary>The definition of a parameter that several types share; Nothing when there is none.</summary>
      Public Shared Function getParamDefinition(ByVal iName As String) As XmlElement
         Return CType(Document.SelectSingleNode("/metadata/param[@name=" & pageobjects.WebTemplate.XPathLiteral(iName) & "]"), XmlElement)
      End Function

      ''' <summary>Every name the metadata knows: types, groups, parameters, their entries and the bi: elements.</summary>
      Public Shared Function getAllNames() As List(Of String)
         Return (From lNode As XmlNode In Document.SelectNodes("//@name|//entry/@value") Select lNode.Value).Distinct.ToList
      End Function

      ''' <summary>An entry other than an item type (e.g. an item group); its caption is "" when the metadata has none.</summary>
      Public Shared Function getNonMItem(ByVal iName As String) As MItemEntry
         Dim lNode As XmlElement = CType(Document.SelectSingleNode("/metadata/group[@name=" & pageobjects.WebTemplate.XPathLiteral(iName) & "]"), XmlElement)
         Return New MItemEntry(iName, If(lNode Is Nothing, "", lNode.GetAttribute("caption")))
      End Function

   End Class

End Namespace
