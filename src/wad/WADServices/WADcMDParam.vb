Imports System.Xml
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>
   ''' The metadata of one parameter: what the type (or the choice entry above it) says of it, over
   ''' the shared definition of its name. A parameter the metadata doesn't know is a plain string.
   ''' </summary>
   Public Class WADcMDParam

      Public ReadOnly Name As String
      ''' <summary>The parameter (or choice entry) as its type lists it; Nothing when unknown there.</summary>
      Private ReadOnly mUse As XmlElement
      Private ReadOnly mDefinition As XmlElement

      Friend Sub New(ByVal iName As String, ByVal iUse As XmlElement)
         Name = iName
         mUse = iUse
         If iUse Is Nothing OrElse iUse.LocalName = "param" Then mDefinition = WADcMetadata.getParamDefinition(iName)
      End Sub

      ''' <summary>The metadata of a bi:param element, found through the type of the element (or choice) that holds it.</summary>
      Public Shared Function getMDParam(ByVal iParam As XmlElement) As WADcMDParam
         Dim lOwner As XmlElement = TryCast(iParam.ParentNode, XmlElement)
         If WADsBIXDoc.isParamNode(lOwner) Then Return getMDParam(lOwner).SubParam(iParam.GetAttribute("name"))
         Return ForType(If(lOwner Is Nothing, "", lOwner.GetAttribute("type")), iParam.GetAttribute("name"))
      End Function

      Friend Shared Function ForType(ByVal iType As String, ByVal iName As String) As WADcMDParam
         Dim lType As XmlElement = WADcMetadata.getMItemNode(iType)
         Return New WADcMDParam(iName, If(lType Is Nothing, Nothing, CType(lType.SelectSingleNode("param[@name=" & pageobjects.WebTemplate.XPathLiteral(iName) & "]"), XmlElement)))
      End Function

      ''' <summary>A parameter nested in this one: the entry of a choice, or a parameter of an entry.</summary>
      Friend Function SubParam(ByVal iName As String) As WADcMDParam
         Dim lLiteral As String = pageobjects.WebTemplate.XPathLiteral(iName)
         Return New WADcMDParam(iName, Children("entry[@value=" & lLiteral & "]|param[@name=" & lLiteral & "]").FirstOrDefault)
      End Function

      ''' <summary>The nodes below the type's listing of the parameter, else below its shared definition.</summary>
      Private Function Children(ByVal iXPath As String) As List(Of XmlElement)
         For Each lContext As XmlElement In {mUse, mDefinition}
            If lContext IsNot Nothing AndAlso lContext.SelectSingleNode(iXPath) IsNot Nothing Then Return lContext.SelectNodes(iXPath).Cast(Of XmlElement).ToList
         Next
         Return New List(Of XmlElement)
      End Function

      Private Function Attribute(ByVal iName As String) As String
         If mUse IsNot Nothing AndAlso mUse.HasAttribute(iName) Then Return mUse.GetAttribute(iName)
         If mDefinition IsNot Nothing Then Return mDefinition.GetAttribute(iName)
         Return ""
      End Function

      Public ReadOnly Property IsKnown() As Boolean
         Get
            Return mUse IsNot Nothing OrElse mDefinition IsNot Nothing
         End Get
      End Property

      Public ReadOnly Property Caption() As String
         Get
            Return If(Attribute("caption") = "", Name, Attribute("caption"))
         End Get
      End Property

      Public ReadOnly Property Description() As String
         Get
            Return Attribute("description")
         End Get
      End Property

      ''' <summary>string, int, bool, choice or dataprovider.</summary>
      Public ReadOnly Property ParamType() As String
         Get
            Return If(Attribute("type") = "", "string", Attribute("type"))
         End Get
      End Property

      Public ReadOnly Property DefaultValue() As String
         Get
            Return Attribute("default")
         End Get
      End Property

      Public ReadOnly Property isChoice() As Boolean
         Get
            Return ParamType = "choice"
         End Get
      End Property

      ''' <summary>The value help: DP, DS, DQ for data providers, QUERY, VIEW, INFOPROVIDER for server objects ("" for none).</summary>
      Public ReadOnly Property F4TYPE() As String
         Get
            Dim lSource As XmlElement = If(mDefinition, mUse)
            Return If(lSource Is Nothing, "", lSource.GetAttribute("f4type"))
         End Get
      End Property

      ''' <summary>The value help the type gives instead of the shared one; Nothing when it gives none.</summary>
      Friend ReadOnly Property F4TypeOverride() As String
         Get
            If mDefinition Is Nothing OrElse mUse Is Nothing OrElse Not mUse.HasAttribute("f4type") Then Return Nothing
            Return mUse.GetAttribute("f4type")
         End Get
      End Property

      ''' <summary>The entries of a choice (value and caption attributes).</summary>
      Public Function Entries() As List(Of XmlElement)
         Return Children("entry")
      End Function

      ''' <summary>The entry of the choice with this value; Nothing when the value is none of them.</summary>
      Public Function GetParamValueEntry(ByVal iValue As String) As Object
         Return Entries.FirstOrDefault(Function(e) e.GetAttribute("value") = iValue)
      End Function

   End Class

End Namespace
