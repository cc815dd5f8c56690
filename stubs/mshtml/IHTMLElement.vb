' Stand-in for the mshtml DOM interfaces of the HTML renderer (no renderer can be had here): the
' element and node interfaces the program calls. The classes in HTMLDocumentClass.vb and
' HTMLElementClass.vb implement them on a DOM built from the page's HTML.
Namespace mshtml

   Public Interface IHTMLElement
      Property id() As String
      ReadOnly Property offsetWidth() As Integer
      ReadOnly Property offsetHeight() As Integer
      ReadOnly Property parentElement() As IHTMLElement
      ReadOnly Property all() As Object
      ReadOnly Property outerHTML() As String
      Function getAttribute(ByVal strAttributeName As String, Optional ByVal lFlags As Integer = 0) As Object
      Sub setAttribute(ByVal strAttributeName As String, ByVal AttributeValue As Object, Optional ByVal lFlags As Integer = 1)
   End Interface

   Public Interface IHTMLElement2
      ReadOnly Property clientWidth() As Integer
   End Interface

   Public Interface IHTMLDOMNode
      ReadOnly Property parentNode() As IHTMLDOMNode
      ReadOnly Property childNodes() As Object
      Function hasChildNodes() As Boolean
      Function removeChild(ByVal oldChild As IHTMLDOMNode) As IHTMLDOMNode
   End Interface

   Public Interface IHTMLImgElement
   End Interface

   Public Interface IHTMLDivElement
   End Interface

   Public Interface HTMLInputElement
   End Interface

   Public Interface HTMLInputTextElementEvents2_Event
      Event onchange(ByVal pEvtObj As IHTMLEventObj)
   End Interface

   Public Delegate Function HTMLInputTextElementEvents2_onchangeEventHandler(ByVal pEvtObj As IHTMLEventObj) As Boolean

   Public Interface IHTMLElementCollection
      Inherits IEnumerable
      ReadOnly Property length() As Integer
      Default ReadOnly Property item(ByVal name As Object, Optional ByVal index As Object = Nothing) As Object
   End Interface

   Public Interface IHTMLElementCollection2
   End Interface

End Namespace
