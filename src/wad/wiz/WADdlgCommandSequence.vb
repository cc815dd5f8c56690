Imports System.Xml
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The dialog for a command sequence: its commands are added, edited and deleted in place.</summary>
   Public Class WADdlgCommandSequence

      ''' <summary>How a command dialog ended (the sequence's buttons, and the ER names of the single command's dialog).</summary>
      Public Enum EnumCommandEditResult
         ButtonOKPressed
         ButtonCancelPressed
         NoButtonPressed
         ''' <summary>
         ''' The members take implicit values in order, so ERDeleteAll is 3, one past
         ''' NoButtonPressed.
         ''' </summary>
         ERDeleteAll
         ''' <summary>
         ''' ERCancel is an alias for ButtonCancelPressed with the same value, 1, so comparing a
         ''' result against either name matches both.
         ''' </summary>
         ERCancel = ButtonCancelPressed
      End Enum

      ''' <summary>
      ''' The live sequence element. Add, edit and delete change it directly, and Run must set it
      ''' before FillList reads it.
      ''' </summary>
      Private mSequence As XmlElement
      ''' <summary>
      ''' Set only by the Cancel button's handler. It lets Run tell Cancel apart from any other
      ''' non-OK close of the dialog.
      ''' </summary>
      Private mCancelPressed As Boolean

      ''' <summary>
      ''' Edits the sequence's commands; they change as the user works, and cancelling or closing
      ''' the dialog puts the sequence back as it was. iX goes to the dialog starter.
      ''' </summary>
      Public Shared Function Run(ByVal iSequence As XmlElement, ByVal iOwner As Form, ByVal iX As Object) As EnumCommandEditResult
         ' A deep copy is taken before any edit. It is the only record of the original commands
         ' that the restore below can use.
         Dim lBefore As XmlElement = CType(iSequence.CloneNode(True), XmlElement)
         Using lDialog As New WADdlgCommandSequence
            lDialog.mSequence = iSequence
            lDialog.FillList()
            Dim lResult As WADDialogStarter.DialogResultPlusLess = WADDialogStarter.ShowDialog(lDialog, iOwner, iX)
            If lResult = WADDialogStarter.DialogResultPlusLess.OK Then Return EnumCommandEditResult.ButtonOKPressed
            ' Every result except OK ends here. The children are aligned back to the copy, which
            ' undoes the additions, edits and deletions made in place.
            BExXMLShared.AlignChildren(iSequence, lBefore)
            Return If(lDialog.mCancelPressed, EnumCommandEditResult.ButtonCancelPressed, EnumCommandEditResult.NoButtonPressed)
         End Using
      End Function

      ''' <summary>
      ''' The command children are queried fresh on each call. FillList fills the list from the same
      ''' query, so list index i is the i-th bi:command child.
      ''' </summary>
      Private Function Commands() As List(Of XmlElement)
         Return mSequence.SelectNodes("bi:command", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
      End Function

      Private Sub FillList()
         lstCommands.Items.Clear()
         For Each lCommand As XmlElement In Commands()
            lstCommands.Items.Add(lCommand.GetAttribute("type"))
         Next
         ' With no commands, Edit and Delete stay disabled and nothing is selected, so the list
         ' index stays -1.
         btnEdit.Enabled = lstCommands.Items.Count > 0
         btnDelete.Enabled = lstCommands.Items.Count > 0
         If lstCommands.Items.Count > 0 Then lstCommands.SelectedIndex = 0
      End Sub

      Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
         Dim lCommand As XmlElement = Nothing
         ' The wizard builds the command in the sequence's own document, which AppendChild needs.
         ' The command is appended only when the wizard returns True.
         If WADdlgBICommandWizard.RunWithDoc(mSequence.OwnerDocument, lCommand, False, Me) Then
            mSequence.AppendChild(lCommand)
            FillList()
         End If
      End Sub

      ''' <summary>
      ''' Double-clicking the list runs the same handler as the Edit button.
      ''' </summary>
      Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click, lstCommands.DoubleClick
         If lstCommands.SelectedIndex < 0 Then Exit Sub
         ' The selected index picks the element to edit. For example, index 2 is the third
         ' bi:command child of the sequence.
         WADdlgBICommandWizard.Run(Commands()(lstCommands.SelectedIndex), mSequence, False, False, Me)
         ' The list is refilled because the edit may change the command's type. This also moves
         ' the selection back to the first command.
         FillList()
      End Sub

      Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
         If lstCommands.SelectedIndex < 0 Then Exit Sub
         ' The element at the selected index is removed from the live sequence. That removal is
         ' undone only if the dialog later ends without OK.
         mSequence.RemoveChild(Commands()(lstCommands.SelectedIndex))
         FillList()
      End Sub

      Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
         mCancelPressed = True
      End Sub

      Private Sub WADdlgCommandSequence_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
         Text = WADR3Text.WADText("W05", "Command Sequence")
         btnAdd.Text = WADR3Text.WADText("W06", "Add...")
         btnEdit.Text = WADR3Text.WADText("W07", "Edit...")
         btnDelete.Text = WADR3Text.cDELETE
         btnOK.Text = WADR3Text.cOK
         btnCancel.Text = WADR3Text.cCANCEL
      End Sub

   End Class

End Namespace
