Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>What the metadata says of the item and data provider types: texts, parameters, icons.</summary>
   Public Class WADsMDItemMetaDataParameter

      Public Class MDItem

         Public ReadOnly Typename As String
         Public ReadOnly Caption As String
         Public ReadOnly Description As String
         ''' <summary>The parameters in the order the metadata lists them.</summary>
         Public ReadOnly Params As List(Of WADcMDParam)
         Private ReadOnly mIsDataProvider As Boolean

         Friend Sub New(ByVal iNode As XmlElement)
            Typename = iNode.GetAttribute("name")
            Caption = iNode.GetAttribute("caption")
            Description = iNode.GetAttribute("description")
            mIsDataProvider = iNode.LocalName = "dataprovider"
            Params = (From lParam As XmlElement In iNode.SelectNodes("param") Select New WADcMDParam(lParam.GetAttribute("name"), lParam)).ToList
         End Sub

         Public ReadOnly Property hasWidth() As Boolean
            Get
               Return HasParam("WIDTH")
            End Get
         End Property

         Public ReadOnly Property hasHeight() As Boolean
            Get
               Return HasParam("HEIGHT")
            End Get
         End Property

         Friend Function HasParam(ByVal iName As String) As Boolean
            Return Params.Exists(Function(p) p.Name = iName)
         End Function

         ''' <summary>A new element of the type (named "??") holding the parameters that have a default, each in a document of its own.</summary>
         Public Function getDefaultTree() As XmlElement
            Dim lDoc As New BExXMLDoc
            Dim lElement As XmlElement = lDoc.CreateElement("bi", If(mIsDataProvider, "data_provider", "item"), BINamespaceManager.cBINamespace)
            lDoc.AppendChild(lElement)
            lElement.SetAttribute("type", Typename)
            lElement.SetAttribute("name", "??")
            For Each lParam As WADcMDParam In Params.Where(Function(p) p.DefaultValue <> "")
               WADsBIXDoc.CreateOverwriteParam(lElement, lParam.Name, lParam.DefaultValue, Nothing)
            Next
            Return lElement
         End Function

      End Class

      Private Shared ReadOnly mItems As New Dictionary(Of String, MDItem)

      ''' <summary>The metadata of an item or data provider type; Nothing for a type it doesn't know.</summary>
      Public Shared Function GetMDItem(ByVal iType As String) As MDItem
         Dim lItem As MDItem = Nothing
         If Not mItems.TryGetValue(iType, lItem) Then
            Dim lNode As XmlElement = WADcMetadata.getMItemNode(iType)
            If lNode IsNot Nothing Then lItem = New MDItem(lNode)
            mItems(iType) = lItem
         End If
         Return lItem
      End Function

      ''' <summary>The type's index in the shared image list (the generic item icon for a type the metadata doesn't know).</summary>
      Public Shared Function MDITEMIconIndex(ByVal iType As String) As Integer
         If GetMDItem(iType) Is Nothing Then Return Resources.WADImages.IconIndex_biitem
         Return BExSharedImageList.ImageListIndexOrLoadFromFile(IconPath(iType))
      End Function

      Friend Shared Function IconPath(ByVal iType As String) As String
         Return WADDirectories.WADMDLANGToURN("MDITEM\" & iType & "\" & iType & "_ICON.gif")
      End Function

      Public Shared Function MDITEMIcon(ByVal iType As String) As Image
         Return BExSharedImageList.SmallImageList.Images(MDITEMIconIndex(iType))
      End Function

      ''' <summary>The type's description, for tooltips.</summary>
      Public Shared Function MDItemText(ByVal iType As String) As String
         Dim lItem As MDItem = GetMDItem(iType)
         Return If(lItem Is Nothing, iType, lItem.Description)
      End Function

      ''' <summary>Items of the type show the data of a data provider (they have the parameter DATA_PROVIDER_REF).</summary>
      Public Shared Function IsDataproviderBoundItem(ByVal iType As String) As Boolean
         Dim lItem As MDItem = GetMDItem(iType)
         Return lItem IsNot Nothing AndAlso lItem.HasParam("DATA_PROVIDER_REF")
      End Function

   End Class

End Namespace
