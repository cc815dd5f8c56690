Partial Public Class WADfrmTemplateMDIWindow

    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            com.sap.bi.et.common.appl.Log.Push("Disposing MDIWIndow" & Disposing.ToString())
        Catch
        End Try
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tpgLayout As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents tpgRTF As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents tpgTabularView As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tabLayoutTab As com.sap.bi.et.wad.ui.Forms.TabControl
    Friend WithEvents pnlInfo As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblReloading As System.Windows.Forms.Label
    Friend WithEvents pctRefreshImage As System.Windows.Forms.PictureBox
    Friend WithEvents pctLoading As System.Windows.Forms.PictureBox
    Friend WithEvents pnlPatternNavigator As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblSelectAction As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents rbtLauchWizard As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents pnlLeft As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlRight As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlObjectInfo As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtObjectInfo As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtObjectLongText As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctObjectLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents rbtEditInWAD As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents rbtExecuteInBrowser As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents pnlButtonContent As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents btnExecuteAction As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnConvert As com.sap.bi.et.wad.ui.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADfrmTemplateMDIWindow))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabLayoutTab = New com.sap.bi.et.wad.ui.Forms.TabControl
        Me.tpgLayout = New com.sap.bi.et.wad.ui.Forms.TabPage
        Me.tpgRTF = New com.sap.bi.et.wad.ui.Forms.TabPage
        Me.tpgTabularView = New com.sap.bi.et.wad.ui.Forms.TabPage
        Me.pctRefreshImage = New System.Windows.Forms.PictureBox
        Me.lblReloading = New System.Windows.Forms.Label
        Me.pctLoading = New System.Windows.Forms.PictureBox
        Me.pnlInfo = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlPatternNavigator = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.lblSelectAction = New com.sap.bi.et.wad.ui.Forms.Label
        Me.rbtLauchWizard = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.pnlLeft = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlRight = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlObjectInfo = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.txtObjectInfo = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.txtObjectLongText = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.pctObjectLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.rbtEditInWAD = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.rbtExecuteInBrowser = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.pnlButtonContent = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.btnExecuteAction = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnConvert = New com.sap.bi.et.wad.ui.Forms.Button
        Me.tabLayoutTab.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.pnlPatternNavigator.SuspendLayout()
        Me.pnlObjectInfo.SuspendLayout()
        Me.pnlButtonContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabLayoutTab
        '
        Me.tabLayoutTab.Controls.Add(Me.tpgLayout)
        Me.tabLayoutTab.Controls.Add(Me.tpgRTF)
        Me.tabLayoutTab.Controls.Add(Me.tpgTabularView)
        Me.tabLayoutTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabLayoutTab.HotTrack = True
        Me.tabLayoutTab.Location = New System.Drawing.Point(0, 0)
        Me.tabLayoutTab.Name = "tabLayoutTab"
        Me.tabLayoutTab.SelectedIndex = 0
        Me.tabLayoutTab.ShowToolTips = True
        Me.tabLayoutTab.Size = New System.Drawing.Size(582, 391)
        Me.tabLayoutTab.TabIndex = 20010
        '
        'tpgLayout
        '
        Me.tpgLayout.ImageIndex = 0
        Me.tpgLayout.Location = New System.Drawing.Point(4, 22)
        Me.tpgLayout.Name = "tpgLayout"
        Me.tpgLayout.Size = New System.Drawing.Size(574, 365)
        Me.tpgLayout.TabIndex = 30010
        Me.tpgLayout.Text = "Layout"
        '
        'tpgRTF
        '
        Me.tpgRTF.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tpgRTF.ImageIndex = 1
        Me.tpgRTF.Location = New System.Drawing.Point(4, 22)
        Me.tpgRTF.Name = "tpgRTF"
        Me.tpgRTF.Size = New System.Drawing.Size(574, 365)
        Me.tpgRTF.TabIndex = 30020
        Me.tpgRTF.Text = "XHTML"
        '
        'tpgTabularView
        '
        Me.tpgTabularView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tpgTabularView.ImageIndex = 2
        Me.tpgTabularView.Location = New System.Drawing.Point(4, 22)
        Me.tpgTabularView.Name = "tpgTabularView"
        Me.tpgTabularView.Size = New System.Drawing.Size(574, 365)
        Me.tpgTabularView.TabIndex = 30030
        Me.tpgTabularView.Text = "BI Objects"
        '
        'pctRefreshImage
        '
        Me.pctRefreshImage.Image = CType(resources.GetObject("pctRefreshImage.Image"), System.Drawing.Image)
        Me.pctRefreshImage.Location = New System.Drawing.Point(10, 10)
        Me.pctRefreshImage.Name = "pctRefreshImage"
        Me.pctRefreshImage.Size = New System.Drawing.Size(15, 15)
        Me.pctRefreshImage.TabIndex = 1
        Me.pctRefreshImage.TabStop = False
        '
        'lblReloading
        '
        Me.lblReloading.Location = New System.Drawing.Point(25, 10)
        Me.lblReloading.Name = "lblReloading"
        Me.lblReloading.Size = New System.Drawing.Size(135, 23)
        Me.lblReloading.TabIndex = 0
        Me.lblReloading.Text = "Generating View..."
        '
        'pctLoading
        '
        Me.pctLoading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctLoading.Image = CType(resources.GetObject("pctLoading.Image"), System.Drawing.Image)
        Me.pctLoading.Location = New System.Drawing.Point(0, 0)
        Me.pctLoading.Name = "pctLoading"
        Me.pctLoading.Size = New System.Drawing.Size(572, 362)
        Me.pctLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pctLoading.TabIndex = 1
        Me.pctLoading.TabStop = False
        Me.pctLoading.Visible = False
        '
        'pnlInfo
        '
        Me.pnlInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlInfo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlInfo.Controls.Add(Me.pctRefreshImage)
        Me.pnlInfo.Controls.Add(Me.lblReloading)
        Me.pnlInfo.Controls.Add(Me.pctLoading)
        Me.pnlInfo.Location = New System.Drawing.Point(4, 23)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(574, 364)
        Me.pnlInfo.TabIndex = 0
        Me.pnlInfo.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Fuchsia
        '
        'pnlPatternNavigator
        '
        Me.pnlPatternNavigator.BackColor = System.Drawing.SystemColors.Window
        Me.pnlPatternNavigator.Controls.Add(Me.lblSelectAction)
        Me.pnlPatternNavigator.Controls.Add(Me.rbtLauchWizard)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlLeft)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlTop)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlRight)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlBottom)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlObjectInfo)
        Me.pnlPatternNavigator.Controls.Add(Me.rbtEditInWAD)
        Me.pnlPatternNavigator.Controls.Add(Me.rbtExecuteInBrowser)
        Me.pnlPatternNavigator.Controls.Add(Me.pnlButtonContent)
        Me.pnlPatternNavigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPatternNavigator.Location = New System.Drawing.Point(0, 0)
        Me.pnlPatternNavigator.Name = "pnlPatternNavigator"
        Me.pnlPatternNavigator.Size = New System.Drawing.Size(582, 391)
        Me.pnlPatternNavigator.TabIndex = 0
        Me.pnlPatternNavigator.Visible = False
        '
        'lblSelectAction
        '
        Me.lblSelectAction.Location = New System.Drawing.Point(20, 112)
        Me.lblSelectAction.Name = "lblSelectAction"
        Me.lblSelectAction.Size = New System.Drawing.Size(548, 20)
        Me.lblSelectAction.TabIndex = 13
        Me.lblSelectAction.Text = "Select action:"
        Me.lblSelectAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSelectAction.Visible = False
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
        Me.rbtLauchWizard.Visible = False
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
        ", change and execute this Web Template. Once you switch to normal edit mode, you" & _
        " loose the possiblity to configure this Web Template in Pattern Wizard."
        '
        'pctObjectLogo
        '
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
        'rbtEditInWAD
        '
        Me.rbtEditInWAD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtEditInWAD.Location = New System.Drawing.Point(40, 176)
        Me.rbtEditInWAD.Name = "rbtEditInWAD"
        Me.rbtEditInWAD.Size = New System.Drawing.Size(408, 20)
        Me.rbtEditInWAD.TabIndex = 12
        Me.rbtEditInWAD.Text = "Edit in Web Application Designer"
        Me.rbtEditInWAD.Visible = False
        '
        'rbtExecuteInBrowser
        '
        Me.rbtExecuteInBrowser.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtExecuteInBrowser.Location = New System.Drawing.Point(40, 208)
        Me.rbtExecuteInBrowser.Name = "rbtExecuteInBrowser"
        Me.rbtExecuteInBrowser.Size = New System.Drawing.Size(408, 20)
        Me.rbtExecuteInBrowser.TabIndex = 12
        Me.rbtExecuteInBrowser.Text = "Execute in the Browser"
        Me.rbtExecuteInBrowser.Visible = False
        '
        'pnlButtonContent
        '
        Me.pnlButtonContent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlButtonContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlButtonContent.Controls.Add(Me.btnExecuteAction)
        Me.pnlButtonContent.Controls.Add(Me.btnConvert)
        Me.pnlButtonContent.Location = New System.Drawing.Point(0, 344)
        Me.pnlButtonContent.Name = "pnlButtonContent"
        Me.pnlButtonContent.Size = New System.Drawing.Size(582, 45)
        Me.pnlButtonContent.TabIndex = 15
        '
        'btnExecuteAction
        '
        Me.btnExecuteAction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecuteAction.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnExecuteAction.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnExecuteAction.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnExecuteAction.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExecuteAction.IsMouseDown = False
        Me.btnExecuteAction.Location = New System.Drawing.Point(440, 10)
        Me.btnExecuteAction.Name = "btnExecuteAction"
        Me.btnExecuteAction.Size = New System.Drawing.Size(120, 22)
        Me.btnExecuteAction.TabIndex = 14
        Me.btnExecuteAction.Text = "Edit"
        Me.btnExecuteAction.UseVisualStyle = False
        '
        'btnConvert
        '
        Me.btnConvert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConvert.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Standard
        Me.btnConvert.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnConvert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConvert.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConvert.IsMouseDown = False
        Me.btnConvert.Location = New System.Drawing.Point(305, 10)
        Me.btnConvert.Name = "btnConvert"
        Me.btnConvert.Size = New System.Drawing.Size(120, 22)
        Me.btnConvert.TabIndex = 14
        Me.btnConvert.Text = "Convert"
        Me.btnConvert.UseVisualStyle = False
        '
        'WADfrmTemplateMDIWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(582, 391)
        Me.Controls.Add(Me.pnlPatternNavigator)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.tabLayoutTab)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "WADfrmTemplateMDIWindow"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tabLayoutTab.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlPatternNavigator.ResumeLayout(False)
        Me.pnlObjectInfo.ResumeLayout(False)
        Me.pnlButtonContent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
