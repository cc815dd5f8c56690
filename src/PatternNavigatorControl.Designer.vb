Partial Class PatternNavigatorControl
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

#Region " Windows Form Designer generated code "

    Friend WithEvents pnlPatternNavigator As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlLeft As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlRight As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents Label1 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents pnlObjectInfo As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtObjectInfo As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtObjectLongText As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctObjectLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents Panel1 As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents rbtLauchWizard As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents lblSelectAction As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents rbtEditInWAD As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents rbtExecuteInBrowser As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents btnExecuteAction As com.sap.bi.et.wad.ui.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PatternNavigatorControl))
        Me.pnlLeft = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlRight = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlPatternNavigator = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.Label1 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.rbtLauchWizard = New com.sap.bi.et.wad.ui.Forms.RadioButton()
        Me.pnlObjectInfo = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.txtObjectInfo = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.txtObjectLongText = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel()
        Me.pctObjectLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox()
        Me.lblSelectAction = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.rbtEditInWAD = New com.sap.bi.et.wad.ui.Forms.RadioButton()
        Me.rbtExecuteInBrowser = New com.sap.bi.et.wad.ui.Forms.RadioButton()
        Me.btnExecuteAction = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlPatternNavigator.SuspendLayout()
        Me.pnlObjectInfo.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 23)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(4, 364)
        Me.pnlLeft.TabIndex = 0
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(578, 23)
        Me.pnlTop.TabIndex = 0
        '
        'pnlRight
        '
        Me.pnlRight.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRight.Location = New System.Drawing.Point(578, 0)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(4, 387)
        Me.pnlRight.TabIndex = 0
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 387)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(582, 4)
        Me.pnlBottom.TabIndex = 0
        '
        'pnlPatternNavigator
        '
        Me.pnlPatternNavigator.Controls.Add(Me.lblSelectAction)
        Me.pnlPatternNavigator.Controls.Add(Me.rbtLauchWizard)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlLeft)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlTop)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlRight)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlBottom)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlObjectInfo)
        Me.pnlPatternNavigator.Controls.Add(Me.rbtEditInWAD)
        Me.pnlPatternNavigator.Controls.Add(Me.rbtExecuteInBrowser)
        Me.pnlPatternNavigator.Controls.Add(Me.Panel1)
        Me.pnlPatternNavigator.Location = New System.Drawing.Point(0, 48)
        Me.pnlPatternNavigator.Name = "pnlPatternNavigator"
        Me.pnlPatternNavigator.Size = New System.Drawing.Size(582, 391)
        Me.pnlPatternNavigator.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(568, 40)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "This is only for design! Copy 'pnlPatternNavigator' to MDI Window after design!"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbtLauchWizard
        '
        Me.rbtLauchWizard.Checked = True
        Me.rbtLauchWizard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtLauchWizard.Location = New System.Drawing.Point(40, 144)
        Me.rbtLauchWizard.Name = "rbtLauchWizard"
        Me.rbtLauchWizard.Size = New System.Drawing.Size(408, 20)
        Me.rbtLauchWizard.TabIndex = 12
        Me.rbtLauchWizard.TabStop = True
        Me.rbtLauchWizard.Text = "Lauch Pattern Wizard"
        '
        'pnlObjectInfo
        '
        Me.pnlObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlObjectInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectInfo)
        Me.pnlObjectInfo.Controls.Add(Me.txtObjectLongText)
        Me.pnlObjectInfo.Controls.Add(Me.pctObjectLogo)
        Me.pnlObjectInfo.Location = New System.Drawing.Point(0, 23)
        Me.pnlObjectInfo.Name = "pnlObjectInfo"
        Me.pnlObjectInfo.Size = New System.Drawing.Size(582, 75)
        Me.pnlObjectInfo.TabIndex = 10
        '
        'txtObjectInfo
        '
        Me.txtObjectInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectInfo.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectInfo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtObjectInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectInfo.Location = New System.Drawing.Point(50, 5)
        Me.txtObjectInfo.Name = "txtObjectInfo"
        Me.txtObjectInfo.Size = New System.Drawing.Size(520, 20)
        Me.txtObjectInfo.TabIndex = 20010
        Me.txtObjectInfo.TabStop = True
        Me.txtObjectInfo.Text = "Pattern Navigator for &1"
        '
        'txtObjectLongText
        '
        Me.txtObjectLongText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObjectLongText.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectLongText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtObjectLongText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObjectLongText.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtObjectLongText.Location = New System.Drawing.Point(60, 25)
        Me.txtObjectLongText.Name = "txtObjectLongText"
        Me.txtObjectLongText.Size = New System.Drawing.Size(510, 45)
        Me.txtObjectLongText.TabIndex = 20020
        Me.txtObjectLongText.TabStop = True
        Me.txtObjectLongText.Text = "This Web Template is based on the Pattern '&1'. Use the available actions to open" & _
            ", change and execute this Web Template. Once you switch to normal edit mode, you " & _
            "loose the possiblity to configure this Web Template in Pattern Wizard."
        '
        'pctObjectLogo
        '
        Me.pctObjectLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctObjectLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctObjectLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pctObjectLogo.Image = CType(resources.GetObject("pctObjectLogo.Image"), System.Drawing.Image)
        Me.pctObjectLogo.Location = New System.Drawing.Point(10, 5)
        Me.pctObjectLogo.Name = "pctObjectLogo"
        Me.pctObjectLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctObjectLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctObjectLogo.TabIndex = 0
        Me.pctObjectLogo.TabStop = False
        '
        'lblSelectAction
        '
        Me.lblSelectAction.Location = New System.Drawing.Point(20, 112)
        Me.lblSelectAction.Name = "lblSelectAction"
        Me.lblSelectAction.Size = New System.Drawing.Size(548, 20)
        Me.lblSelectAction.TabIndex = 13
        Me.lblSelectAction.Text = "Select action:"
        Me.lblSelectAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbtEditInWAD
        '
        Me.rbtEditInWAD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtEditInWAD.Location = New System.Drawing.Point(40, 176)
        Me.rbtEditInWAD.Name = "rbtEditInWAD"
        Me.rbtEditInWAD.Size = New System.Drawing.Size(408, 20)
        Me.rbtEditInWAD.TabIndex = 12
        Me.rbtEditInWAD.Text = "Edit in Web Application Designer"
        '
        'rbtExecuteInBrowser
        '
        Me.rbtExecuteInBrowser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtExecuteInBrowser.Location = New System.Drawing.Point(40, 208)
        Me.rbtExecuteInBrowser.Name = "rbtExecuteInBrowser"
        Me.rbtExecuteInBrowser.Size = New System.Drawing.Size(408, 20)
        Me.rbtExecuteInBrowser.TabIndex = 12
        Me.rbtExecuteInBrowser.Text = "Execute in the Browser"
        '
        'btnExecuteAction
        '
        Me.btnExecuteAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecuteAction.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnExecuteAction.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnExecuteAction.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExecuteAction.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExecuteAction.Location = New System.Drawing.Point(440, 10)
        Me.btnExecuteAction.Name = "btnExecuteAction"
        Me.btnExecuteAction.Size = New System.Drawing.Size(120, 22)
        Me.btnExecuteAction.TabIndex = 14
        Me.btnExecuteAction.Text = "Execute Action"
        Me.btnExecuteAction.UseVisualStyle = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnExecuteAction)
        Me.Panel1.Location = New System.Drawing.Point(0, 344)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(582, 45)
        Me.Panel1.TabIndex = 15
        '
        'PatternNavigatorControl
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlPatternNavigator)
        Me.Name = "PatternNavigatorControl"
        Me.Size = New System.Drawing.Size(582, 450)
        Me.pnlPatternNavigator.ResumeLayout(False)
        Me.pnlObjectInfo.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
