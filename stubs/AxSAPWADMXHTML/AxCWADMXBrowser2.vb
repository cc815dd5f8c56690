' Stand-in for the HTML editing ActiveX control (no renderer can be had here). It carries the
' control's ProgID, so the program finds it installed; its version is the file version of
' stubs.dll (see stubs.vbproj). It keeps the page as a DOM (mshtml.HTMLDocumentClass), carries out
' the editing commands on it and raises the control's events; it draws nothing. Select, Drop and
' MouseUpOn do what a user's click, drop and mouse release in the page would.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports HtmlAgilityPack

Namespace com.sap.bi.et.wad.AxSAPWADMXHTML

   Public Class _IWADMXBrowser2Events_SelectionChangedEvent
      Inherits EventArgs
   End Class

   <ProgId("DHTMLEdit.DHTMLEdit")>
   Public Class AxCWADMXBrowser2
      Inherits Control

      ''' <summary>MSHTML command ids of ExecCommandNoPar.</summary>
      Public Const IDM_COPY As Integer = 15
      Public Const IDM_CUT As Integer = 16
      Public Const IDM_DELETE As Integer = 17
      Public Const IDM_PASTE As Integer = 26
      Public Const IDM_SHOWZEROBORDERATDESIGNTIME As Integer = 2328

      Public Event DocumentComplete(ByVal sender As Object, ByVal e As EventArgs)
      Public Event SelectionChanged(ByVal sender As Object, ByVal e As _IWADMXBrowser2Events_SelectionChangedEvent)
      Public Event DocumentMouseUp(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj)
      Public Event DocumentDrop(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj)

      Private mDocument As mshtml.HTMLDocumentClass

      ''' <summary>Whether borderless tables and divs get a dotted border while editing.</summary>
      Public ReadOnly Property ShowZeroBorderAtDesignTime As Boolean

      ''' <summary>The page (an mshtml.HTMLDocumentClass); Nothing before the first navigation.</summary>
      Public ReadOnly Property Document() As Object
         Get
            Return mDocument
         End Get
      End Property

      ''' <summary>Loads the page (see HTMLDocumentClass.Load), then raises DocumentComplete.</summary>
      Public Sub Navigate(ByVal iURL As String)
         mDocument = mshtml.HTMLDocumentClass.Load(iURL)
         RaiseEvent DocumentComplete(Me, EventArgs.Empty)
      End Sub

      Public Sub ExecCommandNoPar(ByVal iCmdID As Integer)
         Select Case iCmdID
            Case IDM_COPY
               CopySelection()
            Case IDM_CUT
               CopySelection()
               DeleteSelection()
            Case IDM_DELETE
               DeleteSelection()
            Case IDM_PASTE
               Dim lData As IDataObject = Clipboard.GetDataObject()
               If lData Is Nothing Then Exit Sub
               Dim lHTML As String = CStr(lData.GetData(DataFormats.Html))
               If lHTML Is Nothing Then
                  lHTML = Net.WebUtility.HtmlEncode(CStr(lData.GetData(DataFormats.Text)))
               ElseIf lHTML.Contains("<!--StartFragment-->") Then
                  lHTML = lHTML.Substring(lHTML.IndexOf("<!--StartFragment-->") + 20)
                  lHTML = lHTML.Substring(0, lHTML.IndexOf("<!--EndFragment-->"))
               End If
               InsertHTML(lHTML, True)
               RaiseEvent SelectionChanged(Me, New _IWADMXBrowser2Events_SelectionChangedEvent)
            Case IDM_SHOWZEROBORDERATDESIGNTIME
               _ShowZeroBorderAtDesignTime = Not _ShowZeroBorderAtDesignTime
            Case Else
               Throw New COMException("Command not supported: " & iCmdID)
         End Select
      End Sub

      ''' <summary>The user clicks the element: it becomes the control selection.</summary>
      Public Overloads Sub [Select](ByVal iElement As mshtml.IHTMLElement)
         mDocument.Selected.Clear()
         If iElement IsNot Nothing Then mDocument.Selected.Add(CType(iElement, mshtml.HTMLGenericElementClass))
         RaiseEvent SelectionChanged(Me, New _IWADMXBrowser2Events_SelectionChangedEvent)
      End Sub

      ''' <summary>
      ''' The user drops HTML at (iX, iY): it is inserted before the selected element (else at the
      ''' end of the body), the drop is reported with its first element, which is then selected.
      ''' </summary>
      Public Sub Drop(ByVal iHTML As String, ByVal iX As Integer, ByVal iY As Integer)
         Dim lElement As mshtml.IHTMLElement = InsertHTML(iHTML, False)
         RaiseEvent DocumentDrop(Me, New mshtml.HTMLEventObjClass(lElement, iX, iY))
         [Select](lElement)
      End Sub

      ''' <summary>The user releases the mouse button over the element at (iX, iY).</summary>
      Public Sub MouseUpOn(ByVal iElement As mshtml.IHTMLElement, ByVal iX As Integer, ByVal iY As Integer)
         RaiseEvent DocumentMouseUp(Me, New mshtml.HTMLEventObjClass(iElement, iX, iY))
      End Sub

      Private Sub CopySelection()
         If mDocument.Selected.Count = 0 Then Exit Sub
         Dim lHTML As String = String.Concat(mDocument.Selected.Select(Function(e) e.outerHTML))
         Dim lData As New DataObject
         lData.SetData(DataFormats.Html, lHTML)
         lData.SetData(DataFormats.Text, lHTML)
         Clipboard.SetDataObject(lData, True)
      End Sub

      Private Sub DeleteSelection()
         For Each lElement As mshtml.HTMLGenericElementClass In mDocument.Selected.ToList
            lElement.Node.Remove()
         Next
         mDocument.Selected.Clear()
         RaiseEvent SelectionChanged(Me, New _IWADMXBrowser2Events_SelectionChangedEvent)
      End Sub

      ''' <summary>Inserts before the first selected element (replacing the selection with iReplace), else at the end of the body; returns the first element inserted.</summary>
      Private Function InsertHTML(ByVal iHTML As String, ByVal iReplace As Boolean) As mshtml.IHTMLElement
         Dim lAnchor As HtmlNode = mDocument.Selected.Select(Function(e) e.Node).FirstOrDefault
         Dim lBody As HtmlNode = CType(mDocument.body, mshtml.HTMLGenericElementClass).Node
         Dim lFirst As mshtml.IHTMLElement = Nothing
         For Each lNode As HtmlNode In mDocument.ParseFragment(iHTML)
            lNode = If(lAnchor Is Nothing, lBody.AppendChild(lNode), lAnchor.ParentNode.InsertBefore(lNode, lAnchor))
            If lFirst Is Nothing AndAlso lNode.NodeType = HtmlNodeType.Element Then lFirst = CType(mDocument.Wrap(lNode), mshtml.IHTMLElement)
         Next
         If iReplace Then
            For Each lElement As mshtml.HTMLGenericElementClass In mDocument.Selected
               lElement.Node.Remove()
            Next
            mDocument.Selected.Clear()
         End If
         Return lFirst
      End Function

   End Class

End Namespace
