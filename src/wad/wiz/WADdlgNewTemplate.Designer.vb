Namespace Global.com.sap.bi.et.wad.wiz

   <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
   Partial Class WADdlgNewTemplate
      Inherits com.sap.bi.et.wad.ui.Forms.Form

      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
         If disposing AndAlso components IsNot Nothing Then components.Dispose()
         MyBase.Dispose(disposing)
      End Sub

      Private components As System.ComponentModel.IContainer

      <System.Diagnostics.DebuggerStepThrough()> _
      Private Sub InitializeComponent()
         Me.lblPatterns = New com.sap.bi.et.wad.ui.Forms.Label()
         Me.lstPatterns = New com.sap.bi.et.wad.ui.Forms.ListBox()
         Me.lblDescription = New com.sap.bi.et.wad.ui.Forms.Label()
         Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.SuspendLayout()
         Me.lblPatterns.Location = New System.Drawing.Point(8, 8)
         Me.lblPatterns.Size = New System.Drawing.Size(300, 16)
         Me.lblPatterns.Name = "lblPatterns"
         Me.lstPatterns.Location = New System.Drawing.Point(8, 28)
         Me.lstPatterns.Size = New System.Drawing.Size(300, 120)
         Me.lstPatterns.Name = "lstPatterns"
         Me.lblDescription.Location = New System.Drawing.Point(8, 154)
         Me.lblDescription.Size = New System.Drawing.Size(300, 40)
         Me.lblDescription.Name = "lblDescription"
         Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
         Me.btnOK.Location = New System.Drawing.Point(146, 200)
         Me.btnOK.Size = New System.Drawing.Size(78, 24)
         Me.btnOK.Name = "btnOK"
         Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
         Me.btnCancel.Location = New System.Drawing.Point(230, 200)
         Me.btnCancel.Size = New System.Drawing.Size(78, 24)
         Me.btnCancel.Name = "btnCancel"
         Me.AcceptButton = Me.btnOK
         Me.CancelButton = Me.btnCancel
         Me.ClientSize = New System.Drawing.Size(316, 232)
         Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPatterns, Me.lstPatterns, Me.lblDescription, Me.btnOK, Me.btnCancel})
         Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
         Me.MaximizeBox = False
         Me.MinimizeBox = False
         Me.Name = "WADdlgNewTemplate"
         Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
         Me.ResumeLayout(False)
      End Sub

      Friend WithEvents lblPatterns As com.sap.bi.et.wad.ui.Forms.Label
      Friend WithEvents lstPatterns As com.sap.bi.et.wad.ui.Forms.ListBox
      Friend WithEvents lblDescription As com.sap.bi.et.wad.ui.Forms.Label
      Friend WithEvents btnOK As com.sap.bi.et.wad.ui.Forms.Button
      Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button

   End Class

End Namespace
