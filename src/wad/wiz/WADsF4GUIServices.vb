Imports System.Xml
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The editing dialogs of the item types that have their own (customdialog in the metadata).</summary>
   Public Class WADsF4GUIServices

      Public Shared Function isCustomDialogItem(ByVal iElement As XmlElement) As Boolean
         Dim lType As XmlElement = WADcMetadata.getMItemNode(iElement.GetAttribute("type"))
         Return lType IsNot Nothing AndAlso lType.GetAttribute("customdialog") = "X"
      End Function

      ''' <summary>
      ''' The item's own dialog: its XML as text, which holds what the parameter grid can't show
      ''' (such as the list of a button group's buttons). OK takes the edited text into the item in
      ''' place; a text that is no element of the same kind is refused and the dialog stays.
      ''' </summary>
      Public Shared Sub CallCustomItemDialog(ByVal iElement As XmlElement, ByVal iOwner As Form)
         Dim lDialog As New ui.Forms.Form With {.Text = WADR3Text.WADText("C01", "Edit Web Item &1", iElement.GetAttribute("name")), .Size = New Size(560, 420), .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .ShowInTaskbar = False}
         Dim lText As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill, .AcceptsTab = True,
                                        .Text = WADsBIXDoc.StripBINSPDeclaration(BExXMLShared.IndentString(iElement)).Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)}
         Dim lButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
         Dim lCancel As New Button With {.Text = WADR3Text.cCANCEL, .DialogResult = DialogResult.Cancel}
         lButtons.Controls.AddRange({lCancel, New Button With {.Text = WADR3Text.cOK, .DialogResult = DialogResult.OK}})
         lDialog.Controls.AddRange({lText, lButtons})
         lDialog.CancelButton = lCancel
         Do
            If WADDialogStarter.ShowDialog(lDialog, iOwner) <> WADDialogStarter.DialogResultPlusLess.OK Then Exit Do
            Dim lNew As XmlElement = TryCast(WADsBIXDoc.MakeBIXMLSubTreeXMLDocument(lText.Text, Nothing), XmlElement)
            If lNew IsNot Nothing AndAlso lNew.LocalName = iElement.LocalName Then
               BExXMLShared.AlignElementAttributes(iElement, lNew)
               BExXMLShared.AlignChildren(iElement, lNew)
               Exit Do
            End If
            Message.MsgBox(WADR3Text.WADText("C02", "The text is not the XML of one &1 element.", iElement.LocalName), MsgBoxStyle.Exclamation)
         Loop
         lDialog.Dispose()
      End Sub

   End Class

End Namespace
