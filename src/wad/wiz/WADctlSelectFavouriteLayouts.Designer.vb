Namespace Global.com.sap.bi.et.wad.wiz

   <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
   Partial Class WADctlSelectFavouriteLayouts
      Inherits com.sap.bi.et.wad.ui.Forms.UserControl

      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
         If disposing AndAlso components IsNot Nothing Then components.Dispose()
         MyBase.Dispose(disposing)
      End Sub

      Private components As System.ComponentModel.IContainer

      <System.Diagnostics.DebuggerStepThrough()> _
      Private Sub InitializeComponent()
         Me.pnlLayouts = New com.sap.bi.et.wad.ui.Forms.Panel()
         Me.SuspendLayout()
         Me.pnlLayouts.AutoScroll = True
         Me.pnlLayouts.Dock = System.Windows.Forms.DockStyle.Fill
         Me.pnlLayouts.Name = "pnlLayouts"
         Me.Controls.Add(Me.pnlLayouts)
         Me.Name = "WADctlSelectFavouriteLayouts"
         Me.Size = New System.Drawing.Size(300, 150)
         Me.ResumeLayout(False)
      End Sub

      Friend WithEvents pnlLayouts As com.sap.bi.et.wad.ui.Forms.Panel

   End Class

End Namespace
