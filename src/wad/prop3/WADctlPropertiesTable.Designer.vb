Namespace Global.com.sap.bi.et.wad.prop3

   Partial Class WADctlPropertiesTable
      Inherits ui.Forms.UserControl

      Protected Overrides Sub Dispose(ByVal disposing As Boolean)
         If disposing AndAlso components IsNot Nothing Then components.Dispose()
         MyBase.Dispose(disposing)
      End Sub

      Private components As System.ComponentModel.IContainer
      Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

      <System.Diagnostics.DebuggerStepThrough()>
      Private Sub InitializeComponent()
         Me.components = New System.ComponentModel.Container
         Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
         Me.SuspendLayout()
         Me.AutoScroll = True
         Me.BackColor = System.Drawing.Color.White
         Me.Name = "WADctlPropertiesTable"
         Me.Size = New System.Drawing.Size(256, 300)
         Me.ResumeLayout(False)
      End Sub

   End Class

End Namespace
