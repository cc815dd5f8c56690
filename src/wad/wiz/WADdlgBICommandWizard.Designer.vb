Namespace Global.com.sap.bi.et.wad.wiz

   Partial Class WADdlgBICommandWizard
      Inherits ui.Forms.Form

      Friend WithEvents lblType As ui.Forms.Label
      Friend WithEvents cmbType As ui.Forms.ComboBox
      Friend WithEvents grdParameters As DataGridView
      Friend WithEvents btnOK As ui.Forms.Button
      Friend WithEvents btnCancel As ui.Forms.Button
      Friend WithEvents btnDelete As ui.Forms.Button

      <DebuggerStepThrough()> Private Sub InitializeComponent()
         Me.lblType = New ui.Forms.Label()
         Me.cmbType = New ui.Forms.ComboBox()
         Me.grdParameters = New DataGridView()
         Me.btnOK = New ui.Forms.Button()
         Me.btnCancel = New ui.Forms.Button()
         Me.btnDelete = New ui.Forms.Button()
         Me.SuspendLayout()
         Me.lblType.Location = New Point(8, 11)
         Me.lblType.Size = New Size(100, 16)
         Me.cmbType.Location = New Point(112, 8)
         Me.cmbType.Size = New Size(280, 21)
         Me.cmbType.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
         Me.grdParameters.Location = New Point(8, 36)
         Me.grdParameters.Size = New Size(384, 200)
         Me.grdParameters.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
         Me.grdParameters.ColumnCount = 2
         Me.grdParameters.Columns(0).Width = 150
         Me.grdParameters.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
         Me.grdParameters.RowHeadersVisible = False
         Me.btnDelete.Location = New Point(8, 244)
         Me.btnDelete.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
         Me.btnDelete.DialogResult = DialogResult.Abort
         Me.btnOK.Location = New Point(236, 244)
         Me.btnOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
         Me.btnOK.DialogResult = DialogResult.OK
         Me.btnCancel.Location = New Point(317, 244)
         Me.btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
         Me.btnCancel.DialogResult = DialogResult.Cancel
         Me.AcceptButton = Me.btnOK
         Me.CancelButton = Me.btnCancel
         Me.ClientSize = New Size(400, 276)
         Me.Controls.AddRange(New Control() {Me.lblType, Me.cmbType, Me.grdParameters, Me.btnDelete, Me.btnOK, Me.btnCancel})
         Me.MinimizeBox = False
         Me.MaximizeBox = False
         Me.ShowInTaskbar = False
         Me.StartPosition = FormStartPosition.CenterParent
         Me.Name = "WADdlgBICommandWizard"
         Me.ResumeLayout(False)
      End Sub

      Public Sub New()
         InitializeComponent()
      End Sub

   End Class

End Namespace
