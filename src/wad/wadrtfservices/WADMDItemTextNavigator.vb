Imports System.Xml
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.wadrtfservices

   ''' <summary>The drop-down above the XHTML editor that lists the template's data providers and items and goes to the one chosen.</summary>
   Public Class WADMDItemTextNavigator
      Inherits ui.Forms.ComboBox

      Public Class WADMDItemTextNavigatorEventArgs
         Inherits EventArgs

         ''' <summary>Where to go: "kind:NAME", e.g. "item:CHART_1".</summary>
         Public ReadOnly TagLocation As String
         ''' <summary>Set by the handler: whether the text holds the tag.</summary>
         Public Found As Boolean

         Public Sub New(ByVal iTagLocation As String)
            TagLocation = iTagLocation
         End Sub
      End Class

      Private Class Entry
         Public ReadOnly TagLocation As String
         Private ReadOnly mText As String

         Public Sub New(ByVal iNode As XmlElement)
            TagLocation = iNode.LocalName & ":" & iNode.GetAttribute("name")
            mText = iNode.GetAttribute("name") & " (" & iNode.GetAttribute("type") & ")"
         End Sub

         Public Overrides Function ToString() As String
            Return mText
         End Function
      End Class

      ''' <summary>The list's choice (by the user or by GoNext/GoPrev) is to be shown in the text; an entry not found there turns red.</summary>
      Public Event NavigateTo(ByVal sender As Object, ByVal e As WADMDItemTextNavigatorEventArgs)

      Private mFilling As Boolean

      Public Sub New()
         DropDownStyle = ComboBoxStyle.DropDownList
      End Sub

      ''' <summary>Lists the document's data providers and items in their order.</summary>
      Public Sub SetDocument(ByVal iDoc As BExXMLDoc)
         mFilling = True
         Items.Clear()
         For Each lNode As XmlElement In iDoc.SelectNodes("//bi:data_provider|//bi:item", BINamespaceManager.xmlnsmgr)
            Items.Add(New Entry(lNode))
         Next
         mFilling = False
      End Sub

      Public Sub GoNext()
         If Items.Count > 0 Then SelectedIndex = (SelectedIndex + 1) Mod Items.Count
      End Sub

      Public Sub GoPrev()
         If Items.Count > 0 Then SelectedIndex = If(SelectedIndex <= 0, Items.Count, SelectedIndex) - 1
      End Sub

      Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
         MyBase.OnSelectedIndexChanged(e)
         If mFilling OrElse SelectedItem Is Nothing Then Exit Sub
         Dim lArgs As New WADMDItemTextNavigatorEventArgs(CType(SelectedItem, Entry).TagLocation)
         RaiseEvent NavigateTo(Me, lArgs)
         ForeColor = If(lArgs.Found, SystemColors.WindowText, Color.Red)
      End Sub

   End Class

End Namespace
