Option Explicit On 

Partial Class WADctlWADDPAssignmentComboNewButton
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents btnNew As com.sap.bi.et.wad.ui.Forms.Button
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Private Sub InitializeComponent()
        Me.btnNew = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.SuspendLayout()
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnNew.BackColor = System.Drawing.SystemColors.Control
        Me.btnNew.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNew.Location = New System.Drawing.Point(216, 0)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(24, 20)
        Me.btnNew.TabIndex = 0
        Me.btnNew.UseVisualStyle = False
        '
        'WADctlWADDPAssignmentComboNewButton
        '
        Me.Controls.Add(Me.btnNew)
        Me.Name = "WADctlWADDPAssignmentComboNewButton"
        Me.Size = New System.Drawing.Size(240, 20)
        Me.ResumeLayout(False)

    End Sub

End Class
