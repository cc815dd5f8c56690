Imports System.Xml
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' A bi:data_provider element: its name, type, and the query, query view or InfoProvider it
   ''' starts from (the parameter QUERY, QUERY_VIEW or INFOPROVIDER, with its description in the
   ''' parameter's text attribute).
   ''' </summary>
   Public Class WebDataProvider
      Inherits IWebDataProvider

      ''' <summary>
      ''' The order is also the order of precedence: SourceParam returns the first of these with a
      ''' value. A name's position is the EnumDataDPInitialStateType value, both when
      ''' InitialStateType reads a kind and when it writes one.
      ''' </summary>
      Private Shared ReadOnly cSourceParams() As String = {"QUERY_VIEW", "QUERY", "INFOPROVIDER"}

      ''' <summary>
      ''' The live element of the template, not a copy; every property reads and writes it directly,
      ''' so changes show in the document at once.
      ''' </summary>
      Public ReadOnly pNode As XmlElement

      Public Sub New(ByVal iNode As XmlElement)
         pNode = iNode
      End Sub

      Public Overrides Property ID() As String
         Get
            Return pNode.GetAttribute("name")
         End Get
         Set(ByVal Value As String)
            ' Only the attribute changes; references to the old name are updated by
            ' WebTemplate.RenameDataprovider when iAlignReferences is set.
            pNode.SetAttribute("name", Value)
         End Set
      End Property

      Public Property DataProviderType() As String
         Get
            Return pNode.GetAttribute("type")
         End Get
         Set(ByVal Value As String)
            pNode.SetAttribute("type", Value)
         End Set
      End Property

      Public Overrides ReadOnly Property TypeDescription() As String
         Get
            ' Uses the caption of the metadata entry whose name equals the type; an unknown type
            ' is shown as the raw type string.
            Dim lEntry As WADcMetadata.MItemEntry = WADcMetadata.getAllDPs().Cast(Of WADcMetadata.MItemEntry).FirstOrDefault(Function(e) e.MItemName = DataProviderType)
            Return If(lEntry Is Nothing, DataProviderType, lEntry.Caption)
         End Get
      End Property

      Private Function SourceParam() As XmlElement
         For Each lName As String In cSourceParams
            Dim lParam As XmlElement = CType(pNode.SelectSingleNode("bi:param[@name='" & lName & "']", BINamespaceManager.xmlnsmgr), XmlElement)
            ' A parameter that exists but has an empty value is skipped, so QUERY value="" with
            ' INFOPROVIDER value="X" yields the INFOPROVIDER parameter.
            If lParam IsNot Nothing AndAlso lParam.GetAttribute("value") <> "" Then Return lParam
         Next
         Return Nothing
      End Function

      ''' <summary>A query, query view or InfoProvider has been chosen.</summary>
      Public Function ViewIsInitialized() As Boolean
         Return SourceParam() IsNot Nothing
      End Function

      Public Property InitialStateType() As IWebDataProvider.EnumDataDPInitialStateType
         Get
            Dim lParam As XmlElement = SourceParam()
            ' With no source chosen yet, the kind reads as Query.
            If lParam Is Nothing Then Return IWebDataProvider.EnumDataDPInitialStateType.Query
            Return CType(Array.IndexOf(cSourceParams, lParam.GetAttribute("name")), IWebDataProvider.EnumDataDPInitialStateType)
         End Get
         Set(ByVal Value As IWebDataProvider.EnumDataDPInitialStateType)
            Dim lOld As XmlElement = SourceParam()
            Dim lName As String = If(lOld Is Nothing, "", lOld.GetAttribute("value"))
            Dim lText As String = If(lOld Is Nothing, "", lOld.GetAttribute("text"))
            If lOld IsNot Nothing Then pNode.RemoveChild(lOld)
            ' Moves the value and description to the parameter of the new kind; with no source
            ' chosen, an empty parameter is made, which SourceParam still ignores.
            Dim lNew As XmlElement = WADsBIXDoc.CreateOverwriteParam(pNode, cSourceParams(Value), lName, Nothing)
            lNew.SetAttribute("text", lText)
         End Set
      End Property

      ''' <summary>The technical name of the query, query view or InfoProvider.</summary>
      Public Overrides Property TechnicalName() As String
         Get
            Dim lParam As XmlElement = SourceParam()
            Return If(lParam Is Nothing, "", lParam.GetAttribute("value"))
         End Get
         Set(ByVal Value As String)
            ' With no source chosen, creates the parameter of the kind InitialStateType reports,
            ' which is Query.
            Dim lParam As XmlElement = If(SourceParam(), WADsBIXDoc.CreateOverwriteParam(pNode, cSourceParams(InitialStateType), "", Nothing))
            lParam.SetAttribute("value", Value)
         End Set
      End Property

      ''' <summary>The description of the query, query view or InfoProvider.</summary>
      Public Property Text() As String
         Get
            Dim lParam As XmlElement = SourceParam()
            Return If(lParam Is Nothing, "", lParam.GetAttribute("text"))
         End Get
         Set(ByVal Value As String)
            Dim lParam As XmlElement = SourceParam()
            ' Does nothing while no source is chosen, because the description lives on the source
            ' parameter.
            If lParam IsNot Nothing Then lParam.SetAttribute("text", Value)
         End Set
      End Property

      Public ReadOnly Property ToolTipLongText() As String
         Get
            ' Lines: name, type caption, then the kind's enum member name with technical name and
            ' description; the third line is left out while no source has a value.
            Return ID & vbCrLf & TypeDescription & If(TechnicalName = "", "", vbCrLf & InitialStateType.ToString & ": " & TechnicalName & " " & Text)
         End Get
      End Property

   End Class

End Namespace
