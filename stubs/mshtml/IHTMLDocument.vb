' Stand-in for the mshtml document, selection and event interfaces of the HTML renderer (no
' renderer can be had here); HTMLDocumentClass implements them.
Namespace mshtml

   Public Interface IHTMLDocument
   End Interface

   ''' <summary>
   ''' Only url and selection are declared here, while the real mshtml IHTMLDocument2 also has body,
   ''' title and many more members.
   ''' </summary>
   Public Interface IHTMLDocument2
      Inherits IHTMLDocument
      ReadOnly Property url() As String
      ReadOnly Property selection() As IHTMLSelectionObject
   End Interface

   Public Interface IHTMLDocument3
      ReadOnly Property documentElement() As IHTMLElement
      Function getElementById(ByVal v As String) As IHTMLElement
   End Interface

   Public Interface HTMLDocument
      ReadOnly Property all() As IHTMLElementCollection
   End Interface

   Public Interface HTMLDocumentEvents2_Event
   End Interface

   Public Interface IHTMLSelectionObject
      ReadOnly Property type() As String
      Function createRange() As Object
   End Interface

   Public Interface IHTMLControlRange
      ReadOnly Property length() As Integer
      Function item(ByVal index As Integer) As IHTMLElement
   End Interface

   Public Interface IHTMLEventObj
      ReadOnly Property srcElement() As IHTMLElement
      ReadOnly Property clientX() As Integer
      ReadOnly Property clientY() As Integer
      Property cancelBubble() As Boolean
      Property returnValue() As Object
   End Interface

End Namespace
