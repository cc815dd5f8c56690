<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WADctlDPDisplay
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents lblTopLeft As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblCent As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblRight As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents pnlFull As com.sap.bi.et.wad.ui.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADctlDPDisplay))
        Me.pnlFull = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.PictureBox1 = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.lblTopLeft = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblCent = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblRight = New com.sap.bi.et.wad.ui.Forms.Label
        Me.pnlFull.SuspendLayout()
        Me.PictureBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFull
        '
        Me.pnlFull.Controls.Add(Me.PictureBox1)
        Me.pnlFull.Location = New System.Drawing.Point(0, 0)
        Me.pnlFull.Name = "pnlFull"
        Me.pnlFull.Size = New System.Drawing.Size(600, 400)
        Me.pnlFull.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.Controls.Add(Me.lblTopLeft)
        Me.PictureBox1.Controls.Add(Me.lblCent)
        Me.PictureBox1.Controls.Add(Me.lblRight)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(600, 400)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = True
        '
        'lblTopLeft
        '
        Me.lblTopLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblTopLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTopLeft.Location = New System.Drawing.Point(10, 10)
        Me.lblTopLeft.Name = "lblTopLeft"
        Me.lblTopLeft.Size = New System.Drawing.Size(160, 296)
        Me.lblTopLeft.TabIndex = 0
        Me.lblTopLeft.Text = "ff"
        '
        'lblCent
        '
        Me.lblCent.BackColor = System.Drawing.Color.Transparent
        Me.lblCent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCent.Location = New System.Drawing.Point(200, 120)
        Me.lblCent.Name = "lblCent"
        Me.lblCent.Size = New System.Drawing.Size(200, 300)
        Me.lblCent.TabIndex = 1
        Me.lblCent.Text = "dd"
        '
        'lblRight
        '
        Me.lblRight.BackColor = System.Drawing.Color.Transparent
        Me.lblRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRight.Location = New System.Drawing.Point(430, 0)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(160, 383)
        Me.lblRight.TabIndex = 2
        Me.lblRight.Text = "fff"
        '
        'WADctlDPDisplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(592, 366)
        Me.Controls.Add(Me.pnlFull)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WADctlDPDisplay"
        Me.pnlFull.ResumeLayout(False)
        Me.PictureBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
