Option Strict Off
Option Explicit On

Imports com.sap.bi.et.common.BExControls

Partial Friend Class WADdlgSettings
#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        ' Required by the Windows Form Designer
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgSettings))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CheckBox2 = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.tbcTab = New com.sap.bi.et.wad.ui.Forms.TabControl()
        Me.tpgDirs = New com.sap.bi.et.wad.ui.Forms.TabPage()
        Me.fraPaths = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.txtMimeMountPoint = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.lblMimeMountPoint = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.cmdHTMLEditorPath = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.cmdFilePath = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.edtHTMLEditorPath = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.edtTmplFilePath = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.lblHTMLEditorPath = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblTmplFilePath = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.btnMimeMountPoint = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.lblMDHelpPrefix = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.tpgDocBehaviour = New com.sap.bi.et.wad.ui.Forms.TabPage()
        Me.fraGeneral = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.cmdStylesheet = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.edtStylesheet = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.lblStylesheet = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblRTLPerefenceHTML = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.cmbRTLPreferenceHTML = New com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown()
        Me.Label1 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.txtNewTemplateDefaultStyle = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.chkNewTemplateSkipNewDialog = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.CheckBox1 = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.ComboBox1 = New com.sap.bi.et.wad.ui.Forms.ComboBox()
        Me.CheckedListBox1 = New com.sap.bi.et.wad.ui.Forms.CheckedListBox()
        Me.tpgToolsOptions = New com.sap.bi.et.wad.ui.Forms.TabPage()
        Me.chkShowInitialLayoutSelection = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkShortNameProposals = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkCollectionsStableIndex = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkArrangeDocument = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkCorrectKeyWords = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.tpgMetaDataVersion = New com.sap.bi.et.wad.ui.Forms.TabPage()
        Me.txtMetadataVersion = New com.sap.bi.et.wad.ui.Forms.ComboBox()
        Me.Label2 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.tpgExpert = New com.sap.bi.et.wad.ui.Forms.TabPage()
        Me.txtTechNameKeyDisplayMode = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.chkTechMode = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkExpertDebug = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkExpertExpert = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkShowHiddenTagsMsg = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.cmbRTLPreferenceUI = New com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown()
        Me.lblRTLPreferenceUI = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.cmbVisualSTyle = New com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown()
        Me.chkFewerTooltips = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.chkThemedDisplay = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.grpDirectories = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.edtBrowserPath = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.lblBrowserPath = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.cmdBrowserPath = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.lblWADMDDir = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.Label3 = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.txtMDHelpPrefix = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.btnDownloadMD = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.lblMetaData = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblTraceLevel = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.cmbTrace = New com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown()
        Me.lblHTMLDoc = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.cmbHTMLHelpPattern = New com.sap.bi.et.wad.ui.Forms.ComboBox()
        Me.txtWADMDDir = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.lblApplicationTune = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.txtErrorUpdateWaitTime = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.chbPathSave = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.fraURL = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.cmdOK = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.cmdCancel = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.fraTechNamePrefix = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.grpDocumentation = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.grpMetadata = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.grpMessages = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.tbcTab.SuspendLayout()
        Me.tpgDirs.SuspendLayout()
        Me.fraPaths.SuspendLayout()
        Me.tpgDocBehaviour.SuspendLayout()
        Me.fraGeneral.SuspendLayout()
        Me.tpgToolsOptions.SuspendLayout()
        Me.tpgMetaDataVersion.SuspendLayout()
        Me.tpgExpert.SuspendLayout()
        Me.grpDirectories.SuspendLayout()
        Me.grpDocumentation.SuspendLayout()
        Me.grpMetadata.SuspendLayout()
        Me.grpMessages.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox2
        '
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(216, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(184, 24)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Pure SAP-Metadata"
        Me.ToolTip1.SetToolTip(Me.CheckBox2, "Ignores Customer Modifications")
        Me.CheckBox2.Visible = False
        '
        'tbcTab
        '
        Me.tbcTab.Controls.Add(Me.tpgDirs)
        Me.tbcTab.Controls.Add(Me.tpgDocBehaviour)
        Me.tbcTab.Controls.Add(Me.tpgToolsOptions)
        Me.tbcTab.Controls.Add(Me.tpgMetaDataVersion)
        Me.tbcTab.Controls.Add(Me.tpgExpert)
        Me.tbcTab.Location = New System.Drawing.Point(40, 335)
        Me.tbcTab.Name = "tbcTab"
        Me.tbcTab.SelectedIndex = 0
        Me.tbcTab.Size = New System.Drawing.Size(589, 360)
        Me.tbcTab.TabIndex = 5
        Me.tbcTab.Visible = False
        '
        'tpgDirs
        '
        Me.tpgDirs.Controls.Add(Me.fraPaths)
        Me.tpgDirs.Location = New System.Drawing.Point(4, 22)
        Me.tpgDirs.Name = "tpgDirs"
        Me.tpgDirs.Size = New System.Drawing.Size(581, 334)
        Me.tpgDirs.TabIndex = 0
        Me.tpgDirs.Text = "Directories"
        '
        'fraPaths
        '
        Me.fraPaths.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraPaths.BackColor = System.Drawing.SystemColors.Control
        Me.fraPaths.Controls.Add(Me.txtMimeMountPoint)
        Me.fraPaths.Controls.Add(Me.lblMimeMountPoint)
        Me.fraPaths.Controls.Add(Me.cmdHTMLEditorPath)
        Me.fraPaths.Controls.Add(Me.cmdFilePath)
        Me.fraPaths.Controls.Add(Me.edtHTMLEditorPath)
        Me.fraPaths.Controls.Add(Me.edtTmplFilePath)
        Me.fraPaths.Controls.Add(Me.lblHTMLEditorPath)
        Me.fraPaths.Controls.Add(Me.lblTmplFilePath)
        Me.fraPaths.Controls.Add(Me.btnMimeMountPoint)
        Me.fraPaths.Controls.Add(Me.lblMDHelpPrefix)
        Me.fraPaths.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraPaths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPaths.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPaths.Location = New System.Drawing.Point(8, 8)
        Me.fraPaths.Name = "fraPaths"
        Me.fraPaths.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPaths.Size = New System.Drawing.Size(562, 262)
        Me.fraPaths.TabIndex = 7
        Me.fraPaths.TabStop = False
        '
        'txtMimeMountPoint
        '
        Me.txtMimeMountPoint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMimeMountPoint.AutoSize = False
        Me.txtMimeMountPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMimeMountPoint.Location = New System.Drawing.Point(152, 112)
        Me.txtMimeMountPoint.Name = "txtMimeMountPoint"
        Me.txtMimeMountPoint.Size = New System.Drawing.Size(371, 21)
        Me.txtMimeMountPoint.TabIndex = 18
        Me.txtMimeMountPoint.Text = ""
        Me.txtMimeMountPoint.Visible = False
        '
        'lblMimeMountPoint
        '
        Me.lblMimeMountPoint.Location = New System.Drawing.Point(8, 112)
        Me.lblMimeMountPoint.Name = "lblMimeMountPoint"
        Me.lblMimeMountPoint.Size = New System.Drawing.Size(136, 24)
        Me.lblMimeMountPoint.TabIndex = 17
        Me.lblMimeMountPoint.Text = "Mime mount point"
        Me.lblMimeMountPoint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMimeMountPoint.Visible = False
        '
        'cmdHTMLEditorPath
        '
        Me.cmdHTMLEditorPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdHTMLEditorPath.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.cmdHTMLEditorPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdHTMLEditorPath.ComboEditBackColor = System.Drawing.Color.Empty
        Me.cmdHTMLEditorPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdHTMLEditorPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdHTMLEditorPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHTMLEditorPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdHTMLEditorPath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdHTMLEditorPath.IsMouseDown = False
        Me.cmdHTMLEditorPath.Location = New System.Drawing.Point(530, 48)
        Me.cmdHTMLEditorPath.Name = "cmdHTMLEditorPath"
        Me.cmdHTMLEditorPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdHTMLEditorPath.Size = New System.Drawing.Size(21, 21)
        Me.cmdHTMLEditorPath.TabIndex = 13
        Me.cmdHTMLEditorPath.Text = "..."
        Me.cmdHTMLEditorPath.UseVisualStyle = True
        Me.cmdHTMLEditorPath.Visible = False
        '
        'cmdFilePath
        '
        Me.cmdFilePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdFilePath.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.cmdFilePath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFilePath.ComboEditBackColor = System.Drawing.Color.Empty
        Me.cmdFilePath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFilePath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFilePath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFilePath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdFilePath.IsMouseDown = False
        Me.cmdFilePath.Location = New System.Drawing.Point(530, 80)
        Me.cmdFilePath.Name = "cmdFilePath"
        Me.cmdFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFilePath.Size = New System.Drawing.Size(21, 21)
        Me.cmdFilePath.TabIndex = 11
        Me.cmdFilePath.Text = "..."
        Me.cmdFilePath.UseVisualStyle = True
        Me.cmdFilePath.Visible = False
        '
        'edtHTMLEditorPath
        '
        Me.edtHTMLEditorPath.AcceptsReturn = True
        Me.edtHTMLEditorPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtHTMLEditorPath.AutoSize = False
        Me.edtHTMLEditorPath.BackColor = System.Drawing.SystemColors.Window
        Me.edtHTMLEditorPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtHTMLEditorPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtHTMLEditorPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtHTMLEditorPath.Location = New System.Drawing.Point(152, 48)
        Me.edtHTMLEditorPath.MaxLength = 0
        Me.edtHTMLEditorPath.Name = "edtHTMLEditorPath"
        Me.edtHTMLEditorPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtHTMLEditorPath.Size = New System.Drawing.Size(371, 21)
        Me.edtHTMLEditorPath.TabIndex = 10
        Me.edtHTMLEditorPath.Text = ""
        Me.edtHTMLEditorPath.Visible = False
        '
        'edtTmplFilePath
        '
        Me.edtTmplFilePath.AcceptsReturn = True
        Me.edtTmplFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtTmplFilePath.AutoSize = False
        Me.edtTmplFilePath.BackColor = System.Drawing.SystemColors.Menu
        Me.edtTmplFilePath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtTmplFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtTmplFilePath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtTmplFilePath.Location = New System.Drawing.Point(152, 80)
        Me.edtTmplFilePath.MaxLength = 0
        Me.edtTmplFilePath.Name = "edtTmplFilePath"
        Me.edtTmplFilePath.ReadOnly = True
        Me.edtTmplFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtTmplFilePath.Size = New System.Drawing.Size(371, 21)
        Me.edtTmplFilePath.TabIndex = 8
        Me.edtTmplFilePath.Text = ""
        Me.edtTmplFilePath.Visible = False
        '
        'lblHTMLEditorPath
        '
        Me.lblHTMLEditorPath.BackColor = System.Drawing.SystemColors.Control
        Me.lblHTMLEditorPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHTMLEditorPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHTMLEditorPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHTMLEditorPath.Location = New System.Drawing.Point(8, 48)
        Me.lblHTMLEditorPath.Name = "lblHTMLEditorPath"
        Me.lblHTMLEditorPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHTMLEditorPath.Size = New System.Drawing.Size(145, 17)
        Me.lblHTMLEditorPath.TabIndex = 16
        Me.lblHTMLEditorPath.Text = "HTML Editor"
        Me.lblHTMLEditorPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHTMLEditorPath.Visible = False
        '
        'lblTmplFilePath
        '
        Me.lblTmplFilePath.BackColor = System.Drawing.SystemColors.Control
        Me.lblTmplFilePath.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTmplFilePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTmplFilePath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTmplFilePath.Location = New System.Drawing.Point(8, 80)
        Me.lblTmplFilePath.Name = "lblTmplFilePath"
        Me.lblTmplFilePath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTmplFilePath.Size = New System.Drawing.Size(145, 24)
        Me.lblTmplFilePath.TabIndex = 14
        Me.lblTmplFilePath.Text = "Web template files"
        Me.lblTmplFilePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTmplFilePath.Visible = False
        '
        'btnMimeMountPoint
        '
        Me.btnMimeMountPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMimeMountPoint.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.btnMimeMountPoint.BackColor = System.Drawing.SystemColors.Control
        Me.btnMimeMountPoint.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnMimeMountPoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMimeMountPoint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMimeMountPoint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMimeMountPoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMimeMountPoint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMimeMountPoint.IsMouseDown = False
        Me.btnMimeMountPoint.Location = New System.Drawing.Point(530, 112)
        Me.btnMimeMountPoint.Name = "btnMimeMountPoint"
        Me.btnMimeMountPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMimeMountPoint.Size = New System.Drawing.Size(21, 21)
        Me.btnMimeMountPoint.TabIndex = 14
        Me.btnMimeMountPoint.Text = "..."
        Me.btnMimeMountPoint.UseVisualStyle = True
        Me.btnMimeMountPoint.Visible = False
        '
        'lblMDHelpPrefix
        '
        Me.lblMDHelpPrefix.Location = New System.Drawing.Point(200, 24)
        Me.lblMDHelpPrefix.Name = "lblMDHelpPrefix"
        Me.lblMDHelpPrefix.Size = New System.Drawing.Size(200, 20)
        Me.lblMDHelpPrefix.TabIndex = 2
        Me.lblMDHelpPrefix.Text = "BI-Doc Prefix"
        Me.lblMDHelpPrefix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpgDocBehaviour
        '
        Me.tpgDocBehaviour.Controls.Add(Me.fraGeneral)
        Me.tpgDocBehaviour.Location = New System.Drawing.Point(4, 22)
        Me.tpgDocBehaviour.Name = "tpgDocBehaviour"
        Me.tpgDocBehaviour.Size = New System.Drawing.Size(581, 334)
        Me.tpgDocBehaviour.TabIndex = 1
        Me.tpgDocBehaviour.Text = "Document defaults"
        '
        'fraGeneral
        '
        Me.fraGeneral.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fraGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.fraGeneral.Controls.Add(Me.cmdStylesheet)
        Me.fraGeneral.Controls.Add(Me.edtStylesheet)
        Me.fraGeneral.Controls.Add(Me.lblStylesheet)
        Me.fraGeneral.Controls.Add(Me.lblRTLPerefenceHTML)
        Me.fraGeneral.Controls.Add(Me.cmbRTLPreferenceHTML)
        Me.fraGeneral.Controls.Add(Me.Label1)
        Me.fraGeneral.Controls.Add(Me.txtNewTemplateDefaultStyle)
        Me.fraGeneral.Controls.Add(Me.chkNewTemplateSkipNewDialog)
        Me.fraGeneral.Controls.Add(Me.CheckBox1)
        Me.fraGeneral.Controls.Add(Me.ComboBox1)
        Me.fraGeneral.Controls.Add(Me.CheckedListBox1)
        Me.fraGeneral.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraGeneral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraGeneral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraGeneral.Location = New System.Drawing.Point(0, 0)
        Me.fraGeneral.Name = "fraGeneral"
        Me.fraGeneral.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraGeneral.Size = New System.Drawing.Size(580, 328)
        Me.fraGeneral.TabIndex = 6
        Me.fraGeneral.TabStop = False
        '
        'cmdStylesheet
        '
        Me.cmdStylesheet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdStylesheet.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.cmdStylesheet.BackColor = System.Drawing.SystemColors.Control
        Me.cmdStylesheet.ComboEditBackColor = System.Drawing.Color.Empty
        Me.cmdStylesheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdStylesheet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdStylesheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStylesheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdStylesheet.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdStylesheet.IsMouseDown = False
        Me.cmdStylesheet.Location = New System.Drawing.Point(548, 24)
        Me.cmdStylesheet.Name = "cmdStylesheet"
        Me.cmdStylesheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdStylesheet.Size = New System.Drawing.Size(21, 21)
        Me.cmdStylesheet.TabIndex = 18
        Me.cmdStylesheet.Text = "..."
        Me.cmdStylesheet.UseVisualStyle = True
        '
        'edtStylesheet
        '
        Me.edtStylesheet.AcceptsReturn = True
        Me.edtStylesheet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtStylesheet.AutoSize = False
        Me.edtStylesheet.BackColor = System.Drawing.SystemColors.Window
        Me.edtStylesheet.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtStylesheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtStylesheet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtStylesheet.Location = New System.Drawing.Point(8, 24)
        Me.edtStylesheet.MaxLength = 0
        Me.edtStylesheet.Name = "edtStylesheet"
        Me.edtStylesheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtStylesheet.Size = New System.Drawing.Size(532, 21)
        Me.edtStylesheet.TabIndex = 17
        Me.edtStylesheet.Text = ""
        '
        'lblStylesheet
        '
        Me.lblStylesheet.BackColor = System.Drawing.SystemColors.Control
        Me.lblStylesheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStylesheet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStylesheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStylesheet.Location = New System.Drawing.Point(8, 8)
        Me.lblStylesheet.Name = "lblStylesheet"
        Me.lblStylesheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStylesheet.Size = New System.Drawing.Size(264, 17)
        Me.lblStylesheet.TabIndex = 19
        Me.lblStylesheet.Text = "Default Stylesheet"
        Me.lblStylesheet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRTLPerefenceHTML
        '
        Me.lblRTLPerefenceHTML.Location = New System.Drawing.Point(16, 112)
        Me.lblRTLPerefenceHTML.Name = "lblRTLPerefenceHTML"
        Me.lblRTLPerefenceHTML.Size = New System.Drawing.Size(120, 16)
        Me.lblRTLPerefenceHTML.TabIndex = 28
        Me.lblRTLPerefenceHTML.Text = "Dir Preference "
        Me.lblRTLPerefenceHTML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRTLPreferenceHTML
        '
        Me.cmbRTLPreferenceHTML.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRTLPreferenceHTML.EnumType = Nothing
        Me.cmbRTLPreferenceHTML.Location = New System.Drawing.Point(144, 112)
        Me.cmbRTLPreferenceHTML.Name = "cmbRTLPreferenceHTML"
        Me.cmbRTLPreferenceHTML.Size = New System.Drawing.Size(120, 22)
        Me.cmbRTLPreferenceHTML.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 16)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Default New Template"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNewTemplateDefaultStyle
        '
        Me.txtNewTemplateDefaultStyle.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtNewTemplateDefaultStyle.Enabled = False
        Me.txtNewTemplateDefaultStyle.Location = New System.Drawing.Point(144, 80)
        Me.txtNewTemplateDefaultStyle.Name = "txtNewTemplateDefaultStyle"
        Me.txtNewTemplateDefaultStyle.Size = New System.Drawing.Size(216, 20)
        Me.txtNewTemplateDefaultStyle.TabIndex = 25
        Me.txtNewTemplateDefaultStyle.Text = ""
        '
        'chkNewTemplateSkipNewDialog
        '
        Me.chkNewTemplateSkipNewDialog.BackColor = System.Drawing.SystemColors.Control
        Me.chkNewTemplateSkipNewDialog.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNewTemplateSkipNewDialog.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkNewTemplateSkipNewDialog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNewTemplateSkipNewDialog.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNewTemplateSkipNewDialog.Location = New System.Drawing.Point(16, 56)
        Me.chkNewTemplateSkipNewDialog.Name = "chkNewTemplateSkipNewDialog"
        Me.chkNewTemplateSkipNewDialog.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNewTemplateSkipNewDialog.Size = New System.Drawing.Size(232, 17)
        Me.chkNewTemplateSkipNewDialog.TabIndex = 24
        Me.chkNewTemplateSkipNewDialog.Text = "New Template skip ""New dialog"""
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(8, 208)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(112, 16)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "allow Java Code"
        Me.CheckBox1.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"bi:*", "jsp:*"})
        Me.ComboBox1.Location = New System.Drawing.Point(8, 176)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(112, 22)
        Me.ComboBox1.TabIndex = 8
        Me.ComboBox1.Text = "Namespaces"
        Me.ComboBox1.Visible = False
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.Items.AddRange(New Object() {"bs:*", "bi:*", "jsp:*"})
        Me.CheckedListBox1.Location = New System.Drawing.Point(160, 152)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(104, 79)
        Me.CheckedListBox1.TabIndex = 9
        Me.CheckedListBox1.Visible = False
        '
        'tpgToolsOptions
        '
        Me.tpgToolsOptions.Controls.Add(Me.chkShowInitialLayoutSelection)
        Me.tpgToolsOptions.Controls.Add(Me.chkShortNameProposals)
        Me.tpgToolsOptions.Controls.Add(Me.chkCollectionsStableIndex)
        Me.tpgToolsOptions.Controls.Add(Me.chkArrangeDocument)
        Me.tpgToolsOptions.Controls.Add(Me.chkCorrectKeyWords)
        Me.tpgToolsOptions.Location = New System.Drawing.Point(4, 22)
        Me.tpgToolsOptions.Name = "tpgToolsOptions"
        Me.tpgToolsOptions.Size = New System.Drawing.Size(581, 334)
        Me.tpgToolsOptions.TabIndex = 6
        Me.tpgToolsOptions.Text = "Tool options"
        '
        'chkShowInitialLayoutSelection
        '
        Me.chkShowInitialLayoutSelection.Checked = True
        Me.chkShowInitialLayoutSelection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowInitialLayoutSelection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowInitialLayoutSelection.Location = New System.Drawing.Point(280, 96)
        Me.chkShowInitialLayoutSelection.Name = "chkShowInitialLayoutSelection"
        Me.chkShowInitialLayoutSelection.Size = New System.Drawing.Size(208, 24)
        Me.chkShowInitialLayoutSelection.TabIndex = 14
        Me.chkShowInitialLayoutSelection.Text = "Show Initial Layout Selection"
        '
        'chkShortNameProposals
        '
        Me.chkShortNameProposals.Checked = True
        Me.chkShortNameProposals.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShortNameProposals.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShortNameProposals.Location = New System.Drawing.Point(280, 73)
        Me.chkShortNameProposals.Name = "chkShortNameProposals"
        Me.chkShortNameProposals.Size = New System.Drawing.Size(208, 24)
        Me.chkShortNameProposals.TabIndex = 13
        Me.chkShortNameProposals.Text = "Short Name Proposals"
        '
        'chkCollectionsStableIndex
        '
        Me.chkCollectionsStableIndex.Checked = True
        Me.chkCollectionsStableIndex.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCollectionsStableIndex.Enabled = False
        Me.chkCollectionsStableIndex.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCollectionsStableIndex.Location = New System.Drawing.Point(16, 120)
        Me.chkCollectionsStableIndex.Name = "chkCollectionsStableIndex"
        Me.chkCollectionsStableIndex.Size = New System.Drawing.Size(256, 24)
        Me.chkCollectionsStableIndex.TabIndex = 12
        Me.chkCollectionsStableIndex.Text = "Stable index for Collections"
        '
        'chkArrangeDocument
        '
        Me.chkArrangeDocument.Checked = True
        Me.chkArrangeDocument.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkArrangeDocument.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkArrangeDocument.Location = New System.Drawing.Point(16, 72)
        Me.chkArrangeDocument.Name = "chkArrangeDocument"
        Me.chkArrangeDocument.Size = New System.Drawing.Size(208, 24)
        Me.chkArrangeDocument.TabIndex = 11
        Me.chkArrangeDocument.Text = "Automatic Arrangement"
        '
        'chkCorrectKeyWords
        '
        Me.chkCorrectKeyWords.Checked = True
        Me.chkCorrectKeyWords.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCorrectKeyWords.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkCorrectKeyWords.Location = New System.Drawing.Point(16, 96)
        Me.chkCorrectKeyWords.Name = "chkCorrectKeyWords"
        Me.chkCorrectKeyWords.Size = New System.Drawing.Size(208, 24)
        Me.chkCorrectKeyWords.TabIndex = 11
        Me.chkCorrectKeyWords.Text = "Keyword Syntax Check"
        '
        'tpgMetaDataVersion
        '
        Me.tpgMetaDataVersion.Controls.Add(Me.txtMetadataVersion)
        Me.tpgMetaDataVersion.Controls.Add(Me.Label2)
        Me.tpgMetaDataVersion.Controls.Add(Me.CheckBox2)
        Me.tpgMetaDataVersion.Location = New System.Drawing.Point(4, 22)
        Me.tpgMetaDataVersion.Name = "tpgMetaDataVersion"
        Me.tpgMetaDataVersion.Size = New System.Drawing.Size(581, 334)
        Me.tpgMetaDataVersion.TabIndex = 4
        Me.tpgMetaDataVersion.Text = "Metadata"
        '
        'txtMetadataVersion
        '
        Me.txtMetadataVersion.Items.AddRange(New Object() {"070", "400", "040", "035", "351"})
        Me.txtMetadataVersion.Location = New System.Drawing.Point(120, 40)
        Me.txtMetadataVersion.Name = "txtMetadataVersion"
        Me.txtMetadataVersion.Size = New System.Drawing.Size(88, 22)
        Me.txtMetadataVersion.TabIndex = 4
        Me.txtMetadataVersion.Text = "070"
        Me.txtMetadataVersion.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Version (040,070)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Visible = False
        '
        'tpgExpert
        '
        Me.tpgExpert.Controls.Add(Me.txtTechNameKeyDisplayMode)
        Me.tpgExpert.Controls.Add(Me.chkTechMode)
        Me.tpgExpert.Controls.Add(Me.chkExpertDebug)
        Me.tpgExpert.Controls.Add(Me.chkExpertExpert)
        Me.tpgExpert.Controls.Add(Me.chkShowHiddenTagsMsg)
        Me.tpgExpert.Controls.Add(Me.cmbRTLPreferenceUI)
        Me.tpgExpert.Controls.Add(Me.lblRTLPreferenceUI)
        Me.tpgExpert.Controls.Add(Me.cmbVisualSTyle)
        Me.tpgExpert.Controls.Add(Me.chkFewerTooltips)
        Me.tpgExpert.Controls.Add(Me.chkThemedDisplay)
        Me.tpgExpert.Controls.Add(Me.grpDirectories)
        Me.tpgExpert.Location = New System.Drawing.Point(4, 22)
        Me.tpgExpert.Name = "tpgExpert"
        Me.tpgExpert.Size = New System.Drawing.Size(581, 334)
        Me.tpgExpert.TabIndex = 5
        Me.tpgExpert.Text = "Tool options (Expert)"
        '
        'txtTechNameKeyDisplayMode
        '
        Me.txtTechNameKeyDisplayMode.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtTechNameKeyDisplayMode.Enabled = False
        Me.txtTechNameKeyDisplayMode.Location = New System.Drawing.Point(232, 32)
        Me.txtTechNameKeyDisplayMode.Name = "txtTechNameKeyDisplayMode"
        Me.txtTechNameKeyDisplayMode.Size = New System.Drawing.Size(152, 20)
        Me.txtTechNameKeyDisplayMode.TabIndex = 31
        Me.txtTechNameKeyDisplayMode.Text = ""
        '
        'chkTechMode
        '
        Me.chkTechMode.BackColor = System.Drawing.SystemColors.Control
        Me.chkTechMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkTechMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkTechMode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTechMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTechMode.Location = New System.Drawing.Point(8, 32)
        Me.chkTechMode.Name = "chkTechMode"
        Me.chkTechMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTechMode.Size = New System.Drawing.Size(224, 16)
        Me.chkTechMode.TabIndex = 23
        Me.chkTechMode.Text = "Technical Names Display Mode:"
        '
        'chkExpertDebug
        '
        Me.chkExpertDebug.BackColor = System.Drawing.SystemColors.Control
        Me.chkExpertDebug.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExpertDebug.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkExpertDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExpertDebug.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExpertDebug.Location = New System.Drawing.Point(8, 160)
        Me.chkExpertDebug.Name = "chkExpertDebug"
        Me.chkExpertDebug.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExpertDebug.Size = New System.Drawing.Size(232, 17)
        Me.chkExpertDebug.TabIndex = 22
        Me.chkExpertDebug.Text = "Enable Debug Features"
        '
        'chkExpertExpert
        '
        Me.chkExpertExpert.BackColor = System.Drawing.SystemColors.Control
        Me.chkExpertExpert.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkExpertExpert.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkExpertExpert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExpertExpert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkExpertExpert.Location = New System.Drawing.Point(8, 8)
        Me.chkExpertExpert.Name = "chkExpertExpert"
        Me.chkExpertExpert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExpertExpert.Size = New System.Drawing.Size(232, 17)
        Me.chkExpertExpert.TabIndex = 21
        Me.chkExpertExpert.Text = "Enable Expert Features"
        '
        'chkShowHiddenTagsMsg
        '
        Me.chkShowHiddenTagsMsg.BackColor = System.Drawing.SystemColors.Control
        Me.chkShowHiddenTagsMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkShowHiddenTagsMsg.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkShowHiddenTagsMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowHiddenTagsMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkShowHiddenTagsMsg.Location = New System.Drawing.Point(256, 192)
        Me.chkShowHiddenTagsMsg.Name = "chkShowHiddenTagsMsg"
        Me.chkShowHiddenTagsMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkShowHiddenTagsMsg.Size = New System.Drawing.Size(288, 17)
        Me.chkShowHiddenTagsMsg.TabIndex = 20
        Me.chkShowHiddenTagsMsg.Text = "Display message about hidden Web Items"
        Me.chkShowHiddenTagsMsg.Visible = False
        '
        'cmbRTLPreferenceUI
        '
        Me.cmbRTLPreferenceUI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRTLPreferenceUI.EnumType = Nothing
        Me.cmbRTLPreferenceUI.Location = New System.Drawing.Point(352, 208)
        Me.cmbRTLPreferenceUI.Name = "cmbRTLPreferenceUI"
        Me.cmbRTLPreferenceUI.Size = New System.Drawing.Size(120, 21)
        Me.cmbRTLPreferenceUI.TabIndex = 29
        Me.cmbRTLPreferenceUI.Visible = False
        '
        'lblRTLPreferenceUI
        '
        Me.lblRTLPreferenceUI.Location = New System.Drawing.Point(240, 216)
        Me.lblRTLPreferenceUI.Name = "lblRTLPreferenceUI"
        Me.lblRTLPreferenceUI.Size = New System.Drawing.Size(120, 16)
        Me.lblRTLPreferenceUI.TabIndex = 30
        Me.lblRTLPreferenceUI.Text = "LTR/RTL UI"
        Me.lblRTLPreferenceUI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRTLPreferenceUI.Visible = False
        '
        'cmbVisualSTyle
        '
        Me.cmbVisualSTyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVisualSTyle.EnumType = Nothing
        Me.cmbVisualSTyle.Location = New System.Drawing.Point(128, 112)
        Me.cmbVisualSTyle.Name = "cmbVisualSTyle"
        Me.cmbVisualSTyle.Size = New System.Drawing.Size(128, 21)
        Me.cmbVisualSTyle.TabIndex = 2
        '
        'chkFewerTooltips
        '
        Me.chkFewerTooltips.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFewerTooltips.Location = New System.Drawing.Point(8, 136)
        Me.chkFewerTooltips.Name = "chkFewerTooltips"
        Me.chkFewerTooltips.Size = New System.Drawing.Size(128, 24)
        Me.chkFewerTooltips.TabIndex = 3
        Me.chkFewerTooltips.Text = "Fewer tooltips"
        Me.chkFewerTooltips.Visible = False
        '
        'chkThemedDisplay
        '
        Me.chkThemedDisplay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkThemedDisplay.Location = New System.Drawing.Point(8, 112)
        Me.chkThemedDisplay.Name = "chkThemedDisplay"
        Me.chkThemedDisplay.Size = New System.Drawing.Size(128, 24)
        Me.chkThemedDisplay.TabIndex = 2
        Me.chkThemedDisplay.Text = "Themed Display"
        '
        'grpDirectories
        '
        Me.grpDirectories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDirectories.Controls.Add(Me.edtBrowserPath)
        Me.grpDirectories.Controls.Add(Me.lblBrowserPath)
        Me.grpDirectories.Controls.Add(Me.cmdBrowserPath)
        Me.grpDirectories.Controls.Add(Me.lblWADMDDir)
        Me.grpDirectories.Controls.Add(Me.Label3)
        Me.grpDirectories.Controls.Add(Me.txtMDHelpPrefix)
        Me.grpDirectories.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDirectories.Location = New System.Drawing.Point(20, 60)
        Me.grpDirectories.Name = "grpDirectories"
        Me.grpDirectories.Size = New System.Drawing.Size(541, 55)
        Me.grpDirectories.TabIndex = 6
        Me.grpDirectories.TabStop = False
        Me.grpDirectories.Text = "grpDirectories"
        '
        'edtBrowserPath
        '
        Me.edtBrowserPath.AcceptsReturn = True
        Me.edtBrowserPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtBrowserPath.AutoSize = False
        Me.edtBrowserPath.BackColor = System.Drawing.SystemColors.Window
        Me.edtBrowserPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.edtBrowserPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edtBrowserPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.edtBrowserPath.Location = New System.Drawing.Point(210, 24)
        Me.edtBrowserPath.MaxLength = 0
        Me.edtBrowserPath.Name = "edtBrowserPath"
        Me.edtBrowserPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.edtBrowserPath.Size = New System.Drawing.Size(291, 21)
        Me.edtBrowserPath.TabIndex = 9
        Me.edtBrowserPath.Text = ""
        '
        'lblBrowserPath
        '
        Me.lblBrowserPath.BackColor = System.Drawing.SystemColors.Control
        Me.lblBrowserPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBrowserPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBrowserPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBrowserPath.Location = New System.Drawing.Point(10, 30)
        Me.lblBrowserPath.Name = "lblBrowserPath"
        Me.lblBrowserPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBrowserPath.Size = New System.Drawing.Size(200, 20)
        Me.lblBrowserPath.TabIndex = 15
        Me.lblBrowserPath.Text = "Web Browser"
        Me.lblBrowserPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdBrowserPath
        '
        Me.cmdBrowserPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdBrowserPath.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.cmdBrowserPath.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBrowserPath.ComboEditBackColor = System.Drawing.Color.Empty
        Me.cmdBrowserPath.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBrowserPath.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowserPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowserPath.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBrowserPath.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBrowserPath.IsMouseDown = False
        Me.cmdBrowserPath.Location = New System.Drawing.Point(511, 24)
        Me.cmdBrowserPath.Name = "cmdBrowserPath"
        Me.cmdBrowserPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBrowserPath.Size = New System.Drawing.Size(21, 21)
        Me.cmdBrowserPath.TabIndex = 12
        Me.cmdBrowserPath.Text = "..."
        Me.cmdBrowserPath.UseVisualStyle = True
        '
        'lblWADMDDir
        '
        Me.lblWADMDDir.BackColor = System.Drawing.SystemColors.Control
        Me.lblWADMDDir.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblWADMDDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWADMDDir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblWADMDDir.Location = New System.Drawing.Point(8, 60)
        Me.lblWADMDDir.Name = "lblWADMDDir"
        Me.lblWADMDDir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWADMDDir.Size = New System.Drawing.Size(200, 20)
        Me.lblWADMDDir.TabIndex = 19
        Me.lblWADMDDir.Text = "Metadata Directory"
        Me.lblWADMDDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWADMDDir.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(10, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(200, 20)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Metadata Directory"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'txtMDHelpPrefix
        '
        Me.txtMDHelpPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMDHelpPrefix.Location = New System.Drawing.Point(210, 60)
        Me.txtMDHelpPrefix.Name = "txtMDHelpPrefix"
        Me.txtMDHelpPrefix.Size = New System.Drawing.Size(544, 20)
        Me.txtMDHelpPrefix.TabIndex = 1
        Me.txtMDHelpPrefix.Text = "TextBox1"
        Me.txtMDHelpPrefix.Visible = False
        '
        'btnDownloadMD
        '
        Me.btnDownloadMD.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.btnDownloadMD.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnDownloadMD.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDownloadMD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownloadMD.IsMouseDown = False
        Me.btnDownloadMD.Location = New System.Drawing.Point(10, 50)
        Me.btnDownloadMD.Name = "btnDownloadMD"
        Me.btnDownloadMD.Size = New System.Drawing.Size(200, 24)
        Me.btnDownloadMD.TabIndex = 20030
        Me.btnDownloadMD.Text = "(Re-)synchronize Metadata"
        Me.btnDownloadMD.UseVisualStyle = True
        '
        'lblMetaData
        '
        Me.lblMetaData.Location = New System.Drawing.Point(10, 20)
        Me.lblMetaData.Name = "lblMetaData"
        Me.lblMetaData.Size = New System.Drawing.Size(200, 20)
        Me.lblMetaData.TabIndex = 20010
        Me.lblMetaData.Text = "Metadata Folder"
        Me.lblMetaData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTraceLevel
        '
        Me.lblTraceLevel.Location = New System.Drawing.Point(10, 60)
        Me.lblTraceLevel.Name = "lblTraceLevel"
        Me.lblTraceLevel.Size = New System.Drawing.Size(220, 21)
        Me.lblTraceLevel.TabIndex = 30030
        Me.lblTraceLevel.Text = "Trace level"
        Me.lblTraceLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTrace
        '
        Me.cmbTrace.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTrace.EnumType = Nothing
        Me.cmbTrace.Location = New System.Drawing.Point(230, 60)
        Me.cmbTrace.Name = "cmbTrace"
        Me.cmbTrace.Size = New System.Drawing.Size(120, 21)
        Me.cmbTrace.TabIndex = 30040
        '
        'lblHTMLDoc
        '
        Me.lblHTMLDoc.Location = New System.Drawing.Point(10, 20)
        Me.lblHTMLDoc.Name = "lblHTMLDoc"
        Me.lblHTMLDoc.Size = New System.Drawing.Size(200, 21)
        Me.lblHTMLDoc.TabIndex = 10010
        Me.lblHTMLDoc.Text = "HTML-Help-Pattern"
        Me.lblHTMLDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbHTMLHelpPattern
        '
        Me.cmbHTMLHelpPattern.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbHTMLHelpPattern.Location = New System.Drawing.Point(210, 20)
        Me.cmbHTMLHelpPattern.Name = "cmbHTMLHelpPattern"
        Me.cmbHTMLHelpPattern.Size = New System.Drawing.Size(542, 21)
        Me.cmbHTMLHelpPattern.TabIndex = 10020
        '
        'txtWADMDDir
        '
        Me.txtWADMDDir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWADMDDir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWADMDDir.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWADMDDir.Location = New System.Drawing.Point(210, 20)
        Me.txtWADMDDir.Name = "txtWADMDDir"
        Me.txtWADMDDir.ReadOnly = True
        Me.txtWADMDDir.Size = New System.Drawing.Size(540, 20)
        Me.txtWADMDDir.TabIndex = 20020
        Me.txtWADMDDir.Text = ""
        '
        'lblApplicationTune
        '
        Me.lblApplicationTune.Location = New System.Drawing.Point(10, 30)
        Me.lblApplicationTune.Name = "lblApplicationTune"
        Me.lblApplicationTune.Size = New System.Drawing.Size(220, 20)
        Me.lblApplicationTune.TabIndex = 30010
        Me.lblApplicationTune.Text = "Error Update Wait Time (seconds)"
        Me.lblApplicationTune.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtErrorUpdateWaitTime
        '
        Me.txtErrorUpdateWaitTime.Location = New System.Drawing.Point(230, 30)
        Me.txtErrorUpdateWaitTime.Name = "txtErrorUpdateWaitTime"
        Me.txtErrorUpdateWaitTime.Size = New System.Drawing.Size(40, 20)
        Me.txtErrorUpdateWaitTime.TabIndex = 30020
        Me.txtErrorUpdateWaitTime.Text = "2"
        Me.txtErrorUpdateWaitTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chbPathSave
        '
        Me.chbPathSave.BackColor = System.Drawing.SystemColors.Control
        Me.chbPathSave.Checked = True
        Me.chbPathSave.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbPathSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.chbPathSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chbPathSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chbPathSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chbPathSave.Location = New System.Drawing.Point(10, 10)
        Me.chbPathSave.Name = "chbPathSave"
        Me.chbPathSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chbPathSave.Size = New System.Drawing.Size(260, 20)
        Me.chbPathSave.TabIndex = 90010
        Me.chbPathSave.Text = "Save settings in registry"
        Me.chbPathSave.Visible = False
        '
        'fraURL
        '
        Me.fraURL.BackColor = System.Drawing.SystemColors.Control
        Me.fraURL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraURL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraURL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraURL.Location = New System.Drawing.Point(8, 667)
        Me.fraURL.Name = "fraURL"
        Me.fraURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraURL.Size = New System.Drawing.Size(409, 1)
        Me.fraURL.TabIndex = 4
        Me.fraURL.TabStop = False
        Me.fraURL.Text = "Template defaults"
        Me.fraURL.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOK.IsMouseDown = False
        Me.cmdOK.Location = New System.Drawing.Point(585, 10)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(90, 22)
        Me.cmdOK.TabIndex = 90020
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyle = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdCancel.IsMouseDown = False
        Me.cmdCancel.Location = New System.Drawing.Point(685, 10)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(90, 22)
        Me.cmdCancel.TabIndex = 90030
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyle = True
        '
        'fraTechNamePrefix
        '
        Me.fraTechNamePrefix.BackColor = System.Drawing.SystemColors.Control
        Me.fraTechNamePrefix.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.fraTechNamePrefix.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTechNamePrefix.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTechNamePrefix.Location = New System.Drawing.Point(-666, 168)
        Me.fraTechNamePrefix.Name = "fraTechNamePrefix"
        Me.fraTechNamePrefix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTechNamePrefix.Size = New System.Drawing.Size(456, 89)
        Me.fraTechNamePrefix.TabIndex = 3
        Me.fraTechNamePrefix.TabStop = False
        Me.fraTechNamePrefix.Text = "Prefixes for default object names"
        Me.fraTechNamePrefix.Visible = False
        '
        'grpDocumentation
        '
        Me.grpDocumentation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDocumentation.Controls.Add(Me.lblHTMLDoc)
        Me.grpDocumentation.Controls.Add(Me.cmbHTMLHelpPattern)
        Me.grpDocumentation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDocumentation.Location = New System.Drawing.Point(10, 5)
        Me.grpDocumentation.Name = "grpDocumentation"
        Me.grpDocumentation.Size = New System.Drawing.Size(764, 50)
        Me.grpDocumentation.TabIndex = 10000
        Me.grpDocumentation.TabStop = False
        Me.grpDocumentation.Text = "grpDocumentation"
        '
        'grpMetadata
        '
        Me.grpMetadata.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMetadata.Controls.Add(Me.txtWADMDDir)
        Me.grpMetadata.Controls.Add(Me.lblMetaData)
        Me.grpMetadata.Controls.Add(Me.btnDownloadMD)
        Me.grpMetadata.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMetadata.Location = New System.Drawing.Point(10, 65)
        Me.grpMetadata.Name = "grpMetadata"
        Me.grpMetadata.Size = New System.Drawing.Size(764, 80)
        Me.grpMetadata.TabIndex = 20000
        Me.grpMetadata.TabStop = False
        Me.grpMetadata.Text = "grpMetadata"
        '
        'grpMessages
        '
        Me.grpMessages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpMessages.Controls.Add(Me.lblApplicationTune)
        Me.grpMessages.Controls.Add(Me.txtErrorUpdateWaitTime)
        Me.grpMessages.Controls.Add(Me.cmbTrace)
        Me.grpMessages.Controls.Add(Me.lblTraceLevel)
        Me.grpMessages.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMessages.Location = New System.Drawing.Point(10, 155)
        Me.grpMessages.Name = "grpMessages"
        Me.grpMessages.Size = New System.Drawing.Size(764, 90)
        Me.grpMessages.TabIndex = 30000
        Me.grpMessages.TabStop = False
        Me.grpMessages.Text = "grpMessages"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.chbPathSave)
        Me.Panel1.Controls.Add(Me.cmdOK)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Location = New System.Drawing.Point(-1, 250)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(791, 45)
        Me.Panel1.TabIndex = 10
        '
        'WADdlgSettings
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(784, 290)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grpMessages)
        Me.Controls.Add(Me.grpMetadata)
        Me.Controls.Add(Me.grpDocumentation)
        Me.Controls.Add(Me.tbcTab)
        Me.Controls.Add(Me.fraURL)
        Me.Controls.Add(Me.fraTechNamePrefix)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WADdlgSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.tbcTab.ResumeLayout(False)
        Me.tpgDirs.ResumeLayout(False)
        Me.fraPaths.ResumeLayout(False)
        Me.tpgDocBehaviour.ResumeLayout(False)
        Me.fraGeneral.ResumeLayout(False)
        Me.tpgToolsOptions.ResumeLayout(False)
        Me.tpgMetaDataVersion.ResumeLayout(False)
        Me.tpgExpert.ResumeLayout(False)
        Me.grpDirectories.ResumeLayout(False)
        Me.grpDocumentation.ResumeLayout(False)
        Me.grpMetadata.ResumeLayout(False)
        Me.grpMessages.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdHTMLEditorPath As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents cmdBrowserPath As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents cmdFilePath As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents edtHTMLEditorPath As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents edtBrowserPath As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents edtTmplFilePath As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents lblHTMLEditorPath As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents lblBrowserPath As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents lblTmplFilePath As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents fraPaths As com.sap.bi.et.wad.ui.Forms.GroupBox
    Public WithEvents chkShowHiddenTagsMsg As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents cmdStylesheet As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents edtStylesheet As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents lblStylesheet As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents fraGeneral As com.sap.bi.et.wad.ui.Forms.GroupBox
    Public WithEvents chbPathSave As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents fraURL As com.sap.bi.et.wad.ui.Forms.GroupBox
    Public WithEvents cmdOK As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents cmdCancel As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents fraTechNamePrefix As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents ComboBox1 As com.sap.bi.et.wad.ui.Forms.ComboBox
    Friend WithEvents CheckedListBox1 As com.sap.bi.et.wad.ui.Forms.CheckedListBox
    Friend WithEvents CheckBox1 As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents txtErrorUpdateWaitTime As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents lblApplicationTune As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents btnDownloadMD As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents CheckBox2 As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents tpgExpert As com.sap.bi.et.wad.ui.Forms.TabPage
    Public WithEvents chkExpertExpert As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents chkExpertDebug As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents chkTechMode As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents chkNewTemplateSkipNewDialog As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents txtNewTemplateDefaultStyle As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents Label1 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents txtMDHelpPrefix As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents lblMDHelpPrefix As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblHTMLDoc As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents cmbHTMLHelpPattern As com.sap.bi.et.wad.ui.Forms.ComboBox
    Friend WithEvents chkThemedDisplay As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents lblRTLPerefenceHTML As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblRTLPreferenceUI As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents cmbVisualSTyle As com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown
    Friend WithEvents cmbTrace As com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown
    Friend WithEvents chkArrangeDocument As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents chkCorrectKeyWords As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents chkCollectionsStableIndex As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents tpgMetaDataVersion As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents Label2 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents txtMetadataVersion As com.sap.bi.et.wad.ui.Forms.ComboBox
    Friend WithEvents lblMimeMountPoint As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents txtMimeMountPoint As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents btnMimeMountPoint As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents chkFewerTooltips As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents lblTraceLevel As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents txtTechNameKeyDisplayMode As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents tpgToolsOptions As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents tpgDocBehaviour As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents chkShortNameProposals As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents chkShowInitialLayoutSelection As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents lblWADMDDir As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents txtWADMDDir As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents tbcTab As com.sap.bi.et.wad.ui.Forms.TabControl
    Friend WithEvents tpgDirs As com.sap.bi.et.wad.ui.Forms.TabPage
    Friend WithEvents cmbRTLPreferenceHTML As com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown
    Friend WithEvents cmbRTLPreferenceUI As com.sap.bi.et.wad.ui.Controls.BExBCEnumDropdown
    Public WithEvents Label3 As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents Panel1 As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents grpDirectories As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents grpDocumentation As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents grpMetadata As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents grpMessages As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents lblMetaData As com.sap.bi.et.wad.ui.Forms.Label
#End Region
End Class
