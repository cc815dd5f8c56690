Imports System.Xml
Imports System.Text.RegularExpressions
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>
   ''' Services on the bi: parts of a template document: names of data providers and items,
   ''' parameters, and text fragments of bi: elements.
   ''' </summary>
   Public Class WADsBIXDoc

      ''' <summary>
      ''' Kinds of name. Data providers and items share one set of names (references go by name);
      ''' the older and newer spellings of a kind share its value.
      ''' </summary>
      Public Enum EnumNameType
         Technical = 0
         Tech = 0
         IDMapping = 0
         DataProvider = 1
         DP = 1
         Item = 2
         UID = 3
         BI_WEBITEM = 4
      End Enum

      Private Const cFragmentStart As String = "<fragment xmlns:bi=""" & BINamespaceManager.cBINamespace & """>"

      Public Shared Function isParamNode(ByVal iNode As XmlNode) As Boolean
         Return IsBI(iNode, "param")
      End Function

      ''' <summary>True for an item (with iWithin also for a node inside one).</summary>
      Public Shared Function isItemNode(ByVal iNode As XmlNode, ByVal iWithin As Boolean) As Boolean
         Return IsBI(iNode, "item") OrElse (iWithin AndAlso iNode IsNot Nothing AndAlso isItemNode(iNode.ParentNode, True))
      End Function

      ''' <summary>True for a data provider (with iWithin also for a node inside one).</summary>
      Public Shared Function isDPNode(ByVal iNode As XmlNode, ByVal iWithin As Boolean) As Boolean
         Return IsBI(iNode, "data_provider") OrElse (iWithin AndAlso iNode IsNot Nothing AndAlso isDPNode(iNode.ParentNode, True))
      End Function

      Private Shared Function IsBI(ByVal iNode As XmlNode, ByVal iLocalName As String) As Boolean
         Return iNode IsNot Nothing AndAlso iNode.NodeType = XmlNodeType.Element AndAlso iNode.LocalName = iLocalName AndAlso iNode.NamespaceURI = BINamespaceManager.cBINamespace
      End Function

      Public Shared Function GetNameType(ByVal iNode As XmlElement) As EnumNameType
         If isDPNode(iNode, False) Then Return EnumNameType.DataProvider
         If isItemNode(iNode, False) Then Return EnumNameType.Item
         Return EnumNameType.Technical
      End Function

#Region "Names"

      ''' <summary>A name of letters, digits and underscores that begins with a letter, at most 30 long.</summary>
      Public Shared Function IsLegalName(ByVal iType As EnumNameType, ByVal iName As String) As Boolean
         Return iName IsNot Nothing AndAlso Regex.IsMatch(iName, "^[A-Za-z][A-Za-z0-9_]{0,29}$")
      End Function

      ''' <summary>True when no data provider or item of the document other than iSelf has the name (any case).</summary>
      Public Shared Function IsUniqueName(ByVal iDoc As XmlDocument, ByVal iType As EnumNameType, ByVal iName As String, ByVal iSelf As XmlElement) As Boolean
         If iDoc Is Nothing Then Return True
         For Each lNode As XmlElement In iDoc.SelectNodes("//bi:data_provider|//bi:item", BINamespaceManager.xmlnsmgr)
            If lNode IsNot iSelf AndAlso String.Equals(lNode.GetAttribute("name"), iName, StringComparison.OrdinalIgnoreCase) Then Return False
         Next
         Return True
      End Function

      ''' <summary>A new unique name: DP_n for a data provider, else the type (or ITEM) followed by _n.</summary>
      Public Shared Function GenerateInitialName(ByVal iDoc As XmlDocument, ByVal iType As EnumNameType, ByVal iTypeName As String) As String
         Dim lStem As String
         If iType = EnumNameType.DP Then
            lStem = "DP"
         Else
            lStem = Regex.Replace(If(iTypeName, "").ToUpperInvariant, "[^A-Z0-9_]", "")
            If lStem = "" OrElse Not Char.IsLetter(lStem(0)) Then lStem = "ITEM"
            If lStem.EndsWith("_ITEM") Then lStem = lStem.Substring(0, lStem.Length - 5)
            If lStem.Length > 25 Then lStem = lStem.Substring(0, 25)
         End If
         Dim i As Integer = 1
         While Not IsUniqueName(iDoc, iType, lStem & "_" & i, Nothing)
            i += 1
         End While
         Return lStem & "_" & i
      End Function

      ''' <summary>The data provider the item shows ("%NV%" when it has none).</summary>
      Public Shared Function getPrimaryDPName(ByVal iItem As XmlElement) As String
         Dim lValue As String = GetParamValue(iItem, "DATA_PROVIDER_REF", "")
         Return If(lValue = "", "%NV%", lValue)
      End Function

#End Region

#Region "Parameters"

      Private Shared Function ParamNode(ByVal iElement As XmlElement, ByVal iName As String) As XmlElement
         Return CType(iElement.SelectSingleNode("bi:param[@name=" & pageobjects.WebTemplate.XPathLiteral(iName) & "]", BINamespaceManager.xmlnsmgr), XmlElement)
      End Function

      Public Shared Function GetParamValue(ByVal iElement As XmlElement, ByVal iName As String, Optional ByVal iDefault As String = "") As String
         Dim lParam As XmlElement = If(iElement Is Nothing, Nothing, ParamNode(iElement, iName))
         If lParam Is Nothing Then Return iDefault
         Return lParam.GetAttribute("value")
      End Function

      ''' <summary>Sets the value of the element's parameter, making the parameter when it has none; returns it.</summary>
      Public Shared Function CreateOverwriteParam(ByVal iElement As XmlElement, ByVal iName As String, ByVal iValue As String, ByVal iIndex As Object) As XmlElement
         Dim lParam As XmlElement = ParamNode(iElement, iName)
         If lParam Is Nothing Then
            lParam = iElement.OwnerDocument.CreateElement("bi", "param", BINamespaceManager.cBINamespace)
            lParam.SetAttribute("name", iName)
            lParam.SetAttribute("value", iValue)
            iElement.AppendChild(lParam)
         Else
            lParam.SetAttribute("value", iValue)
         End If
         Return lParam
      End Function

      ''' <summary>Parameters without a name, and the later ones of a name given twice, are dropped.</summary>
      Public Shared Sub RemoveSpuriosBIParamChildNodes(ByVal iElement As XmlElement)
         Dim lSeen As New HashSet(Of String)
         For Each lParam As XmlElement In iElement.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
            If lParam.GetAttribute("name") = "" OrElse Not lSeen.Add(lParam.GetAttribute("name")) Then iElement.RemoveChild(lParam)
         Next
      End Sub

      Public Class Simple

         Public Shared Sub setParameter(ByVal iElement As XmlElement, ByVal iName As String, ByVal iValue As String)
            CreateOverwriteParam(iElement, iName, iValue, Nothing)
         End Sub

         ''' <summary>Sets the parameter only when its value differs; True when it changed.</summary>
         Public Shared Function setParameterIfDistinct(ByVal iElement As XmlElement, ByVal iName As String, ByVal iValue As String) As Boolean
            If ParamNode(iElement, iName) IsNot Nothing AndAlso GetParamValue(iElement, iName) = iValue Then Return False
            setParameter(iElement, iName, iValue)
            Return True
         End Function

      End Class

#End Region

#Region "Text fragments"

      ''' <summary>The text is one or more bi: elements (with the bi prefix undeclared).</summary>
      Public Shared Function isBIXMLSubTree(ByVal iText As String) As Boolean
         Return iText IsNot Nothing AndAlso iText.TrimStart.StartsWith("<bi:") AndAlso MakeBIXMLFragmentRootXMLDocument(iText) IsNot Nothing
      End Function

      ''' <summary>The text inside a root element "fragment" that declares the bi prefix; Nothing when it is no XML.</summary>
      Public Shared Function MakeBIXMLFragmentRootXMLDocument(ByVal iText As String) As XmlDocument
         Dim lDoc As New BExXMLDoc
         Try
            lDoc.LoadXml(cFragmentStart & StripBINSPDeclaration(iText) & "</fragment>")
         Catch ex As XmlException
            Return Nothing
         End Try
         Return lDoc
      End Function

      ''' <summary>The first bi: element of the text; Nothing when it is no XML.</summary>
      Public Shared Function MakeBIXMLSubTreeXMLDocument(ByVal iText As String, ByVal iContext As Object) As XmlNode
         Dim lDoc As XmlDocument = MakeBIXMLFragmentRootXMLDocument(iText)
         If lDoc Is Nothing OrElse lDoc.DocumentElement.FirstChild Is Nothing Then Return Nothing
         Dim lResult As New BExXMLDoc
         lResult.AppendChild(lResult.ImportNode(lDoc.DocumentElement.SelectSingleNode("*"), True))
         Return lResult.DocumentElement
      End Function

      Public Shared Function StripBINSPDeclaration(ByVal iText As String) As String
         Return iText.Replace(" xmlns:bi=""" & BINamespaceManager.cBINamespace & """", "")
      End Function

      ''' <summary>The fragment with its parameters written as bi:param elements.</summary>
      Public Shared Function Canonize(ByVal iDoc As XmlDocument) As XmlDocument
         Return pageobjects.WebTemplate.Compact2GenericRepresentation(New BExXMLDoc(iDoc))
      End Function

      ''' <summary>The node as the XHTML view shows it (parameters written short while that display is on).</summary>
      Public Shared Function DeCanonize(ByVal iNode As XmlNode) As XmlNode
         Dim lDoc As New BExXMLDoc(iNode)
         If PubSettings.AppSettings.CompactDisplay Then lDoc.TransformInplaceByRule(rules.Generic2Compact.Rule, New BExXSLTArgumentList)
         Return lDoc.DocumentElement
      End Function

#End Region

   End Class

End Namespace
