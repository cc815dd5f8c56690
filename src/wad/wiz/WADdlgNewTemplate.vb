Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The dialog that starts a new Web template from a chosen pattern.</summary>
   Public Class WADdlgNewTemplate

      ''' <summary>
      ''' The pattern layouts, filled in Load in the same order as the list. The list's selected
      ''' index therefore indexes this list directly.
      ''' </summary>
      Private mLayouts As List(Of Xml.XmlElement)

      ''' <summary>A new template from the pattern the user chose; Nothing on Cancel.</summary>
      Public Shared Function Run(ByVal iOwner As Form) As WebTemplate
         Using lDialog As New WADdlgNewTemplate
            ' Returns Nothing unless the dialog ends with OK and a pattern is selected. An empty
            ' layout list leaves the index at -1.
            If WADDialogStarter.ShowDialog(lDialog, iOwner) <> WADDialogStarter.DialogResultPlusLess.OK OrElse lDialog.lstPatterns.SelectedIndex < 0 Then Return Nothing
            Return WADPatterns.NewTemplate(lDialog.mLayouts(lDialog.lstPatterns.SelectedIndex))
         End Using
      End Function

      Private Sub WADdlgNewTemplate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
         Text = WADR3Text.WADText("N01", "New Web Template")
         lblPatterns.Text = WADR3Text.WADText("N02", "Pattern:")
         btnOK.Text = WADR3Text.cOK
         btnCancel.Text = WADR3Text.cCANCEL
         mLayouts = WADPatterns.Layouts(False)
         For Each lLayout As Xml.XmlElement In mLayouts
            lstPatterns.Items.Add(lLayout.GetAttribute("CAPTION"))
         Next
         ' Selecting the first pattern raises SelectedIndexChanged. That shows its description and
         ' enables OK.
         If lstPatterns.Items.Count > 0 Then lstPatterns.SelectedIndex = 0
      End Sub

      Private Sub lstPatterns_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstPatterns.SelectedIndexChanged
         ' With no selection (index -1), the description is blank and OK is disabled. The second
         ' condition in Run then cannot be reached through OK.
         lblDescription.Text = If(lstPatterns.SelectedIndex < 0, "", mLayouts(lstPatterns.SelectedIndex).GetAttribute("DESCRIPTION"))
         btnOK.Enabled = lstPatterns.SelectedIndex >= 0
      End Sub

   End Class

End Namespace
