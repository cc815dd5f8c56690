Namespace Global.com.sap.bi.et.wad.WADBackend

   Partial Public Class WADdlgObjectOpenSave
      Inherits ui.Forms.Form

      Private components As System.ComponentModel.IContainer
      Friend WithEvents lsvObjects As ui.Forms.ListView
      Friend WithEvents colName As ColumnHeader
      Friend WithEvents colText As ColumnHeader
      Friend WithEvents lblName As ui.Forms.Label
      Friend WithEvents txtName As ui.Forms.TextBox
      Friend WithEvents lblText As ui.Forms.Label
      Friend WithEvents txtText As ui.Forms.TextBox
      Friend WithEvents btnOK As ui.Forms.Button
      Friend WithEvents btnCancel As ui.Forms.Button

      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
         If disposing AndAlso components IsNot Nothing Then components.Dispose()
         MyBase.Dispose(disposing)
      End Sub

      <System.Diagnostics.DebuggerStepThrough()>
      Private Sub InitializeComponent()
         Me.lsvObjects = New ui.Forms.ListView()
         Me.colName = New ColumnHeader()
         Me.colText = New ColumnHeader()
         Me.lblName = New ui.Forms.Label()
         Me.txtName = New ui.Forms.TextBox()
         Me.lblText = New ui.Forms.Label()
         Me.txtText = New ui.Forms.TextBox()
         Me.btnOK = New ui.Forms.Button()
         Me.btnCancel = New ui.Forms.Button()
         Me.SuspendLayout()
         '
         'lsvObjects
         '
         Me.lsvObjects.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
         Me.lsvObjects.Columns.AddRange(New ColumnHeader() {Me.colName, Me.colText})
         Me.lsvObjects.FullRowSelect = True
         Me.lsvObjects.HideSelection = False
         Me.lsvObjects.Location = New System.Drawing.Point(8, 8)
         Me.lsvObjects.MultiSelect = False
         Me.lsvObjects.Name = "lsvObjects"
         Me.lsvObjects.Size = New System.Drawing.Size(424, 220)
         Me.lsvObjects.TabIndex = 0
         Me.lsvObjects.View = View.Details
         Me.colName.Width = 150
         Me.colText.Width = 250
         '
         'lblName
         '
         Me.lblName.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
         Me.lblName.Location = New System.Drawing.Point(8, 240)
         Me.lblName.Name = "lblName"
         Me.lblName.Size = New System.Drawing.Size(110, 20)
         '
         'txtName
         '
         Me.txtName.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
         Me.txtName.CharacterCasing = CharacterCasing.Upper
         Me.txtName.Location = New System.Drawing.Point(120, 238)
         Me.txtName.Name = "txtName"
         Me.txtName.Size = New System.Drawing.Size(312, 20)
         Me.txtName.TabIndex = 1
         '
         'lblText
         '
         Me.lblText.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left, AnchorStyles)
         Me.lblText.Location = New System.Drawing.Point(8, 268)
         Me.lblText.Name = "lblText"
         Me.lblText.Size = New System.Drawing.Size(110, 20)
         '
         'txtText
         '
         Me.txtText.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, AnchorStyles)
         Me.txtText.Location = New System.Drawing.Point(120, 266)
         Me.txtText.Name = "txtText"
         Me.txtText.Size = New System.Drawing.Size(312, 20)
         Me.txtText.TabIndex = 2
         '
         'btnOK
         '
         Me.btnOK.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Right, AnchorStyles)
         Me.btnOK.DialogResult = DialogResult.OK
         Me.btnOK.Location = New System.Drawing.Point(256, 300)
         Me.btnOK.Name = "btnOK"
         Me.btnOK.Size = New System.Drawing.Size(85, 25)
         Me.btnOK.TabIndex = 3
         '
         'btnCancel
         '
         Me.btnCancel.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Right, AnchorStyles)
         Me.btnCancel.DialogResult = DialogResult.Cancel
         Me.btnCancel.Location = New System.Drawing.Point(347, 300)
         Me.btnCancel.Name = "btnCancel"
         Me.btnCancel.Size = New System.Drawing.Size(85, 25)
         Me.btnCancel.TabIndex = 4
         '
         'WADdlgObjectOpenSave
         '
         Me.AcceptButton = Me.btnOK
         Me.CancelButton = Me.btnCancel
         Me.ClientSize = New System.Drawing.Size(440, 333)
         Me.Controls.AddRange(New Control() {Me.lsvObjects, Me.lblName, Me.txtName, Me.lblText, Me.txtText, Me.btnOK, Me.btnCancel})
         Me.MinimizeBox = False
         Me.Name = "WADdlgObjectOpenSave"
         Me.ShowInTaskbar = False
         Me.StartPosition = FormStartPosition.CenterParent
         Me.ResumeLayout(False)
         Me.PerformLayout()
      End Sub

   End Class

End Namespace
