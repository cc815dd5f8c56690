Imports com.sap.bi.et.wad.ui

Partial Class WADctlItemGeneralProperties
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents txtName As Forms.TextBox
    Friend WithEvents lblName As Forms.Label
    Friend WithEvents btnChangeDP As Forms.Button
    Friend WithEvents lblType As Forms.Label
    Friend WithEvents picIcon As Forms.PictureBox
    Friend WithEvents lblDescription As Forms.Label
    Friend WithEvents grpDP As Forms.GroupBox
    Friend WithEvents lblLibItemText As Forms.Label
    Friend WithEvents grpLib As Forms.GroupBox
    Friend WithEvents lblQVText As Forms.Label
    Friend WithEvents btnRenameItem As Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctlDPAssignment As  _
        WADctlWADDPAssignmentComboNewButton
    Friend WithEvents btnChangeLibItem As Forms.Button
    Friend WithEvents lblDataProviderTechnicalName As Forms.Label
    Friend WithEvents pnlItemNameType As Forms.Panel
    Friend WithEvents btnCustomEditor As Forms.Button
    Friend WithEvents btnSaveAsItem As Forms.Button
    Friend WithEvents lblLibItemTechname As Forms.TextBox
    Friend WithEvents pnlDataProvider As Forms.Panel
    Friend WithEvents grpDataProviderAssignment As Forms.GroupBox
    Friend WithEvents pnlBorder As Forms.Panel
    Friend WithEvents pnlDataProviderAssignment As Forms.Panel
    Friend WithEvents pnlItemInformation As Forms.Panel
    Friend WithEvents pnlReusableWebItem As Forms.Panel
    Friend WithEvents pnlBorder4 As Forms.Panel
    Friend WithEvents pnlBorder3 As Forms.Panel
    Friend WithEvents pnlContent As Forms.Panel
    Friend WithEvents pnlMainDataProviderAssignment As Forms.Panel
    Friend WithEvents pnlMainNoProperties As Forms.Panel
    Friend WithEvents pnlMainDataProvider As Forms.Panel
    Friend WithEvents pnlMainReusableWebItem As Forms.Panel
    Friend WithEvents pnlMainItemInformation As Forms.Panel
    Friend WithEvents pnlBorderDP As Forms.Panel
    Friend WithEvents pnlBordernoProp As Forms.Panel
    Friend WithEvents lblNoProp As Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADctlItemGeneralProperties))
        Me.txtName = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.lblName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnChangeDP = New com.sap.bi.et.wad.ui.Forms.Button
        Me.ctlDPAssignment = New WADctlWADDPAssignmentComboNewButton
        Me.lblType = New com.sap.bi.et.wad.ui.Forms.Label
        Me.picIcon = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.lblDescription = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblQVText = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblDataProviderTechnicalName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.grpDP = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.btnRenameItem = New com.sap.bi.et.wad.ui.Forms.Button
        Me.lblLibItemTechname = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.lblLibItemText = New com.sap.bi.et.wad.ui.Forms.Label
        Me.grpLib = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.btnChangeLibItem = New com.sap.bi.et.wad.ui.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnCustomEditor = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnSaveAsItem = New com.sap.bi.et.wad.ui.Forms.Button
        Me.pnlItemNameType = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlDataProviderAssignment = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.grpDataProviderAssignment = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.pnlBorder = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlItemInformation = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlBorder4 = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlReusableWebItem = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlBorder3 = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlDataProvider = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlBorderDP = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlContent = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlMainItemInformation = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlMainReusableWebItem = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlMainDataProvider = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlMainDataProviderAssignment = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlMainNoProperties = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlBordernoProp = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.lblNoProp = New com.sap.bi.et.wad.ui.Forms.Label
        Me.grpDP.SuspendLayout()
        Me.grpLib.SuspendLayout()
        Me.pnlItemNameType.SuspendLayout()
        Me.pnlDataProviderAssignment.SuspendLayout()
        Me.grpDataProviderAssignment.SuspendLayout()
        Me.pnlItemInformation.SuspendLayout()
        Me.pnlReusableWebItem.SuspendLayout()
        Me.pnlDataProvider.SuspendLayout()
        Me.pnlContent.SuspendLayout()
        Me.pnlMainItemInformation.SuspendLayout()
        Me.pnlMainReusableWebItem.SuspendLayout()
        Me.pnlMainDataProvider.SuspendLayout()
        Me.pnlMainDataProviderAssignment.SuspendLayout()
        Me.pnlMainNoProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtName.Location = New System.Drawing.Point(64, 24)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(155, 20)
        Me.txtName.TabIndex = 101
        Me.txtName.Text = ""
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 24)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(64, 16)
        Me.lblName.TabIndex = 102
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnChangeDP
        '
        Me.btnChangeDP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeDP.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.btnChangeDP.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnChangeDP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeDP.IsMouseDown = False
        Me.btnChangeDP.Location = New System.Drawing.Point(220, 20)
        Me.btnChangeDP.Name = "btnChangeDP"
        Me.btnChangeDP.Size = New System.Drawing.Size(24, 20)
        Me.btnChangeDP.TabIndex = 104
        Me.ToolTip1.SetToolTip(Me.btnChangeDP, "Maintain Data provider")
        Me.btnChangeDP.UseVisualStyle = True
        '
        'ctlDPAssignment
        '
        Me.ctlDPAssignment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDPAssignment.Location = New System.Drawing.Point(5, 20)
        Me.ctlDPAssignment.Name = "ctlDPAssignment"
        Me.ctlDPAssignment.Size = New System.Drawing.Size(240, 20)
        Me.ctlDPAssignment.TabIndex = 105
        '
        'lblType
        '
        Me.lblType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblType.Location = New System.Drawing.Point(26, 2)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(190, 18)
        Me.lblType.TabIndex = 107
        Me.lblType.Text = "AnalysisItem"
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblType.Visible = False
        '
        'picIcon
        '
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(2, 2)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(18, 18)
        Me.picIcon.TabIndex = 108
        Me.picIcon.TabStop = False
        Me.picIcon.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Location = New System.Drawing.Point(0, 48)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(250, 24)
        Me.lblDescription.TabIndex = 110
        Me.lblDescription.Text = "SupaDupa Analysisitem displaying the relevant bla bla"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblQVText
        '
        Me.lblQVText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblQVText.Location = New System.Drawing.Point(5, 20)
        Me.lblQVText.Name = "lblQVText"
        Me.lblQVText.Size = New System.Drawing.Size(215, 20)
        Me.lblQVText.TabIndex = 111
        Me.lblQVText.Text = "QueryView: 0QV_DEMOMYPAGE"
        Me.lblQVText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDataProviderTechnicalName
        '
        Me.lblDataProviderTechnicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDataProviderTechnicalName.Location = New System.Drawing.Point(5, 40)
        Me.lblDataProviderTechnicalName.Name = "lblDataProviderTechnicalName"
        Me.lblDataProviderTechnicalName.Size = New System.Drawing.Size(240, 20)
        Me.lblDataProviderTechnicalName.TabIndex = 112
        Me.lblDataProviderTechnicalName.Text = "dpText"
        Me.lblDataProviderTechnicalName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDP
        '
        Me.grpDP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDP.Controls.Add(Me.lblQVText)
        Me.grpDP.Controls.Add(Me.lblDataProviderTechnicalName)
        Me.grpDP.Controls.Add(Me.btnChangeDP)
        Me.grpDP.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDP.Location = New System.Drawing.Point(5, 10)
        Me.grpDP.Name = "grpDP"
        Me.grpDP.Size = New System.Drawing.Size(250, 65)
        Me.grpDP.TabIndex = 113
        Me.grpDP.TabStop = False
        Me.grpDP.Text = "Data provider DP_2"
        '
        'btnRenameItem
        '
        Me.btnRenameItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRenameItem.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.btnRenameItem.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnRenameItem.Image = CType(resources.GetObject("btnRenameItem.Image"), System.Drawing.Image)
        Me.btnRenameItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRenameItem.IsMouseDown = False
        Me.btnRenameItem.Location = New System.Drawing.Point(219, 24)
        Me.btnRenameItem.Name = "btnRenameItem"
        Me.btnRenameItem.Size = New System.Drawing.Size(30, 20)
        Me.btnRenameItem.TabIndex = 114
        Me.ToolTip1.SetToolTip(Me.btnRenameItem, "Rename Item")
        Me.btnRenameItem.UseVisualStyle = False
        '
        'lblLibItemTechname
        '
        Me.lblLibItemTechname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLibItemTechname.BackColor = System.Drawing.SystemColors.Window
        Me.lblLibItemTechname.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblLibItemTechname.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.lblLibItemTechname.Location = New System.Drawing.Point(7, 20)
        Me.lblLibItemTechname.Name = "lblLibItemTechname"
        Me.lblLibItemTechname.ReadOnly = True
        Me.lblLibItemTechname.Size = New System.Drawing.Size(213, 13)
        Me.lblLibItemTechname.TabIndex = 115
        Me.lblLibItemTechname.Text = "MYLIBITEM"
        '
        'lblLibItemText
        '
        Me.lblLibItemText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLibItemText.Location = New System.Drawing.Point(5, 40)
        Me.lblLibItemText.Name = "lblLibItemText"
        Me.lblLibItemText.Size = New System.Drawing.Size(240, 16)
        Me.lblLibItemText.TabIndex = 117
        Me.lblLibItemText.Text = "My First Libitemgun"
        Me.lblLibItemText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpLib
        '
        Me.grpLib.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLib.Controls.Add(Me.btnChangeLibItem)
        Me.grpLib.Controls.Add(Me.lblLibItemTechname)
        Me.grpLib.Controls.Add(Me.lblLibItemText)
        Me.grpLib.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpLib.Location = New System.Drawing.Point(5, 10)
        Me.grpLib.Name = "grpLib"
        Me.grpLib.Size = New System.Drawing.Size(250, 65)
        Me.grpLib.TabIndex = 118
        Me.grpLib.TabStop = False
        Me.grpLib.Text = "based on Web Item"
        '
        'btnChangeLibItem
        '
        Me.btnChangeLibItem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeLibItem.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.btnChangeLibItem.BackColor = System.Drawing.SystemColors.Window
        Me.btnChangeLibItem.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnChangeLibItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLibItem.IsMouseDown = False
        Me.btnChangeLibItem.Location = New System.Drawing.Point(220, 15)
        Me.btnChangeLibItem.Name = "btnChangeLibItem"
        Me.btnChangeLibItem.Size = New System.Drawing.Size(24, 20)
        Me.btnChangeLibItem.TabIndex = 119
        Me.ToolTip1.SetToolTip(Me.btnChangeLibItem, "Maintain Data provider")
        Me.btnChangeLibItem.UseVisualStyle = True
        Me.btnChangeLibItem.Visible = False
        '
        'btnCustomEditor
        '
        Me.btnCustomEditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCustomEditor.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.btnCustomEditor.BackColor = System.Drawing.SystemColors.Window
        Me.btnCustomEditor.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCustomEditor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCustomEditor.IsMouseDown = False
        Me.btnCustomEditor.Location = New System.Drawing.Point(220, 2)
        Me.btnCustomEditor.Name = "btnCustomEditor"
        Me.btnCustomEditor.Size = New System.Drawing.Size(24, 20)
        Me.btnCustomEditor.TabIndex = 121
        Me.ToolTip1.SetToolTip(Me.btnCustomEditor, "Maintain Item")
        Me.btnCustomEditor.UseVisualStyle = True
        Me.btnCustomEditor.Visible = False
        '
        'btnSaveAsItem
        '
        Me.btnSaveAsItem.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnSaveAsItem.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnSaveAsItem.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSaveAsItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveAsItem.IsMouseDown = False
        Me.btnSaveAsItem.Location = New System.Drawing.Point(5, 285)
        Me.btnSaveAsItem.Name = "btnSaveAsItem"
        Me.btnSaveAsItem.Size = New System.Drawing.Size(192, 20)
        Me.btnSaveAsItem.TabIndex = 122
        Me.btnSaveAsItem.Text = "Save as reusable Web item"
        Me.ToolTip1.SetToolTip(Me.btnSaveAsItem, "Save as reusable Web Item")
        Me.btnSaveAsItem.UseVisualStyle = False
        Me.btnSaveAsItem.Visible = False
        '
        'pnlItemNameType
        '
        Me.pnlItemNameType.BackColor = System.Drawing.SystemColors.Window
        Me.pnlItemNameType.Controls.Add(Me.lblType)
        Me.pnlItemNameType.Controls.Add(Me.picIcon)
        Me.pnlItemNameType.Controls.Add(Me.txtName)
        Me.pnlItemNameType.Controls.Add(Me.btnRenameItem)
        Me.pnlItemNameType.Controls.Add(Me.lblName)
        Me.pnlItemNameType.Controls.Add(Me.lblDescription)
        Me.pnlItemNameType.Controls.Add(Me.btnCustomEditor)
        Me.pnlItemNameType.Location = New System.Drawing.Point(5, 10)
        Me.pnlItemNameType.Name = "pnlItemNameType"
        Me.pnlItemNameType.Size = New System.Drawing.Size(250, 24)
        Me.pnlItemNameType.TabIndex = 119
        Me.pnlItemNameType.Visible = False
        '
        'pnlDataProviderAssignment
        '
        Me.pnlDataProviderAssignment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataProviderAssignment.BackColor = System.Drawing.SystemColors.Window
        Me.pnlDataProviderAssignment.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDataProviderAssignment.Controls.Add(Me.grpDataProviderAssignment)
        Me.pnlDataProviderAssignment.Controls.Add(Me.pnlBorder)
        Me.pnlDataProviderAssignment.Location = New System.Drawing.Point(0, 5)
        Me.pnlDataProviderAssignment.Name = "pnlDataProviderAssignment"
        Me.pnlDataProviderAssignment.Size = New System.Drawing.Size(260, 60)
        Me.pnlDataProviderAssignment.TabIndex = 120
        '
        'grpDataProviderAssignment
        '
        Me.grpDataProviderAssignment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDataProviderAssignment.Controls.Add(Me.ctlDPAssignment)
        Me.grpDataProviderAssignment.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDataProviderAssignment.Location = New System.Drawing.Point(5, 10)
        Me.grpDataProviderAssignment.Name = "grpDataProviderAssignment"
        Me.grpDataProviderAssignment.Size = New System.Drawing.Size(250, 44)
        Me.grpDataProviderAssignment.TabIndex = 107
        Me.grpDataProviderAssignment.TabStop = False
        Me.grpDataProviderAssignment.Text = "Data Provider Assignment"
        '
        'pnlBorder
        '
        Me.pnlBorder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBorder.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBorder.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorder.Name = "pnlBorder"
        Me.pnlBorder.Size = New System.Drawing.Size(320, 5)
        Me.pnlBorder.TabIndex = 126
        '
        'pnlItemInformation
        '
        Me.pnlItemInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlItemInformation.BackColor = System.Drawing.SystemColors.Window
        Me.pnlItemInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlItemInformation.Controls.Add(Me.pnlItemNameType)
        Me.pnlItemInformation.Controls.Add(Me.pnlBorder4)
        Me.pnlItemInformation.Location = New System.Drawing.Point(0, 5)
        Me.pnlItemInformation.Name = "pnlItemInformation"
        Me.pnlItemInformation.Size = New System.Drawing.Size(260, 40)
        Me.pnlItemInformation.TabIndex = 1
        '
        'pnlBorder4
        '
        Me.pnlBorder4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBorder4.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBorder4.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorder4.Name = "pnlBorder4"
        Me.pnlBorder4.Size = New System.Drawing.Size(320, 5)
        Me.pnlBorder4.TabIndex = 126
        '
        'pnlReusableWebItem
        '
        Me.pnlReusableWebItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlReusableWebItem.BackColor = System.Drawing.SystemColors.Window
        Me.pnlReusableWebItem.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlReusableWebItem.Controls.Add(Me.grpLib)
        Me.pnlReusableWebItem.Controls.Add(Me.pnlBorder3)
        Me.pnlReusableWebItem.Location = New System.Drawing.Point(0, 5)
        Me.pnlReusableWebItem.Name = "pnlReusableWebItem"
        Me.pnlReusableWebItem.Size = New System.Drawing.Size(260, 80)
        Me.pnlReusableWebItem.TabIndex = 124
        '
        'pnlBorder3
        '
        Me.pnlBorder3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBorder3.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBorder3.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorder3.Name = "pnlBorder3"
        Me.pnlBorder3.Size = New System.Drawing.Size(320, 5)
        Me.pnlBorder3.TabIndex = 126
        '
        'pnlDataProvider
        '
        Me.pnlDataProvider.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDataProvider.BackColor = System.Drawing.SystemColors.Window
        Me.pnlDataProvider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlDataProvider.Controls.Add(Me.grpDP)
        Me.pnlDataProvider.Controls.Add(Me.pnlBorderDP)
        Me.pnlDataProvider.Location = New System.Drawing.Point(0, 5)
        Me.pnlDataProvider.Name = "pnlDataProvider"
        Me.pnlDataProvider.Size = New System.Drawing.Size(260, 80)
        Me.pnlDataProvider.TabIndex = 125
        '
        'pnlBorderDP
        '
        Me.pnlBorderDP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBorderDP.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBorderDP.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorderDP.Name = "pnlBorderDP"
        Me.pnlBorderDP.Size = New System.Drawing.Size(320, 5)
        Me.pnlBorderDP.TabIndex = 126
        '
        'pnlContent
        '
        Me.pnlContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlContent.BackColor = System.Drawing.SystemColors.Window
        Me.pnlContent.Controls.Add(Me.pnlMainItemInformation)
        Me.pnlContent.Controls.Add(Me.pnlMainReusableWebItem)
        Me.pnlContent.Controls.Add(Me.pnlMainDataProvider)
        Me.pnlContent.Controls.Add(Me.pnlMainDataProviderAssignment)
        Me.pnlContent.Controls.Add(Me.pnlMainNoProperties)
        Me.pnlContent.Controls.Add(Me.btnSaveAsItem)
        Me.pnlContent.Location = New System.Drawing.Point(5, 5)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(260, 350)
        Me.pnlContent.TabIndex = 127
        '
        'pnlMainItemInformation
        '
        Me.pnlMainItemInformation.Controls.Add(Me.pnlItemInformation)
        Me.pnlMainItemInformation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMainItemInformation.Location = New System.Drawing.Point(0, 275)
        Me.pnlMainItemInformation.Name = "pnlMainItemInformation"
        Me.pnlMainItemInformation.Size = New System.Drawing.Size(260, 45)
        Me.pnlMainItemInformation.TabIndex = 130
        '
        'pnlMainReusableWebItem
        '
        Me.pnlMainReusableWebItem.Controls.Add(Me.pnlReusableWebItem)
        Me.pnlMainReusableWebItem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMainReusableWebItem.Location = New System.Drawing.Point(0, 190)
        Me.pnlMainReusableWebItem.Name = "pnlMainReusableWebItem"
        Me.pnlMainReusableWebItem.Size = New System.Drawing.Size(260, 85)
        Me.pnlMainReusableWebItem.TabIndex = 129
        '
        'pnlMainDataProvider
        '
        Me.pnlMainDataProvider.Controls.Add(Me.pnlDataProvider)
        Me.pnlMainDataProvider.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMainDataProvider.Location = New System.Drawing.Point(0, 105)
        Me.pnlMainDataProvider.Name = "pnlMainDataProvider"
        Me.pnlMainDataProvider.Size = New System.Drawing.Size(260, 85)
        Me.pnlMainDataProvider.TabIndex = 128
        '
        'pnlMainDataProviderAssignment
        '
        Me.pnlMainDataProviderAssignment.Controls.Add(Me.pnlDataProviderAssignment)
        Me.pnlMainDataProviderAssignment.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMainDataProviderAssignment.Location = New System.Drawing.Point(0, 40)
        Me.pnlMainDataProviderAssignment.Name = "pnlMainDataProviderAssignment"
        Me.pnlMainDataProviderAssignment.Size = New System.Drawing.Size(260, 65)
        Me.pnlMainDataProviderAssignment.TabIndex = 127
        '
        'pnlMainNoProperties
        '
        Me.pnlMainNoProperties.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMainNoProperties.Controls.Add(Me.pnlBordernoProp)
        Me.pnlMainNoProperties.Controls.Add(Me.lblNoProp)
        Me.pnlMainNoProperties.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMainNoProperties.Location = New System.Drawing.Point(0, 0)
        Me.pnlMainNoProperties.Name = "pnlMainNoProperties"
        Me.pnlMainNoProperties.Size = New System.Drawing.Size(260, 40)
        Me.pnlMainNoProperties.TabIndex = 126
        '
        'pnlBordernoProp
        '
        Me.pnlBordernoProp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBordernoProp.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBordernoProp.Location = New System.Drawing.Point(0, 0)
        Me.pnlBordernoProp.Name = "pnlBordernoProp"
        Me.pnlBordernoProp.Size = New System.Drawing.Size(318, 5)
        Me.pnlBordernoProp.TabIndex = 126
        '
        'lblNoProp
        '
        Me.lblNoProp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoProp.Location = New System.Drawing.Point(10, 10)
        Me.lblNoProp.Name = "lblNoProp"
        Me.lblNoProp.Size = New System.Drawing.Size(238, 25)
        Me.lblNoProp.TabIndex = 111
        Me.lblNoProp.Text = "No General Properties"
        Me.lblNoProp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WADctlItemGeneralProperties
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlContent)
        Me.Name = "WADctlItemGeneralProperties"
        Me.Size = New System.Drawing.Size(275, 360)
        Me.grpDP.ResumeLayout(False)
        Me.grpLib.ResumeLayout(False)
        Me.pnlItemNameType.ResumeLayout(False)
        Me.pnlDataProviderAssignment.ResumeLayout(False)
        Me.grpDataProviderAssignment.ResumeLayout(False)
        Me.pnlItemInformation.ResumeLayout(False)
        Me.pnlReusableWebItem.ResumeLayout(False)
        Me.pnlDataProvider.ResumeLayout(False)
        Me.pnlContent.ResumeLayout(False)
        Me.pnlMainItemInformation.ResumeLayout(False)
        Me.pnlMainReusableWebItem.ResumeLayout(False)
        Me.pnlMainDataProvider.ResumeLayout(False)
        Me.pnlMainDataProviderAssignment.ResumeLayout(False)
        Me.pnlMainNoProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
