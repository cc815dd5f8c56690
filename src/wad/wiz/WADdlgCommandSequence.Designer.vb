Namespace Global.com.sap.bi.et.wad.wiz

   Partial Class WADdlgCommandSequence
      Inherits ui.Forms.Form

      Friend WithEvents lstCommands As ui.Forms.ListBox
      Friend WithEvents btnAdd As ui.Forms.Button
      Friend WithEvents btnEdit As ui.Forms.Button
      Friend WithEvents btnDelete As ui.Forms.Button
      Friend WithEvents btnOK As ui.Forms.Button
      Friend WithEvents btnCancel As ui.Forms.Button

      <DebuggerStepThrough()> Private Sub InitializeComponent()
         Me.lstCommands = New ui.Forms.ListBox()
         Me.btnAdd = New ui.Forms.Button()
         Me.btnEdit = New ui.Forms.Button()
         Me.btnDelete = New ui.Forms.Button()
         Me.btnOK = New ui.Forms.Button()
         Me.btnCancel = New ui.Forms.Button()
         Me.SuspendLayout()
         Me.lstCommands.Location = New Point(8, 8)
         Me.lstCommands.Size = New Size(270, 186)
         Me.lstCommands.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
         Me.btnAdd.Location = New Point(286, 8)
         Me.btnAdd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
         Me.btnEdit.Location = New Point(286, 38)
         Me.btnEdit.Anchor = AnchorStyles.Top Or AnchorStyles.Right
         Me.btnDelete.Location = New Point(286, 68)
         Me.btnDelete.Anchor = AnchorStyles.Top Or AnchorStyles.Right
         Me.btnOK.Location = New Point(205, 202)
         Me.btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
         Me.btnOK.DialogResult = DialogResult.OK
         Me.btnCancel.Location = New Point(286, 202)
         Me.btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
         Me.btnCancel.DialogResult = DialogResult.Cancel
         Me.AcceptButton = Me.btnOK
         Me.CancelButton = Me.btnCancel
         Me.ClientSize = New Size(369, 234)
         Me.Controls.AddRange(New Control() {Me.lstCommands, Me.btnAdd, Me.btnEdit, Me.btnDelete, Me.btnOK, Me.btnCancel})
         Me.MinimizeBox = False
         Me.MaximizeBox = False
         Me.ShowInTaskbar = False
         Me.StartPosition = FormStartPosition.CenterParent
         Me.Name = "WADdlgCommandSequence"
         Me.ResumeLayout(False)
      End Sub

      Public Sub New()
         InitializeComponent()
      End Sub

   End Class

End Namespace
