Imports System.Xml
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The dialog for one command: its type and its parameters (name and value).</summary>
   Public Class WADdlgBICommandWizard

      ''' <summary>
      ''' Edits the command in place; the types offered are those of the commands in iContext's
      ''' document. With iAllowDelete the user may delete the command (ERDeleteAll).
      ''' </summary>
      Public Shared Function Run(ByVal iCommand As XmlElement, ByVal iContext As XmlElement, ByVal iReadOnly As Boolean, ByVal iAllowDelete As Boolean, ByVal iParent As Form) As WADdlgCommandSequence.EnumCommandEditResult
         ' Using disposes of the dialog once its result has been read and, on OK, stored.
         Using lDialog As New WADdlgBICommandWizard
            lDialog.Fill(iCommand, iContext.OwnerDocument, iReadOnly, iAllowDelete)
            ' OK writes the dialog's values into the command. Abort returns ERDeleteAll without
            ' storing, and any other result leaves the command unchanged and returns ERCancel.
            Select Case WADDialogStarter.ShowDialog(lDialog, iParent)
               Case WADDialogStarter.DialogResultPlusLess.OK
                  lDialog.Store(iCommand)
                  Return WADdlgCommandSequence.EnumCommandEditResult.ButtonOKPressed
               Case WADDialogStarter.DialogResultPlusLess.Abort
                  Return WADdlgCommandSequence.EnumCommandEditResult.ERDeleteAll
            End Select
            Return WADdlgCommandSequence.EnumCommandEditResult.ERCancel
         End Using
      End Function

      ''' <summary>Makes a new command of the document (not inserted) in the dialog; False when the user cancels.</summary>
      Public Shared Function RunWithDoc(ByVal iDoc As XmlDocument, ByRef eCommand As XmlElement, ByVal iReadOnly As Boolean, ByVal iParent As Form) As Boolean
         ' The element is created in the bi namespace but not appended, so the document is
         ' unchanged even when the user confirms; the caller places eCommand.
         Dim lCommand As XmlElement = iDoc.CreateElement("bi", "command", BINamespaceManager.cBINamespace)
         ' The document element serves only to reach the owner document for the type list, and
         ' deletion is not offered.
         If Run(lCommand, iDoc.DocumentElement, iReadOnly, False, iParent) <> WADdlgCommandSequence.EnumCommandEditResult.ButtonOKPressed Then Return False
         eCommand = lCommand
         Return True
      End Function

      Private Sub Fill(ByVal iCommand As XmlElement, ByVal iDoc As XmlDocument, ByVal iReadOnly As Boolean, ByVal iAllowDelete As Boolean)
         ' Offers each distinct type found on any command of the document, sorted with the default
         ' string comparison.
         For Each lType As String In (From lNode As XmlElement In iDoc.SelectNodes("//bi:command[@type]", BINamespaceManager.xmlnsmgr) Select lNode.GetAttribute("type")).Distinct.OrderBy(Function(t) t)
            cmbType.Items.Add(lType)
         Next
         ' Setting Text shows the command's own type even when the list does not contain it.
         cmbType.Text = iCommand.GetAttribute("type")
         ' Only the command's direct bi:param children become grid rows.
         For Each lParam As XmlElement In iCommand.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr)
            grdParameters.Rows.Add(lParam.GetAttribute("name"), lParam.GetAttribute("value"))
         Next
         ' In read-only mode the type, the grid and OK are all disabled.
         cmbType.Enabled = Not iReadOnly
         grdParameters.ReadOnly = iReadOnly
         btnOK.Enabled = Not iReadOnly
         btnDelete.Visible = iAllowDelete
      End Sub

      ''' <summary>Writes type and parameters into the command; parameters no longer listed are removed.</summary>
      Private Sub Store(ByVal iCommand As XmlElement)
         ' The combo box's text is written as the type, even when it is empty.
         iCommand.SetAttribute("type", cmbType.Text)
         Dim lNames As New List(Of String)
         For Each lRow As DataGridViewRow In grdParameters.Rows
            Dim lName As String = Convert.ToString(lRow.Cells(0).Value)
            ' The grid's new-entry row and rows without a name are neither written nor kept.
            If lRow.IsNewRow OrElse lName = "" Then Continue For
            lNames.Add(lName)
            WADsBIXDoc.CreateOverwriteParam(iCommand, lName, Convert.ToString(lRow.Cells(1).Value), Nothing)
         Next
         ' The list is copied before any removal, so removing children does not disturb the loop
         ' over the selected nodes.
         For Each lParam As XmlElement In iCommand.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
            ' Removes a direct parameter whose name no longer appears in any grid row.
            If Not lNames.Contains(lParam.GetAttribute("name")) Then iCommand.RemoveChild(lParam)
         Next
      End Sub

      ''' <summary>
      ''' The captions are set on Load, so they are in place before the dialog is first shown.
      ''' </summary>
      Private Sub WADdlgBICommandWizard_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
         Text = WADR3Text.WADText("W01", "Command")
         lblType.Text = WADR3Text.WADText("W02", "Command type")
         grdParameters.Columns(0).HeaderText = WADR3Text.WADText("W03", "Parameter")
         grdParameters.Columns(1).HeaderText = WADR3Text.WADText("W04", "Value")
         btnOK.Text = WADR3Text.cOK
         btnCancel.Text = WADR3Text.cCANCEL
         btnDelete.Text = WADR3Text.cDELETE
      End Sub

   End Class

End Namespace
