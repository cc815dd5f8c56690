Partial Class HistorySelectionLabel

#Region " Vom Windows Form Designer generierter Code "

    'WICHTIG: Der folgende Prozeduraufruf ist für den Windows Form Designer erforderlich.
    'Er kann mit dem Windows Form Designer geändert werden. Ändern Sie ihn nicht mit
    'dem Code-Editor.

    Friend WithEvents pnlBreakLine As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblName As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblTime As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents btnOpenTemplate As com.sap.bi.et.wad.ui.Forms.Button

    Private Sub InitializeComponent()
        Me.lblName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblTime = New com.sap.bi.et.wad.ui.Forms.Label
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.btnOpenTemplate = New com.sap.bi.et.wad.ui.Forms.Button
        Me.pnlBreakLine = New com.sap.bi.et.wad.ui.Forms.Label
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblName.Location = New System.Drawing.Point(5, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(1600, 23)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Description [Technical Name] Description [Technical Name] Description [Technical Name] Description [Technical Name] Description [Technical Name]"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTime
        '
        Me.lblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTime.Location = New System.Drawing.Point(475, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(120, 23)
        Me.lblTime.TabIndex = 0
        Me.lblTime.Text = "Time"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBottom.Location = New System.Drawing.Point(0, 24)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(600, 1)
        Me.pnlBottom.TabIndex = 1
        '
        'btnOpenTemplate
        '
        Me.btnOpenTemplate.AccessibleRole = System.Windows.Forms.AccessibleRole.Row
        Me.btnOpenTemplate.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOpenTemplate.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOpenTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOpenTemplate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenTemplate.Location = New System.Drawing.Point(5, 5)
        Me.btnOpenTemplate.Name = "btnOpenTemplate"
        Me.btnOpenTemplate.Size = New System.Drawing.Size(100, 10)
        Me.btnOpenTemplate.TabIndex = 2
        Me.btnOpenTemplate.UseVisualStyle = False
        '
        'pnlBreakLine
        '
        Me.pnlBreakLine.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBreakLine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlBreakLine.Location = New System.Drawing.Point(465, 0)
        Me.pnlBreakLine.Name = "pnlBreakLine"
        Me.pnlBreakLine.Size = New System.Drawing.Size(165, 23)
        Me.pnlBreakLine.TabIndex = 3
        Me.pnlBreakLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HistorySelectionLabel
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.pnlBreakLine)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnOpenTemplate)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Name = "HistorySelectionLabel"
        Me.Size = New System.Drawing.Size(600, 25)
        Me.ResumeLayout(False)


    End Sub

#End Region

End Class
