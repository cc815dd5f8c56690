<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADfrmMainWindow
   Inherits System.Windows.Forms.Form

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then components.Dispose()
      MyBase.Dispose(disposing)
   End Sub

   Private components As System.ComponentModel.IContainer

   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.sbrMain = New System.Windows.Forms.StatusBar()
      Me.SuspendLayout()
      '
      'sbrMain
      '
      Me.sbrMain.Name = "sbrMain"
      Me.sbrMain.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.sbrMain.Size = New System.Drawing.Size(1024, 22)
      '
      'WADfrmMainWindow
      '
      Me.ClientSize = New System.Drawing.Size(1024, 740)
      Me.Controls.Add(Me.sbrMain)
      Me.IsMdiContainer = True
      Me.Name = "WADfrmMainWindow"
      Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
      Me.ResumeLayout(False)
   End Sub

   Friend WithEvents sbrMain As System.Windows.Forms.StatusBar

End Class
