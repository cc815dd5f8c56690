Namespace Global.com.sap.bi.et.wad.wiz

   <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
   Partial Class WADctlEditViewTemplateWizard
      Inherits com.sap.bi.et.wad.ui.Forms.UserControl

      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
         If disposing AndAlso components IsNot Nothing Then components.Dispose()
         MyBase.Dispose(disposing)
      End Sub

      Private components As System.ComponentModel.IContainer

      <System.Diagnostics.DebuggerStepThrough()> _
      Private Sub InitializeComponent()
         Me.lblStep = New com.sap.bi.et.wad.ui.Forms.Label()
         Me.lblQuestion = New com.sap.bi.et.wad.ui.Forms.Label()
         Me.txtValue = New com.sap.bi.et.wad.ui.Forms.TextBox()
         Me.btnChoose = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.btnBack = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.btnNext = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.btnFinish = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.btnSaveAs = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button()
         Me.SuspendLayout()
         Me.lblStep.Location = New System.Drawing.Point(16, 16)
         Me.lblStep.Size = New System.Drawing.Size(400, 16)
         Me.lblStep.Name = "lblStep"
         Me.lblQuestion.Location = New System.Drawing.Point(16, 48)
         Me.lblQuestion.Size = New System.Drawing.Size(400, 16)
         Me.lblQuestion.Name = "lblQuestion"
         Me.txtValue.Location = New System.Drawing.Point(16, 68)
         Me.txtValue.Size = New System.Drawing.Size(300, 20)
         Me.txtValue.Name = "txtValue"
         Me.btnChoose.Location = New System.Drawing.Point(324, 66)
         Me.btnChoose.Size = New System.Drawing.Size(110, 24)
         Me.btnChoose.Name = "btnChoose"
         Me.btnBack.Location = New System.Drawing.Point(16, 120)
         Me.btnBack.Size = New System.Drawing.Size(80, 24)
         Me.btnBack.Name = "btnBack"
         Me.btnNext.Location = New System.Drawing.Point(102, 120)
         Me.btnNext.Size = New System.Drawing.Size(80, 24)
         Me.btnNext.Name = "btnNext"
         Me.btnFinish.Location = New System.Drawing.Point(188, 120)
         Me.btnFinish.Size = New System.Drawing.Size(80, 24)
         Me.btnFinish.Name = "btnFinish"
         Me.btnSaveAs.Location = New System.Drawing.Point(274, 120)
         Me.btnSaveAs.Size = New System.Drawing.Size(80, 24)
         Me.btnSaveAs.Name = "btnSaveAs"
         Me.btnCancel.Location = New System.Drawing.Point(360, 120)
         Me.btnCancel.Size = New System.Drawing.Size(80, 24)
         Me.btnCancel.Name = "btnCancel"
         Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblStep, Me.lblQuestion, Me.txtValue, Me.btnChoose, Me.btnBack, Me.btnNext, Me.btnFinish, Me.btnSaveAs, Me.btnCancel})
         Me.Name = "WADctlEditViewTemplateWizard"
         Me.Size = New System.Drawing.Size(460, 170)
         Me.ResumeLayout(False)
      End Sub

      Friend WithEvents lblStep As com.sap.bi.et.wad.ui.Forms.Label
      Friend WithEvents lblQuestion As com.sap.bi.et.wad.ui.Forms.Label
      Friend WithEvents txtValue As com.sap.bi.et.wad.ui.Forms.TextBox
      Friend WithEvents btnChoose As com.sap.bi.et.wad.ui.Forms.Button
      Friend WithEvents btnBack As com.sap.bi.et.wad.ui.Forms.Button
      Friend WithEvents btnNext As com.sap.bi.et.wad.ui.Forms.Button
      Friend WithEvents btnFinish As com.sap.bi.et.wad.ui.Forms.Button
      Friend WithEvents btnSaveAs As com.sap.bi.et.wad.ui.Forms.Button
      Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button

   End Class

End Namespace
