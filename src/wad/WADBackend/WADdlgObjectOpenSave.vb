Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>
   ''' The server's open, save and publish dialog: the server's objects of a type, and the technical
   ''' name (to save also the description) the user types or picks from them.
   ''' </summary>
   Public Class WADdlgObjectOpenSave

      Public Sub New()
         MyBase.New()
         InitializeComponent()
         colName.Text = WADR3Text.WADText("085", "Technical Name")
         colText.Text = WADR3Text.WADText("435", "Description")
         lblName.Text = colName.Text
         lblText.Text = colText.Text
         btnOK.Text = WADR3Text.cOK
         btnCancel.Text = WADR3Text.cCANCEL
      End Sub

      ''' <summary>
      ''' Shows the objects; on OK with a technical name it gives back that name (in upper case) and
      ''' the description (typed with iWithText, else the object's) and returns True.
      ''' </summary>
      Public Function Run(ByVal iTitle As String, ByVal iObjects As List(Of RSWAD.ServerObject), ByVal iWithText As Boolean, ByRef cTechName As String, ByRef cText As String, ByVal iOwner As Object) As Boolean
         BExGlobal.InitDialog(Me, Nothing, True, True, Nothing, Nothing)
         Text = iTitle
         lsvObjects.Items.Clear()
         For Each lObject As RSWAD.ServerObject In iObjects
            lsvObjects.Items.Add(New ListViewItem(New String() {lObject.TechName, lObject.Text}))
         Next
         txtName.Text = cTechName
         txtText.Text = cText
         lblText.Visible = iWithText
         txtText.Visible = iWithText
         ActiveControl = txtName
         If WADDialogStarter.ShowDialog(Me, iOwner) <> WADDialogStarter.DialogResultPlusLess.OK OrElse txtName.Text.Trim = "" Then Return False
         cTechName = txtName.Text.Trim.ToUpperInvariant
         Dim lName As String = cTechName
         Dim lObjectChosen As RSWAD.ServerObject = iObjects.Find(Function(o) o.TechName = lName)
         cText = If(iWithText, txtText.Text, If(lObjectChosen Is Nothing, "", lObjectChosen.Text))
         Return True
      End Function

      Private Sub lsvObjects_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lsvObjects.SelectedIndexChanged
         If lsvObjects.SelectedItems.Count = 0 Then Exit Sub
         txtName.Text = lsvObjects.SelectedItems(0).Text
         txtText.Text = lsvObjects.SelectedItems(0).SubItems(1).Text
      End Sub

      Private Sub lsvObjects_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lsvObjects.DoubleClick
         btnOK.PerformClick()
      End Sub

   End Class

End Namespace
