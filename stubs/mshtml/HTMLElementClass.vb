' Stand-in for the mshtml node and element objects of the HTML renderer (no renderer can be had
' here): each wraps a node of the page's DOM (HtmlAgilityPack). Sizes come from the width and
' height given in the element's style or attributes, as nothing is laid out.
Imports HtmlAgilityPack
Imports System.Text.RegularExpressions

Namespace mshtml

   ''' <summary>A node of the page (a text or comment node as it is; elements derive from it).</summary>
   Public Class HTMLDOMNodeClass
      Implements IHTMLDOMNode

      Protected ReadOnly mDocument As HTMLDocumentClass
      Friend ReadOnly Node As HtmlNode

      Friend Sub New(ByVal iDocument As HTMLDocumentClass, ByVal iNode As HtmlNode)
         mDocument = iDocument
         Node = iNode
      End Sub

      Public ReadOnly Property document() As Object
         Get
            Return mDocument
         End Get
      End Property

      Public ReadOnly Property parentNode() As IHTMLDOMNode Implements IHTMLDOMNode.parentNode
         Get
            ' A node whose parent is the document node gets Nothing here; in the real mshtml DOM
            ' the html element's parentNode is the document.
            Return If(Node.ParentNode Is Nothing OrElse Node.ParentNode.NodeType = HtmlNodeType.Document, Nothing, mDocument.Wrap(Node.ParentNode))
         End Get
      End Property

      Public ReadOnly Property childNodes() As Object Implements IHTMLDOMNode.childNodes
         Get
            Return New HTMLElementCollectionClass(Node.ChildNodes.Select(AddressOf mDocument.Wrap))
         End Get
      End Property

      Public Function hasChildNodes() As Boolean Implements IHTMLDOMNode.hasChildNodes
         Return Node.HasChildNodes
      End Function

      Public Function removeChild(ByVal oldChild As IHTMLDOMNode) As IHTMLDOMNode Implements IHTMLDOMNode.removeChild
         Dim lChild As HTMLDOMNodeClass = CType(oldChild, HTMLDOMNodeClass)
         mDocument.Selected.Remove(TryCast(lChild, HTMLGenericElementClass))
         Node.RemoveChild(lChild.Node)
         Return oldChild
      End Function

   End Class

   Public Class HTMLGenericElementClass
      Inherits HTMLDOMNodeClass
      Implements IHTMLElement, IHTMLElement2

      Friend Sub New(ByVal iDocument As HTMLDocumentClass, ByVal iNode As HtmlNode)
         MyBase.New(iDocument, iNode)
      End Sub

      Public Property id() As String Implements IHTMLElement.id
         Get
            Return CStr(If(getAttribute("id"), ""))
         End Get
         Set(ByVal Value As String)
            setAttribute("id", Value)
         End Set
      End Property

      Public ReadOnly Property tagName() As String
         Get
            Return Node.Name.ToUpperInvariant
         End Get
      End Property

      ''' <summary>The value as the page means it (entities resolved); Nothing when the attribute is missing.</summary>
      Public Function getAttribute(ByVal strAttributeName As String, Optional ByVal lFlags As Integer = 0) As Object Implements IHTMLElement.getAttribute
         Dim lAttr As HtmlAttribute = Node.Attributes(strAttributeName)
         Return If(lAttr Is Nothing, Nothing, HtmlEntity.DeEntitize(lAttr.Value))
      End Function

      Public Sub setAttribute(ByVal strAttributeName As String, ByVal AttributeValue As Object, Optional ByVal lFlags As Integer = 1) Implements IHTMLElement.setAttribute
         Node.SetAttributeValue(strAttributeName, Net.WebUtility.HtmlEncode(CStr(AttributeValue)))
      End Sub

      Public ReadOnly Property parentElement() As IHTMLElement Implements IHTMLElement.parentElement
         Get
            Return TryCast(parentNode, IHTMLElement)
         End Get
      End Property

      Public ReadOnly Property all() As Object Implements IHTMLElement.all
         Get
            Return mDocument.Elements(Node)
         End Get
      End Property

      Public ReadOnly Property outerHTML() As String Implements IHTMLElement.outerHTML
         Get
            Return Node.OuterHtml
         End Get
      End Property

      Public Function getElementsByTagName(ByVal v As String) As IHTMLElementCollection
         ' Names are compared exactly, so "*" finds nothing here, while the real
         ' getElementsByTagName("*") returns every descendant element.
         Return New HTMLElementCollectionClass(mDocument.Elements(Node).Cast(Of HTMLGenericElementClass).Where(Function(e) e.Node.Name = v.ToLowerInvariant))
      End Function

      Public ReadOnly Property offsetWidth() As Integer Implements IHTMLElement.offsetWidth
         Get
            Return Dimension("width")
         End Get
      End Property

      Public ReadOnly Property offsetHeight() As Integer Implements IHTMLElement.offsetHeight
         Get
            Return Dimension("height")
         End Get
      End Property

      Public ReadOnly Property clientWidth() As Integer Implements IHTMLElement2.clientWidth
         Get
            ' This is the same number as offsetWidth; the real clientWidth leaves out borders and
            ' scrollbar, so on a bordered element it is smaller.
            Return Dimension("width")
         End Get
      End Property

      ''' <summary>The size in pixels given in the style (e.g. "width:300px"), else in the attribute of that name, else 0.</summary>
      Private Function Dimension(ByVal iName As String) As Integer
         Dim lMatch As Match = Regex.Match(Node.GetAttributeValue("style", ""), "(^|;)\s*" & iName & "\s*:\s*(\d+)", RegexOptions.IgnoreCase)
         If lMatch.Success Then Return CInt(lMatch.Groups(2).Value)
         Return CInt(Val(Node.GetAttributeValue(iName, "0")))
      End Function

   End Class

   Public Class HTMLBodyClass
      Inherits HTMLGenericElementClass

      Friend Sub New(ByVal iDocument As HTMLDocumentClass, ByVal iNode As HtmlNode)
         MyBase.New(iDocument, iNode)
      End Sub

   End Class

   Public Class HTMLDivElementClass
      Inherits HTMLGenericElementClass
      Implements IHTMLDivElement

      Friend Sub New(ByVal iDocument As HTMLDocumentClass, ByVal iNode As HtmlNode)
         MyBase.New(iDocument, iNode)
      End Sub

   End Class

   Public Class HTMLImgClass
      Inherits HTMLGenericElementClass
      Implements IHTMLImgElement

      Friend Sub New(ByVal iDocument As HTMLDocumentClass, ByVal iNode As HtmlNode)
         MyBase.New(iDocument, iNode)
      End Sub

   End Class

   Public Class HTMLInputElementClass
      Inherits HTMLGenericElementClass
      Implements HTMLInputElement, HTMLInputTextElementEvents2_Event

      Public Event onchange(ByVal pEvtObj As IHTMLEventObj) Implements HTMLInputTextElementEvents2_Event.onchange

      Friend Sub New(ByVal iDocument As HTMLDocumentClass, ByVal iNode As HtmlNode)
         MyBase.New(iDocument, iNode)
      End Sub

      ''' <summary>What the page's script does to signal a change: the element's onchange handlers run.</summary>
      Public Function fireEvent(ByVal bstrEventName As String) As Boolean
         ' Only "onchange" raises anything here, and every name returns True; the real fireEvent
         ' fires whichever event is named and returns False when a handler cancels it.
         If bstrEventName = "onchange" Then RaiseEvent onchange(New HTMLEventObjClass(Me, 0, 0))
         Return True
      End Function

      Public Property value() As String
         Get
            Return CStr(If(getAttribute("value"), ""))
         End Get
         Set(ByVal Value As String)
            setAttribute("value", Value)
         End Set
      End Property

   End Class

End Namespace
