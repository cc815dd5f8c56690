Partial Public Class WADfrmMDIInitialSelection
    Inherits com.sap.bi.et.wad.ui.Forms.Form

#Region "Windows Form Designer generated code"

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

    Friend WithEvents pnlHistory As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlLinkLabel As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pctSAPLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents pctBExWAD As com.sap.bi.et.wad.ui.Forms.PictureBox

    Friend WithEvents lblName As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblTime As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents grpPattern As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents pnlHeaderLIne As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents grpRecent As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents btnCreate As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnWizard As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnHelp As com.sap.bi.et.wad.ui.Forms.Button

    Friend WithEvents pnlTopArea As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlMiddleArea As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlSelectionHost As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlSelectionHostLeft As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlSelectionHostRight As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlSelectionHostBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlLeftLine As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTopAreaBottomLine As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents Splitter As com.sap.bi.et.wad.ui.Forms.Splitter
    Friend WithEvents pnlBottomLine As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTopLine As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlRightLine As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblLinkName1 As com.sap.bi.et.wad.ui.Forms.LinkLabel
    Friend WithEvents pnlLink3 As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblLinkTime3 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblLinkName3 As com.sap.bi.et.wad.ui.Forms.LinkLabel
    Friend WithEvents pnlLink2 As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblLinkTime2 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblLinkName2 As com.sap.bi.et.wad.ui.Forms.LinkLabel
    Friend WithEvents lblLinkTime1 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblAccPause As com.sap.bi.et.wad.ui.Forms.LinkLabel
    Friend WithEvents lblInfoLabel As com.sap.bi.et.wad.ui.Forms.LinkLabel
    Friend WithEvents pnlSizeInformator As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlHeader As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlHorizontalLine As com.sap.bi.et.wad.ui.Forms.Panel

    Friend WithEvents linkNewBlank As System.Windows.Forms.LinkLabel
    Friend WithEvents linkNewWithDialog As System.Windows.Forms.LinkLabel
    Friend WithEvents linkOnlineHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents linkOpenTemplate As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlBottomLine2 As com.sap.bi.et.wad.ui.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADfrmMDIInitialSelection))
        Me.lblLinkName1 = New com.sap.bi.et.wad.ui.Forms.LinkLabel()
        Me.pnlHistory = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlSizeInformator = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlLink3 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.lblLinkTime3 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblLinkName3 = New com.sap.bi.et.wad.ui.Forms.LinkLabel()
        Me.pnlLink2 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.lblLinkTime2 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblLinkName2 = New com.sap.bi.et.wad.ui.Forms.LinkLabel()
        Me.pnlLinkLabel = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.lblLinkTime1 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.pnlHeaderLIne = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.lblTime = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblName = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.pnlTopArea = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlHorizontalLine = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pctBExWAD = New com.sap.bi.et.wad.ui.Forms.PictureBox()
        Me.pctSAPLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox()
        Me.pnlMiddleArea = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlBottomLine2 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.linkNewBlank = New System.Windows.Forms.LinkLabel()
        Me.linkNewWithDialog = New System.Windows.Forms.LinkLabel()
        Me.linkOnlineHelp = New System.Windows.Forms.LinkLabel()
        Me.linkOpenTemplate = New System.Windows.Forms.LinkLabel()
        Me.btnWizard = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnCreate = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnHelp = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.grpPattern = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.grpRecent = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.lblInfoLabel = New com.sap.bi.et.wad.ui.Forms.LinkLabel()
        Me.pnlHeader = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlSelectionHost = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.Splitter = New com.sap.bi.et.wad.ui.Forms.Splitter()
        Me.pnlSelectionHostLeft = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlSelectionHostRight = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlSelectionHostBottom = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlLeftLine = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlRightLine = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlBottomLine = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlTopLine = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.lblAccPause = New com.sap.bi.et.wad.ui.Forms.LinkLabel()
        Me.pnlHistory.SuspendLayout()
        Me.pnlLink3.SuspendLayout()
        Me.pnlLink2.SuspendLayout()
        Me.pnlLinkLabel.SuspendLayout()
        Me.pnlHeaderLIne.SuspendLayout()
        Me.pnlTopArea.SuspendLayout()
        Me.pnlMiddleArea.SuspendLayout()
        Me.grpPattern.SuspendLayout()
        Me.grpRecent.SuspendLayout()
        Me.pnlSelectionHost.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblLinkName1
        '
        Me.lblLinkName1.ActiveLinkColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblLinkName1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLinkName1.BackColor = System.Drawing.Color.Transparent
        Me.lblLinkName1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkName1.LinkColor = System.Drawing.Color.Blue
        Me.lblLinkName1.Location = New System.Drawing.Point(10, 0)
        Me.lblLinkName1.Name = "lblLinkName1"
        Me.lblLinkName1.Size = New System.Drawing.Size(698, 20)
        Me.lblLinkName1.TabIndex = 7
        Me.lblLinkName1.TabStop = True
        Me.lblLinkName1.Text = "Expense planning BW-BEx 2005 (Optimistic Szenario)  [BEX_PLN_QU003] "
        Me.lblLinkName1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkName1.Visible = False
        '
        'pnlHistory
        '
        Me.pnlHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHistory.AutoScroll = True
        Me.pnlHistory.BackColor = System.Drawing.Color.White
        Me.pnlHistory.Controls.Add(Me.pnlSizeInformator)
        Me.pnlHistory.Controls.Add(Me.pnlLink3)
        Me.pnlHistory.Controls.Add(Me.pnlLink2)
        Me.pnlHistory.Controls.Add(Me.pnlLinkLabel)
        Me.pnlHistory.Location = New System.Drawing.Point(3, 42)
        Me.pnlHistory.Name = "pnlHistory"
        Me.pnlHistory.Size = New System.Drawing.Size(713, 247)
        Me.pnlHistory.TabIndex = 30025
        '
        'pnlSizeInformator
        '
        Me.pnlSizeInformator.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSizeInformator.Location = New System.Drawing.Point(0, 66)
        Me.pnlSizeInformator.Name = "pnlSizeInformator"
        Me.pnlSizeInformator.Size = New System.Drawing.Size(713, 0)
        Me.pnlSizeInformator.TabIndex = 80061
        '
        'pnlLink3
        '
        Me.pnlLink3.BackColor = System.Drawing.Color.White
        Me.pnlLink3.Controls.Add(Me.lblLinkTime3)
        Me.pnlLink3.Controls.Add(Me.lblLinkName3)
        Me.pnlLink3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLink3.Location = New System.Drawing.Point(0, 44)
        Me.pnlLink3.Name = "pnlLink3"
        Me.pnlLink3.Size = New System.Drawing.Size(713, 22)
        Me.pnlLink3.TabIndex = 19
        Me.pnlLink3.Visible = False
        '
        'lblLinkTime3
        '
        Me.lblLinkTime3.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLinkTime3.Location = New System.Drawing.Point(524, 0)
        Me.lblLinkTime3.Name = "lblLinkTime3"
        Me.lblLinkTime3.Size = New System.Drawing.Size(189, 22)
        Me.lblLinkTime3.TabIndex = 8
        Me.lblLinkTime3.Text = "Wednesday"
        Me.lblLinkTime3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkTime3.Visible = False
        '
        'lblLinkName3
        '
        Me.lblLinkName3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLinkName3.BackColor = System.Drawing.Color.Transparent
        Me.lblLinkName3.Location = New System.Drawing.Point(10, 0)
        Me.lblLinkName3.Name = "lblLinkName3"
        Me.lblLinkName3.Size = New System.Drawing.Size(698, 20)
        Me.lblLinkName3.TabIndex = 7
        Me.lblLinkName3.TabStop = True
        Me.lblLinkName3.Text = "Dal Segno: Master Template [0DX_TMPL_QV001_MAIN]"
        Me.lblLinkName3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkName3.Visible = False
        '
        'pnlLink2
        '
        Me.pnlLink2.BackColor = System.Drawing.Color.Lavender
        Me.pnlLink2.Controls.Add(Me.lblLinkTime2)
        Me.pnlLink2.Controls.Add(Me.lblLinkName2)
        Me.pnlLink2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLink2.Location = New System.Drawing.Point(0, 22)
        Me.pnlLink2.Name = "pnlLink2"
        Me.pnlLink2.Size = New System.Drawing.Size(713, 22)
        Me.pnlLink2.TabIndex = 18
        Me.pnlLink2.Visible = False
        '
        'lblLinkTime2
        '
        Me.lblLinkTime2.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLinkTime2.Location = New System.Drawing.Point(524, 0)
        Me.lblLinkTime2.Name = "lblLinkTime2"
        Me.lblLinkTime2.Size = New System.Drawing.Size(189, 22)
        Me.lblLinkTime2.TabIndex = 8
        Me.lblLinkTime2.Text = "Yesterday"
        Me.lblLinkTime2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkTime2.Visible = False
        '
        'lblLinkName2
        '
        Me.lblLinkName2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLinkName2.BackColor = System.Drawing.Color.Transparent
        Me.lblLinkName2.Location = New System.Drawing.Point(10, 0)
        Me.lblLinkName2.Name = "lblLinkName2"
        Me.lblLinkName2.Size = New System.Drawing.Size(697, 20)
        Me.lblLinkName2.TabIndex = 7
        Me.lblLinkName2.TabStop = True
        Me.lblLinkName2.Text = "Profitability South-East Asia 2004  [0CRM_PR_AS_0013] "
        Me.lblLinkName2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkName2.Visible = False
        '
        'pnlLinkLabel
        '
        Me.pnlLinkLabel.BackColor = System.Drawing.Color.White
        Me.pnlLinkLabel.Controls.Add(Me.lblLinkTime1)
        Me.pnlLinkLabel.Controls.Add(Me.lblLinkName1)
        Me.pnlLinkLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLinkLabel.Location = New System.Drawing.Point(0, 0)
        Me.pnlLinkLabel.Name = "pnlLinkLabel"
        Me.pnlLinkLabel.Size = New System.Drawing.Size(713, 22)
        Me.pnlLinkLabel.TabIndex = 11
        Me.pnlLinkLabel.Visible = False
        '
        'lblLinkTime1
        '
        Me.lblLinkTime1.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLinkTime1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLinkTime1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblLinkTime1.Location = New System.Drawing.Point(524, 0)
        Me.lblLinkTime1.Name = "lblLinkTime1"
        Me.lblLinkTime1.Size = New System.Drawing.Size(189, 22)
        Me.lblLinkTime1.TabIndex = 8
        Me.lblLinkTime1.Text = "Today"
        Me.lblLinkTime1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLinkTime1.Visible = False
        '
        'pnlHeaderLIne
        '
        Me.pnlHeaderLIne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeaderLIne.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlHeaderLIne.Controls.Add(Me.lblTime)
        Me.pnlHeaderLIne.Controls.Add(Me.lblName)
        Me.pnlHeaderLIne.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlHeaderLIne.Location = New System.Drawing.Point(3, 20)
        Me.pnlHeaderLIne.Name = "pnlHeaderLIne"
        Me.pnlHeaderLIne.Size = New System.Drawing.Size(695, 22)
        Me.pnlHeaderLIne.TabIndex = 17
        '
        'lblTime
        '
        Me.lblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTime.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.Color.White
        Me.lblTime.Location = New System.Drawing.Point(571, 0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(120, 22)
        Me.lblTime.TabIndex = 30050
        Me.lblTime.Text = "Time"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.SystemColors.Highlight
        Me.lblName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.White
        Me.lblName.Location = New System.Drawing.Point(0, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(695, 22)
        Me.lblName.TabIndex = 30030
        Me.lblName.Text = "  Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTopArea
        '
        Me.pnlTopArea.BackColor = System.Drawing.Color.White
        Me.pnlTopArea.Controls.Add(Me.pnlHorizontalLine)
        Me.pnlTopArea.Controls.Add(Me.pctBExWAD)
        Me.pnlTopArea.Controls.Add(Me.pctSAPLogo)
        Me.pnlTopArea.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopArea.Location = New System.Drawing.Point(13, 5)
        Me.pnlTopArea.Name = "pnlTopArea"
        Me.pnlTopArea.Size = New System.Drawing.Size(731, 50)
        Me.pnlTopArea.TabIndex = 11
        '
        'pnlHorizontalLine
        '
        Me.pnlHorizontalLine.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlHorizontalLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlHorizontalLine.Location = New System.Drawing.Point(0, 49)
        Me.pnlHorizontalLine.Name = "pnlHorizontalLine"
        Me.pnlHorizontalLine.Size = New System.Drawing.Size(731, 1)
        Me.pnlHorizontalLine.TabIndex = 16
        '
        'pctBExWAD
        '
        Me.pctBExWAD.BackColor = System.Drawing.Color.Transparent
        Me.pctBExWAD.Image = CType(resources.GetObject("pctBExWAD.Image"), System.Drawing.Image)
        Me.pctBExWAD.Location = New System.Drawing.Point(96, 5)
        Me.pctBExWAD.Name = "pctBExWAD"
        Me.pctBExWAD.Size = New System.Drawing.Size(381, 41)
        Me.pctBExWAD.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctBExWAD.TabIndex = 15
        Me.pctBExWAD.TabStop = False
        '
        'pctSAPLogo
        '
        Me.pctSAPLogo.Image = CType(resources.GetObject("pctSAPLogo.Image"), System.Drawing.Image)
        Me.pctSAPLogo.Location = New System.Drawing.Point(15, 5)
        Me.pctSAPLogo.Name = "pctSAPLogo"
        Me.pctSAPLogo.Size = New System.Drawing.Size(72, 35)
        Me.pctSAPLogo.TabIndex = 13
        Me.pctSAPLogo.TabStop = False
        '
        'pnlMiddleArea
        '
        Me.pnlMiddleArea.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMiddleArea.Controls.Add(Me.pnlBottomLine2)
        Me.pnlMiddleArea.Controls.Add(Me.linkNewBlank)
        Me.pnlMiddleArea.Controls.Add(Me.linkNewWithDialog)
        Me.pnlMiddleArea.Controls.Add(Me.linkOnlineHelp)
        Me.pnlMiddleArea.Controls.Add(Me.linkOpenTemplate)
        Me.pnlMiddleArea.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMiddleArea.Location = New System.Drawing.Point(13, 55)
        Me.pnlMiddleArea.Name = "pnlMiddleArea"
        Me.pnlMiddleArea.Size = New System.Drawing.Size(731, 69)
        Me.pnlMiddleArea.TabIndex = 12
        '
        'pnlBottomLine2
        '
        Me.pnlBottomLine2.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBottomLine2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomLine2.Location = New System.Drawing.Point(0, 68)
        Me.pnlBottomLine2.Name = "pnlBottomLine2"
        Me.pnlBottomLine2.Size = New System.Drawing.Size(731, 1)
        Me.pnlBottomLine2.TabIndex = 20015
        '
        'linkNewBlank
        '
        Me.linkNewBlank.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkNewBlank.Location = New System.Drawing.Point(13, 5)
        Me.linkNewBlank.Name = "linkNewBlank"
        Me.linkNewBlank.Size = New System.Drawing.Size(344, 20)
        Me.linkNewBlank.TabIndex = 20014
        Me.linkNewBlank.TabStop = True
        Me.linkNewBlank.Text = "Create New Blank Web Template"
        Me.linkNewBlank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'linkNewWithDialog
        '
        Me.linkNewWithDialog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkNewWithDialog.Location = New System.Drawing.Point(13, 25)
        Me.linkNewWithDialog.Name = "linkNewWithDialog"
        Me.linkNewWithDialog.Size = New System.Drawing.Size(344, 20)
        Me.linkNewWithDialog.TabIndex = 20014
        Me.linkNewWithDialog.TabStop = True
        Me.linkNewWithDialog.Text = "New Web Template with Pattern Wizard..."
        Me.linkNewWithDialog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'linkOnlineHelp
        '
        Me.linkOnlineHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkOnlineHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkOnlineHelp.Location = New System.Drawing.Point(404, 45)
        Me.linkOnlineHelp.Name = "linkOnlineHelp"
        Me.linkOnlineHelp.Size = New System.Drawing.Size(316, 18)
        Me.linkOnlineHelp.TabIndex = 20014
        Me.linkOnlineHelp.TabStop = True
        Me.linkOnlineHelp.Text = "Start Online Help"
        Me.linkOnlineHelp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'linkOpenTemplate
        '
        Me.linkOpenTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkOpenTemplate.Location = New System.Drawing.Point(13, 45)
        Me.linkOpenTemplate.Name = "linkOpenTemplate"
        Me.linkOpenTemplate.Size = New System.Drawing.Size(345, 18)
        Me.linkOpenTemplate.TabIndex = 20014
        Me.linkOpenTemplate.TabStop = True
        Me.linkOpenTemplate.Text = "Open Existing Web Template..."
        Me.linkOpenTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnWizard
        '
        Me.btnWizard.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnWizard.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnWizard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnWizard.IsMouseDown = False
        Me.btnWizard.Location = New System.Drawing.Point(393, 40)
        Me.btnWizard.Name = "btnWizard"
        Me.btnWizard.Size = New System.Drawing.Size(90, 24)
        Me.btnWizard.TabIndex = 20012
        Me.btnWizard.Text = "New..."
        Me.btnWizard.UseVisualStyle = False
        '
        'btnCreate
        '
        Me.btnCreate.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCreate.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCreate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCreate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreate.IsMouseDown = False
        Me.btnCreate.Location = New System.Drawing.Point(80, 65)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Size = New System.Drawing.Size(220, 24)
        Me.btnCreate.TabIndex = 20010
        Me.btnCreate.Text = "Create new Web template"
        Me.btnCreate.UseVisualStyle = False
        '
        'btnHelp
        '
        Me.btnHelp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnHelp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.IsMouseDown = False
        Me.btnHelp.Location = New System.Drawing.Point(484, 67)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(220, 24)
        Me.btnHelp.TabIndex = 20020
        Me.btnHelp.Text = "Start online help"
        Me.btnHelp.UseVisualStyle = False
        '
        'grpPattern
        '
        Me.grpPattern.BackColor = System.Drawing.SystemColors.Window
        Me.grpPattern.Controls.Add(Me.btnWizard)
        Me.grpPattern.Controls.Add(Me.btnCreate)
        Me.grpPattern.Controls.Add(Me.btnHelp)
        Me.grpPattern.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpPattern.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpPattern.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPattern.Location = New System.Drawing.Point(6, 305)
        Me.grpPattern.Name = "grpPattern"
        Me.grpPattern.Size = New System.Drawing.Size(719, 136)
        Me.grpPattern.TabIndex = 30010
        Me.grpPattern.TabStop = False
        Me.grpPattern.Text = "Open one of your favourite patterns and templates"
        Me.grpPattern.Visible = False
        '
        'grpRecent
        '
        Me.grpRecent.BackColor = System.Drawing.SystemColors.Window
        Me.grpRecent.Controls.Add(Me.pnlHistory)
        Me.grpRecent.Controls.Add(Me.pnlHeaderLIne)
        Me.grpRecent.Controls.Add(Me.lblInfoLabel)
        Me.grpRecent.Controls.Add(Me.pnlHeader)
        Me.grpRecent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpRecent.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpRecent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpRecent.Location = New System.Drawing.Point(6, 0)
        Me.grpRecent.Name = "grpRecent"
        Me.grpRecent.Size = New System.Drawing.Size(719, 297)
        Me.grpRecent.TabIndex = 30010
        Me.grpRecent.TabStop = False
        Me.grpRecent.Tag = System.Drawing.Color.Black
        Me.grpRecent.Text = "Open recent Web template"
        '
        'lblInfoLabel
        '
        Me.lblInfoLabel.Location = New System.Drawing.Point(2, 20)
        Me.lblInfoLabel.Name = "lblInfoLabel"
        Me.lblInfoLabel.Size = New System.Drawing.Size(100, 20)
        Me.lblInfoLabel.TabIndex = 30020
        Me.lblInfoLabel.TabStop = True
        Me.lblInfoLabel.Text = "List"
        Me.lblInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlHeader.Location = New System.Drawing.Point(3, 20)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(709, 22)
        Me.pnlHeader.TabIndex = 80061
        '
        'pnlSelectionHost
        '
        Me.pnlSelectionHost.Controls.Add(Me.grpRecent)
        Me.pnlSelectionHost.Controls.Add(Me.Splitter)
        Me.pnlSelectionHost.Controls.Add(Me.grpPattern)
        Me.pnlSelectionHost.Controls.Add(Me.pnlSelectionHostLeft)
        Me.pnlSelectionHost.Controls.Add(Me.pnlSelectionHostRight)
        Me.pnlSelectionHost.Controls.Add(Me.pnlSelectionHostBottom)
        Me.pnlSelectionHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSelectionHost.Location = New System.Drawing.Point(13, 124)
        Me.pnlSelectionHost.Name = "pnlSelectionHost"
        Me.pnlSelectionHost.Size = New System.Drawing.Size(731, 447)
        Me.pnlSelectionHost.TabIndex = 30000
        '
        'Splitter
        '
        Me.Splitter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter.Location = New System.Drawing.Point(6, 297)
        Me.Splitter.Name = "Splitter"
        Me.Splitter.Size = New System.Drawing.Size(719, 8)
        Me.Splitter.TabIndex = 80010
        Me.Splitter.TabStop = False
        Me.Splitter.Visible = False
        '
        'pnlSelectionHostLeft
        '
        Me.pnlSelectionHostLeft.BackColor = System.Drawing.Color.White
        Me.pnlSelectionHostLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSelectionHostLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlSelectionHostLeft.Name = "pnlSelectionHostLeft"
        Me.pnlSelectionHostLeft.Size = New System.Drawing.Size(6, 441)
        Me.pnlSelectionHostLeft.TabIndex = 196
        '
        'pnlSelectionHostRight
        '
        Me.pnlSelectionHostRight.BackColor = System.Drawing.Color.White
        Me.pnlSelectionHostRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSelectionHostRight.Location = New System.Drawing.Point(725, 0)
        Me.pnlSelectionHostRight.Name = "pnlSelectionHostRight"
        Me.pnlSelectionHostRight.Size = New System.Drawing.Size(6, 441)
        Me.pnlSelectionHostRight.TabIndex = 196
        '
        'pnlSelectionHostBottom
        '
        Me.pnlSelectionHostBottom.BackColor = System.Drawing.Color.White
        Me.pnlSelectionHostBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSelectionHostBottom.Location = New System.Drawing.Point(0, 441)
        Me.pnlSelectionHostBottom.Name = "pnlSelectionHostBottom"
        Me.pnlSelectionHostBottom.Size = New System.Drawing.Size(731, 6)
        Me.pnlSelectionHostBottom.TabIndex = 195
        '
        'pnlLeftLine
        '
        Me.pnlLeftLine.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlLeftLine.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftLine.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftLine.Name = "pnlLeftLine"
        Me.pnlLeftLine.Size = New System.Drawing.Size(13, 571)
        Me.pnlLeftLine.TabIndex = 80030
        '
        'pnlRightLine
        '
        Me.pnlRightLine.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlRightLine.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightLine.Location = New System.Drawing.Point(744, 0)
        Me.pnlRightLine.Name = "pnlRightLine"
        Me.pnlRightLine.Size = New System.Drawing.Size(5, 571)
        Me.pnlRightLine.TabIndex = 80040
        '
        'pnlBottomLine
        '
        Me.pnlBottomLine.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBottomLine.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomLine.Location = New System.Drawing.Point(13, 566)
        Me.pnlBottomLine.Name = "pnlBottomLine"
        Me.pnlBottomLine.Size = New System.Drawing.Size(731, 5)
        Me.pnlBottomLine.TabIndex = 80050
        '
        'pnlTopLine
        '
        Me.pnlTopLine.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlTopLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopLine.Location = New System.Drawing.Point(13, 0)
        Me.pnlTopLine.Name = "pnlTopLine"
        Me.pnlTopLine.Size = New System.Drawing.Size(731, 5)
        Me.pnlTopLine.TabIndex = 80060
        '
        'lblAccPause
        '
        Me.lblAccPause.Location = New System.Drawing.Point(23, 67)
        Me.lblAccPause.Name = "lblAccPause"
        Me.lblAccPause.Size = New System.Drawing.Size(1, 1)
        Me.lblAccPause.TabIndex = 20009
        Me.lblAccPause.TabStop = True
        Me.lblAccPause.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WADfrmMDIInitialSelection
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(749, 571)
        Me.Controls.Add(Me.pnlBottomLine)
        Me.Controls.Add(Me.pnlSelectionHost)
        Me.Controls.Add(Me.lblAccPause)
        Me.Controls.Add(Me.pnlMiddleArea)
        Me.Controls.Add(Me.pnlTopArea)
        Me.Controls.Add(Me.pnlTopLine)
        Me.Controls.Add(Me.pnlRightLine)
        Me.Controls.Add(Me.pnlLeftLine)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WADfrmMDIInitialSelection"
        Me.Text = "Select Template "
        Me.pnlHistory.ResumeLayout(False)
        Me.pnlLink3.ResumeLayout(False)
        Me.pnlLink2.ResumeLayout(False)
        Me.pnlLinkLabel.ResumeLayout(False)
        Me.pnlHeaderLIne.ResumeLayout(False)
        Me.pnlTopArea.ResumeLayout(False)
        Me.pnlMiddleArea.ResumeLayout(False)
        Me.grpPattern.ResumeLayout(False)
        Me.grpRecent.ResumeLayout(False)
        Me.pnlSelectionHost.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
