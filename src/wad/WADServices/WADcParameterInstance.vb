Imports System.Xml
Imports com.sap.bi.et.wad.pageobjects

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>One parameter of an item, data provider or parameter: its metadata and its value in the element (the default while the element lacks it).</summary>
   Public Class WADcParameterInstance

      Public ReadOnly MDParam As WADcMDParam
      ''' <summary>The element that holds the bi:param.</summary>
      Public ReadOnly Owner As XmlElement
      ''' <summary>The template whose data providers the parameter may name.</summary>
      Public ReadOnly Template As WebTemplate

      Friend Sub New(ByVal iOwner As XmlElement, ByVal iMDParam As WADcMDParam, ByVal iTemplate As WebTemplate)
         Owner = iOwner
         MDParam = iMDParam
         Template = iTemplate
      End Sub

      Public Shared Function createParameterInstance(ByVal iParam As XmlElement, ByVal iTemplate As WebTemplate) As WADcParameterInstance
         Return New WADcParameterInstance(CType(iParam.ParentNode, XmlElement), WADcMDParam.getMDParam(iParam), iTemplate)
      End Function

      Public ReadOnly Property Name() As String
         Get
            Return MDParam.Name
         End Get
      End Property

      ''' <summary>Setting a new value writes the bi:param, making it when the element lacks it.</summary>
      Public Property Value() As String
         Get
            Return WADsBIXDoc.GetParamValue(Owner, Name, MDParam.DefaultValue)
         End Get
         Set(ByVal iValue As String)
            Dim lOld As String = WADsBIXDoc.GetParamValue(Owner, Name, Nothing)
            If lOld Is Nothing OrElse lOld <> iValue Then WADsBIXDoc.CreateOverwriteParam(Owner, Name, iValue, Nothing)
         End Set
      End Property

      ''' <summary>A value with its description (of a query, query view or InfoProvider), kept in the text attribute.</summary>
      Public Sub SetValueAndText(ByVal iValue As String, ByVal iText As String)
         WADsBIXDoc.CreateOverwriteParam(Owner, Name, iValue, Nothing).SetAttribute("text", iText)
      End Sub

   End Class

End Namespace
