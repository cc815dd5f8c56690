' Stand-in for the embedded Web browser ActiveX control and its event arguments (no renderer can be
' had here): it loads the page it is sent to as a DOM (mshtml.HTMLDocumentClass) and raises
' DocumentComplete; it draws nothing.
Namespace AxSHDocVw

   Public Class DWebBrowserEvents2_DocumentCompleteEvent
      Public pDisp As Object
      Public uRL As Object

      Public Sub New(ByVal pDisp As Object, ByVal uRL As Object)
         Me.pDisp = pDisp
         Me.uRL = uRL
      End Sub
   End Class

   Public Delegate Sub DWebBrowserEvents2_DocumentCompleteEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)

   Public Class AxWebBrowser
      Inherits Windows.Forms.Control

      Public Event DocumentComplete As DWebBrowserEvents2_DocumentCompleteEventHandler

      Private mDocument As mshtml.HTMLDocumentClass

      Public ReadOnly Property Document() As Object
         Get
            Return mDocument
         End Get
      End Property

      Public ReadOnly Property LocationURL() As String
         Get
            Return If(mDocument Is Nothing, "", mDocument.url)
         End Get
      End Property

      ''' <summary>Loads the page (see HTMLDocumentClass.Load), then raises DocumentComplete.</summary>
      Public Sub Navigate(ByVal iURL As String)
         mDocument = mshtml.HTMLDocumentClass.Load(iURL)
         RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent(mDocument, mDocument.url))
      End Sub

   End Class

End Namespace
