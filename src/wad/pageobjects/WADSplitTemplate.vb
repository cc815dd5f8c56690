Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' The template as the Layout view edits it: an HTML page in which each item of the body is a
   ''' placeholder element with the id "SAPBI:item:NAME" that carries the item's XML in its
   ''' attribute bixml. The other bi: elements of the page (data providers, the items of the head)
   ''' stay in the template; the page marks their places by comments "SAPBI:kind:NAME".
   ''' </summary>
   Public Class WADSplitTemplate
      Implements IWADAlternativeTemplateRepresentation

      Public Const cHTMLItemKeyPrefix As String = "SAPBI:item:"
      ''' <summary>The id of an element pasted or dropped into the page that is to become a new item.</summary>
      Public Const cNewID As String = "SAPBI:NEWID"
      Private Const cMarker As String = "SAPBI:"

      Private mSource As BExXMLDoc
      Private mHTMLText As String
      ''' <summary>Copies of the bi: elements without a name, marked "SAPBI:#index".</summary>
      Private ReadOnly mUnnamed As New List(Of XmlNode)

      ''' <summary>The page as the editor holds it now.</summary>
      Public Property HTMLDocument() As mshtml.IHTMLDocument2

      ''' <summary>The key "item:NAME" of the page element's id, "" for an element that is no item.</summary>
      Public Shared Function MDItemKeyFromHTMLKey(ByVal iHTMLKey As String) As String
         If iHTMLKey Is Nothing OrElse Not iHTMLKey.StartsWith(cHTMLItemKeyPrefix) Then Return ""
         Return iHTMLKey.Substring(cMarker.Length)
      End Function

      Public ReadOnly Property HTMLText() As String
         Get
            Return mHTMLText
         End Get
      End Property

      ''' <summary>The document that holds the bi: parts the page refers to: the template's own, so the data provider list edits its nodes.</summary>
      Public ReadOnly Property Extracts() As BExXMLDoc
         Get
            Return mSource
         End Get
      End Property

      Public Sub XMLToSplitTemplate(ByVal iDoc As BExXMLDoc)
         mSource = iDoc
         mUnnamed.Clear()
         Dim lPage As New XmlDocument
         lPage.AppendChild(lPage.ImportNode(HtmlElement(iDoc), True))
         For Each lNode As XmlElement In lPage.SelectNodes("//bi:*[not(ancestor::bi:*)]", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
            Dim lName As String = lNode.GetAttribute("name")
            Dim lMark As XmlNode
            If lNode.LocalName = "item" AndAlso lNode.SelectSingleNode("ancestor::*[local-name()='body']") IsNot Nothing Then
               lMark = Placeholder(lNode)
            ElseIf lName <> "" Then
               lMark = lPage.CreateComment(cMarker & lNode.LocalName & ":" & lName)
            Else
               mUnnamed.Add(lNode)
               lMark = lPage.CreateComment(cMarker & "#" & (mUnnamed.Count - 1))
            End If
            lNode.ParentNode.ReplaceChild(lMark, lNode)
         Next
         mHTMLText = lPage.DocumentElement.OuterXml
      End Sub

      ''' <summary>
      ''' A box of the item's size (WIDTH, HEIGHT) showing its name, with its XML, its type's image
      ''' source "MDITEM/TYPE" and as background the picture that MakeLayoutImage makes for it.
      ''' </summary>
      Private Shared Function Placeholder(ByVal iItem As XmlElement) As XmlElement
         Dim lDiv As XmlElement = iItem.OwnerDocument.CreateElement("div", iItem.ParentNode.NamespaceURI)
         Dim lWidth As String = WADsBIXDoc.GetParamValue(iItem, "WIDTH")
         Dim lHeight As String = WADsBIXDoc.GetParamValue(iItem, "HEIGHT")
         lDiv.SetAttribute("id", cHTMLItemKeyPrefix & iItem.GetAttribute("name"))
         lDiv.SetAttribute("osrc", "MDITEM/" & iItem.GetAttribute("type"))
         Dim lStyle As String = "background-image:url('file://" & WADPreviewImageGeneration.LayoutImageFile(iItem.GetAttribute("type"), CInt(Val(lWidth)), CInt(Val(lHeight))) & "')"
         If lWidth <> "" AndAlso lHeight <> "" Then
            lDiv.SetAttribute("owidth", lWidth)
            lDiv.SetAttribute("oheight", lHeight)
            lStyle = "width:" & lWidth & "px;height:" & lHeight & "px;" & lStyle
         End If
         lDiv.SetAttribute("style", lStyle)
         lDiv.SetAttribute("bixml", WADsBIXDoc.StripBINSPDeclaration(iItem.OuterXml))
         lDiv.InnerText = iItem.GetAttribute("name")
         Return lDiv
      End Function

      Private Shared Function HtmlElement(ByVal iDoc As XmlDocument) As XmlElement
         Return CType(iDoc.SelectSingleNode("//*[local-name()='html']"), XmlElement)
      End Function

      ''' <summary>
      ''' Puts the edited page (XHTML) in place of the target's html: each placeholder and mark
      ''' becomes the template's node of that name (else the XML the placeholder carries). Data
      ''' providers the page doesn't mark stay, after the last one placed or first in the body.
      ''' </summary>
      Public Sub SplitTemplate2XML(ByVal iXML As String, ByVal iTarget As BExXMLDoc)
         Dim lPage As New XmlDocument
         lPage.LoadXml(iXML)
         Dim lOld As XmlElement = HtmlElement(iTarget)
         Dim lNew As XmlElement = CType(Merge(HtmlElement(lPage), iTarget, lOld.NamespaceURI), XmlElement)
         lOld.ParentNode.ReplaceChild(lNew, lOld)
         For Each lDP As XmlNode In lOld.SelectNodes(".//bi:data_provider", BINamespaceManager.xmlnsmgr).Cast(Of XmlNode).ToList
            Dim lPlaced As XmlNodeList = lNew.SelectNodes(".//bi:data_provider", BINamespaceManager.xmlnsmgr)
            If lPlaced.Count > 0 Then
               lPlaced(lPlaced.Count - 1).ParentNode.InsertAfter(lDP, lPlaced(lPlaced.Count - 1))
            Else
               lNew.SelectSingleNode("*[local-name()='body']").PrependChild(lDP)
            End If
         Next
      End Sub

      Private Function Merge(ByVal iNode As XmlNode, ByVal iTarget As XmlDocument, ByVal iNamespace As String) As XmlNode
         If iNode.NodeType = XmlNodeType.Comment AndAlso iNode.Value.StartsWith(cMarker) Then Return BINode(iNode.Value, "", iTarget)
         If iNode.NodeType <> XmlNodeType.Element Then Return iTarget.ImportNode(iNode, True)
         Dim lElement As XmlElement = CType(iNode, XmlElement)
         If lElement.GetAttribute("id").StartsWith(cMarker) Then Return BINode(lElement.GetAttribute("id"), lElement.GetAttribute("bixml"), iTarget)
         Dim lNew As XmlElement = If(lElement.Prefix = "", iTarget.CreateElement(lElement.LocalName, iNamespace), iTarget.CreateElement(lElement.Prefix, lElement.LocalName, lElement.NamespaceURI))
         For Each lAttr As XmlAttribute In lElement.Attributes
            If lAttr.Name <> "xmlns" AndAlso lAttr.Prefix <> "xmlns" Then lNew.SetAttributeNode(CType(iTarget.ImportNode(lAttr, True), XmlAttribute))
         Next
         For Each lChild As XmlNode In lElement.ChildNodes
            Dim lMerged As XmlNode = Merge(lChild, iTarget, iNamespace)
            If lMerged IsNot Nothing Then lNew.AppendChild(lMerged)
         Next
         Return lNew
      End Function

      ''' <summary>The node a key "SAPBI:kind:NAME" or "SAPBI:#index" stands for; Nothing when there is none.</summary>
      Private Function BINode(ByVal iKey As String, ByVal iXML As String, ByVal iTarget As XmlDocument) As XmlNode
         Dim lParts() As String = iKey.Split(":"c)
         If lParts(1).StartsWith("#") Then
            Dim lIndex As Integer = CInt(lParts(1).Substring(1))
            Return If(lIndex < mUnnamed.Count, iTarget.ImportNode(mUnnamed(lIndex), True), Nothing)
         End If
         If lParts.Length = 3 Then
            Dim lLive As XmlNode = iTarget.SelectSingleNode("//bi:" & lParts(1) & "[@name=" & WebTemplate.XPathLiteral(lParts(2)) & "]", BINamespaceManager.xmlnsmgr)
            If lLive IsNot Nothing Then Return lLive
         End If
         Dim lCarried As XmlNode = If(iXML = "", Nothing, WADsBIXDoc.MakeBIXMLSubTreeXMLDocument(iXML, Nothing))
         Return If(lCarried Is Nothing, Nothing, iTarget.ImportNode(lCarried, True))
      End Function

      ''' <summary>The bi: XML the page element carries (a copy); Nothing for an element that carries none.</summary>
      Public Shared Function RetrieveBiXmlDp(ByVal iElement As mshtml.IHTMLElement) As XmlElement
         Dim lXML As String = HTMLDOMServices.GetAttributeSafeString(iElement, "bixml", "")
         If lXML = "" Then Return Nothing
         Return CType(WADsBIXDoc.MakeBIXMLSubTreeXMLDocument(lXML, Nothing), XmlElement)
      End Function

      Private Function Item(ByVal iElement As mshtml.IHTMLElement) As XmlElement
         Dim lKey As String = MDItemKeyFromHTMLKey(iElement.id)
         If lKey = "" OrElse mSource Is Nothing Then Return Nothing
         Return CType(mSource.SelectSingleNode("//bi:item[@name=" & WebTemplate.XPathLiteral(lKey.Substring(5)) & "]", BINamespaceManager.xmlnsmgr), XmlElement)
      End Function

      Private Function PageElements() As IEnumerable(Of mshtml.IHTMLElement)
         If HTMLDocument Is Nothing Then Return New mshtml.IHTMLElement() {}
         Return CType(HTMLDocument, mshtml.HTMLDocument).all.Cast(Of mshtml.IHTMLElement)()
      End Function

      ''' <summary>
      ''' Brings the page's items in line with the template: each placeholder carries its item's
      ''' current XML, and a second element of the same item (a copy pasted in the page) becomes a
      ''' new item (id SAPBI:NEWID, name "??").
      ''' </summary>
      Public Sub AlignNodes()
         Dim lSeen As New HashSet(Of String)
         For Each lElement As mshtml.IHTMLElement In PageElements().ToList
            Dim lKey As String = MDItemKeyFromHTMLKey(lElement.id)
            If lKey = "" Then Continue For
            If lSeen.Add(lKey) Then
               Dim lItem As XmlElement = Item(lElement)
               If lItem IsNot Nothing Then lElement.setAttribute("bixml", WADsBIXDoc.StripBINSPDeclaration(lItem.OuterXml))
            Else
               Dim lCopy As XmlElement = RetrieveBiXmlDp(lElement)
               lElement.id = cNewID
               If lCopy Is Nothing Then Continue For
               lCopy.SetAttribute("name", "??")
               lElement.setAttribute("bixml", WADsBIXDoc.StripBINSPDeclaration(lCopy.OuterXml))
            End If
         Next
      End Sub

      ''' <summary>Puts the XML the new element carries into the template as an item and makes the element its placeholder.</summary>
      Public Function InjectandAssignItem(ByVal iElement As mshtml.IHTMLElement) As XmlElement
         Dim lNode As XmlElement = WebTemplateFactory.FindTemplateByOwnerDocument(mSource).InjectMDItem(RetrieveBiXmlDp(iElement))
         UpdateItemAfterInjectionReturningKey(lNode, iElement)
         Return lNode
      End Function

      ''' <summary>The element becomes the placeholder of the item as it is now; returns the item's key "item:NAME".</summary>
      Public Function UpdateItemAfterInjectionReturningKey(ByVal iNode As XmlElement, ByVal iElement As mshtml.IHTMLElement) As String
         iElement.id = cHTMLItemKeyPrefix & iNode.GetAttribute("name")
         iElement.setAttribute("bixml", WADsBIXDoc.StripBINSPDeclaration(iNode.OuterXml))
         Return MDItemKeyFromHTMLKey(iElement.id)
      End Function

      ''' <summary>True when the element is the placeholder of an item of the template.</summary>
      Public Function ContainsPointerForObject(ByVal iElement As mshtml.IHTMLElement) As Boolean
         Return Item(iElement) IsNot Nothing
      End Function

      ''' <summary>True when the page holds the element (with iByID: or another element of its id).</summary>
      Public Function ContainsObject(ByVal iElement As mshtml.IHTMLElement, ByVal iByID As Boolean) As Boolean
         Return PageElements().Any(Function(e) e Is iElement OrElse (iByID AndAlso iElement.id <> "" AndAlso e.id = iElement.id))
      End Function

      ''' <summary>Moves the element's item in the template to where the element is in the page: after the item of the nearest placeholder before it.</summary>
      Public Sub RepositionObject(ByVal iElement As mshtml.IHTMLElement)
         Dim lItem As XmlElement = Item(iElement)
         If lItem Is Nothing Then Exit Sub
         Dim lPrevious As XmlElement = Nothing
         For Each lElement As mshtml.IHTMLElement In PageElements()
            If lElement Is iElement Then Exit For
            lPrevious = If(Item(lElement), lPrevious)
         Next
         If lPrevious IsNot Nothing AndAlso lPrevious IsNot lItem Then lPrevious.ParentNode.InsertAfter(lItem, lPrevious)
      End Sub

   End Class

End Namespace
