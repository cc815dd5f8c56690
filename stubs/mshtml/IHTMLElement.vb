' Stand-in for the mshtml DOM interfaces of the HTML renderer (no renderer can be had here).
Namespace mshtml

   Public Interface IHTMLElement
      Property id() As String
      ReadOnly Property offsetWidth() As Integer
      ReadOnly Property offsetHeight() As Integer
      ReadOnly Property parentElement() As IHTMLElement
   End Interface

End Namespace
