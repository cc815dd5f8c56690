' Stand-in for the mshtml document of the HTML renderer (no renderer can be had here): the page
' is kept as a DOM built from its HTML (HtmlAgilityPack), which answers the DOM calls and holds
' the editor's selection. Nothing is drawn.
Imports HtmlAgilityPack

Namespace mshtml

   Public Class HTMLDocumentClass
      Implements IHTMLDocument2, IHTMLDocument3, HTMLDocument, HTMLDocumentEvents2_Event

      Private ReadOnly mDoc As New HtmlAgilityPack.HtmlDocument
      Private ReadOnly mUrl As String
      Private ReadOnly mNodes As New Dictionary(Of HtmlNode, HTMLDOMNodeClass)
      ''' <summary>The elements of the control selection (none: no selection).</summary>
      Friend ReadOnly Selected As New List(Of HTMLGenericElementClass)

      Public Sub New(ByVal iHTML As String, ByVal iURL As String)
         mDoc.LoadHtml(iHTML)
         mUrl = iURL
      End Sub

      ''' <summary>The page at "about:blank", a file URL or a file path.</summary>
      Public Shared Function Load(ByVal iURL As String) As HTMLDocumentClass
         If iURL = "about:blank" Then Return New HTMLDocumentClass("<html><head></head><body></body></html>", iURL)
         Dim lPath As String = If(iURL.StartsWith("file:"), New Uri(iURL).LocalPath, iURL)
         Return New HTMLDocumentClass(IO.File.ReadAllText(lPath), "file://" & lPath)
      End Function

      Public ReadOnly Property url() As String Implements IHTMLDocument2.url
         Get
            Return mUrl
         End Get
      End Property

      Public ReadOnly Property selection() As IHTMLSelectionObject Implements IHTMLDocument2.selection
         Get
            Return New HTMLSelectionObjectClass(Selected)
         End Get
      End Property

      Public ReadOnly Property documentElement() As IHTMLElement Implements IHTMLDocument3.documentElement
         Get
            Return CType(Wrap(mDoc.DocumentNode.Element("html")), IHTMLElement)
         End Get
      End Property

      Public ReadOnly Property body() As IHTMLElement
         Get
            ' A page with no body tag gives Nothing here, whereas the mshtml parser always
            ' supplies a body element.
            Return CType(Wrap(mDoc.DocumentNode.SelectSingleNode("//body")), IHTMLElement)
         End Get
      End Property

      Public ReadOnly Property all() As IHTMLElementCollection Implements HTMLDocument.all
         Get
            Return Elements(mDoc.DocumentNode)
         End Get
      End Property

      Public ReadOnly Property childNodes() As Object
         Get
            Return New HTMLElementCollectionClass(mDoc.DocumentNode.ChildNodes.Select(AddressOf Wrap))
         End Get
      End Property

      Public Function hasChildNodes() As Boolean
         Return mDoc.DocumentNode.HasChildNodes
      End Function

      Public Function getElementById(ByVal v As String) As IHTMLElement Implements IHTMLDocument3.getElementById
         Return CType(Wrap(mDoc.DocumentNode.Descendants.FirstOrDefault(Function(n) n.NodeType = HtmlNodeType.Element AndAlso n.GetAttributeValue("id", "") = v)), IHTMLElement)
      End Function

      ''' <summary>The DOM object of a node, the same object each time.</summary>
      Friend Function Wrap(ByVal iNode As HtmlNode) As HTMLDOMNodeClass
         If iNode Is Nothing Then Return Nothing
         Dim lWrapper As HTMLDOMNodeClass = Nothing
         If mNodes.TryGetValue(iNode, lWrapper) Then Return lWrapper
         Select Case If(iNode.NodeType = HtmlNodeType.Element, iNode.Name, "")
            Case "" : lWrapper = New HTMLDOMNodeClass(Me, iNode)
            Case "div" : lWrapper = New HTMLDivElementClass(Me, iNode)
            Case "img" : lWrapper = New HTMLImgClass(Me, iNode)
            Case "body" : lWrapper = New HTMLBodyClass(Me, iNode)
            Case "input" : lWrapper = New HTMLInputElementClass(Me, iNode)
            Case Else : lWrapper = New HTMLGenericElementClass(Me, iNode)
         End Select
         mNodes(iNode) = lWrapper
         Return lWrapper
      End Function

      Friend Function Elements(ByVal iNode As HtmlNode) As HTMLElementCollectionClass
         Return New HTMLElementCollectionClass(iNode.Descendants.Where(Function(n) n.NodeType = HtmlNodeType.Element).Select(AddressOf Wrap))
      End Function

      ''' <summary>The nodes of an HTML fragment, made part of this document.</summary>
      Friend Function ParseFragment(ByVal iHTML As String) As List(Of HtmlNode)
         Dim lTemp As New HtmlAgilityPack.HtmlDocument
         lTemp.LoadHtml(iHTML)
         Return lTemp.DocumentNode.ChildNodes.ToList
      End Function

   End Class

   ''' <summary>A list of DOM objects (the all and childNodes collections).</summary>
   <Reflection.DefaultMember("item")>
   Public Class HTMLElementCollectionClass
      Implements IHTMLElementCollection, IHTMLElementCollection2, IEnumerable

      Private ReadOnly mItems As List(Of HTMLDOMNodeClass)

      Friend Sub New(ByVal iItems As IEnumerable(Of HTMLDOMNodeClass))
         mItems = iItems.ToList
      End Sub

      Public ReadOnly Property length() As Integer Implements IHTMLElementCollection.length
         Get
            Return mItems.Count
         End Get
      End Property

      ''' <summary>By position, or the first element with that id or name.</summary>
      Default Public ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object Implements IHTMLElementCollection.item
         Get
            If TypeOf name Is Integer OrElse TypeOf name Is Short Then Return If(CInt(name) < mItems.Count, mItems(CInt(name)), Nothing)
            ' Where several elements share the id or name, mshtml returns a collection of them;
            ' this stub returns only the first match, or Nothing.
            Return mItems.FirstOrDefault(Function(e) e.Node.GetAttributeValue("id", "") = CStr(name) OrElse e.Node.GetAttributeValue("name", "") = CStr(name))
         End Get
      End Property

      Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
         Return mItems.GetEnumerator
      End Function

   End Class

   Public Class HTMLSelectionObjectClass
      Implements IHTMLSelectionObject

      Private ReadOnly mElements As List(Of HTMLGenericElementClass)

      Friend Sub New(ByVal iElements As List(Of HTMLGenericElementClass))
         mElements = New List(Of HTMLGenericElementClass)(iElements)
      End Sub

      ''' <summary>"Control" while elements are selected, else "None".</summary>
      Public ReadOnly Property type() As String Implements IHTMLSelectionObject.type
         Get
            ' mshtml also reports "Text" for a text selection, but this stub knows only control
            ' selections, so it gives "Control" or "None" and never "Text".
            Return If(mElements.Count > 0, "Control", "None")
         End Get
      End Property

      Public Function createRange() As Object Implements IHTMLSelectionObject.createRange
         Return New HTMLControlRangeClass(mElements)
      End Function

   End Class

   Public Class HTMLControlRangeClass
      Implements IHTMLControlRange

      Private ReadOnly mElements As List(Of HTMLGenericElementClass)

      Friend Sub New(ByVal iElements As List(Of HTMLGenericElementClass))
         mElements = iElements
      End Sub

      Public ReadOnly Property length() As Integer Implements IHTMLControlRange.length
         Get
            Return mElements.Count
         End Get
      End Property

      Public Function item(ByVal index As Integer) As IHTMLElement Implements IHTMLControlRange.item
         Return mElements(index)
      End Function

   End Class

   ''' <summary>An event of the page: the element it happened on and where.</summary>
   Public Class HTMLEventObjClass
      Implements IHTMLEventObj

      Private ReadOnly mElement As IHTMLElement
      Private ReadOnly mX, mY As Integer

      Public Sub New(ByVal iElement As IHTMLElement, ByVal iX As Integer, ByVal iY As Integer)
         mElement = iElement
         mX = iX
         mY = iY
      End Sub

      Public ReadOnly Property srcElement() As IHTMLElement Implements IHTMLEventObj.srcElement
         Get
            Return mElement
         End Get
      End Property

      Public ReadOnly Property clientX() As Integer Implements IHTMLEventObj.clientX
         Get
            Return mX
         End Get
      End Property

      Public ReadOnly Property clientY() As Integer Implements IHTMLEventObj.clientY
         Get
            Return mY
         End Get
      End Property

      ''' <summary>
      ''' These only hold what is set; in mshtml, setting cancelBubble stops the event from bubbling
      ''' to parent elements, and a returnValue of false cancels the default action.
      ''' </summary>
      Public Property cancelBubble() As Boolean Implements IHTMLEventObj.cancelBubble
      Public Property returnValue() As Object Implements IHTMLEventObj.returnValue

   End Class

End Namespace
