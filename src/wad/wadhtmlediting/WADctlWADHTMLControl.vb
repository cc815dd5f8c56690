Imports com.sap.bi.et.common

Namespace Global.com.sap.bi.et.wad.wadhtmlediting

   ''' <summary>
   ''' The program's wrapper of the HTML editing control in the Layout view: it shows a page written
   ''' to a file, hands out the page and its HTML, and passes on the control's events.
   ''' </summary>
   Public Class WADctlWADHTMLControl

      Public Event DocumentComplete(ByVal sender As Object, ByVal e As EventArgs)
      ''' <summary>The selected element of the page (Nothing when none), as the main window identified it.</summary>
      Public Event SelectedObjectChanged(ByVal sender As Object, ByVal iObject As Object)
      ''' <summary>True when the focus enters the editor, False when it leaves.</summary>
      Public Event HTMLControlActivated(ByVal iActivated As Boolean)
      ''' <summary>A mouse button was released over an element of the page (e.srcElement).</summary>
      Public Event DocOnMouseUp(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj)
      ''' <summary>Something was dropped into the page; e.srcElement is the dropped element, already in the page.</summary>
      Public Event DocOnDrop(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj)

      ''' <summary>True until the editing control has loaded its first page; its selection changes are then none of the user's.</summary>
      Public mInitializingBrowser As Boolean = True

      Private mFile As String
      Private mLoaded As Boolean

      Public ReadOnly Property OCXDisposed() As Boolean
         Get
            Return AxCWADMXBrowser21 Is Nothing OrElse AxCWADMXBrowser21.IsDisposed
         End Get
      End Property

      ''' <summary>The page (mshtml); Nothing while none is loaded.</summary>
      Public ReadOnly Property Document() As Object
         Get
            Return If(OCXDisposed, Nothing, AxCWADMXBrowser21.Document)
         End Get
      End Property

      ''' <summary>Shows the page at the URL; with iWait, returns only when it is loaded.</summary>
      Public Sub Navigate(ByVal iURL As String, ByVal iWait As Boolean)
         mLoaded = False
         AxCWADMXBrowser21.Navigate(iURL)
         Do While iWait AndAlso Not mLoaded AndAlso Not OCXDisposed
            Application.DoEvents()
         Loop
      End Sub

      ''' <summary>Writes the page to a file (a new one with iNewFile, else the last one) and shows it; returns the file.</summary>
      Public Function SetHTML(ByVal iHTML As String, ByVal iNewFile As Boolean) As String
         If iNewFile OrElse mFile Is Nothing Then mFile = BExFileServices.GetTempFileNameFN() & ".htm"
         BExFileServices.StringToFile(mFile, iHTML)
         Navigate(mFile, False)
         Return mFile
      End Function

      ''' <summary>The page as it is now, edits included.</summary>
      Public Function GetHTML() As String
         If Document Is Nothing Then Return ""
         Return CType(Document, mshtml.IHTMLDocument3).documentElement.outerHTML
      End Function

      Public Sub OnSelectedObjectChanged(ByVal sender As Object, ByVal iObject As Object)
         RaiseEvent SelectedObjectChanged(sender, iObject)
      End Sub

      ''' <summary>Releases the editing control; the wrapper shows nothing after this.</summary>
      Public Sub Close()
         If Not OCXDisposed Then AxCWADMXBrowser21.Dispose()
      End Sub

      Private Sub AxCWADMXBrowser21_DocumentComplete(ByVal sender As Object, ByVal e As EventArgs) Handles AxCWADMXBrowser21.DocumentComplete
         mLoaded = True
         mInitializingBrowser = False
         RaiseEvent DocumentComplete(Me, e)
      End Sub

      Private Sub AxCWADMXBrowser21_DocumentMouseUp(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj) Handles AxCWADMXBrowser21.DocumentMouseUp
         RaiseEvent DocOnMouseUp(Me, e)
      End Sub

      Private Sub AxCWADMXBrowser21_DocumentDrop(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj) Handles AxCWADMXBrowser21.DocumentDrop
         RaiseEvent DocOnDrop(Me, e)
      End Sub

      Private Sub Me_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
         RaiseEvent HTMLControlActivated(True)
      End Sub

      Private Sub Me_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
         RaiseEvent HTMLControlActivated(False)
      End Sub

   End Class

End Namespace
