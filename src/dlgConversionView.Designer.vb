Partial Public Class dlgConversionView
    Inherits WAD.ui.forms.Form

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MainMenu1 As WAD.ui.forms.MainMenu
    Friend WithEvents MenuItem1 As WAD.ui.forms.MenuItem
    Friend WithEvents MenuItem5 As WAD.ui.forms.MenuItem
    Friend WithEvents MenuItem6 As WAD.ui.forms.MenuItem
    Friend WithEvents MenuItem7 As WAD.ui.forms.MenuItem
    Friend WithEvents mnuSettingsSaveToFile As WAD.ui.forms.MenuItem
    Friend WithEvents mnuVerbose As WAD.ui.forms.MenuItem
    Friend WithEvents mnuSettings As WAD.ui.forms.MenuItem
    Friend WithEvents ctlShort As com.sap.bi.et.wad.conv.CtlConversionShort
    Friend WithEvents btnOK As WAD.ui.forms.Button
    Friend WithEvents btnCancel As WAD.ui.forms.Button
    Friend WithEvents btnContinue As WAD.ui.forms.Button
    Friend WithEvents CheckBox1 As WAD.ui.forms.CheckBox
    Friend WithEvents CheckBox2 As WAD.ui.forms.CheckBox
    Friend WithEvents CheckBox3 As WAD.ui.forms.CheckBox
    Friend WithEvents mTimer As WAD.ui.forms.Timer
    Friend WithEvents pnlConversionProgress As WAD.ui.forms.Panel
    Friend WithEvents lblTemplateInfo As WAD.ui.forms.Label
    Friend WithEvents txtTemplateName As WAD.ui.forms.AccessibleLabel
    Friend WithEvents pnlBottom As WAD.ui.forms.Panel
    Friend WithEvents pnlTemplateInfo As WAD.ui.forms.Panel
    Friend WithEvents txtTemplateDescription As WAD.ui.forms.AccessibleLabel
    Friend WithEvents lblTemplateName As WAD.ui.forms.Label
    Friend WithEvents lblTeplateDescription As WAD.ui.forms.Label
    Friend WithEvents btnOpen3XWebTemplate As WAD.ui.forms.Button
    Friend WithEvents Panel1 As WAD.ui.forms.Panel
    Friend WithEvents lblStep1 As WAD.ui.forms.Label
    Friend WithEvents Panel3 As WAD.ui.forms.Panel
    Friend WithEvents lblStep2 As WAD.ui.forms.Label
    Friend WithEvents Panel5 As WAD.ui.forms.Panel
    Friend WithEvents lblConversionOutput As WAD.ui.forms.Label
    Friend WithEvents lblStep4 As WAD.ui.forms.Label
    Friend WithEvents lblXMLConversion As WAD.ui.forms.Label
    Friend WithEvents pnlConversion As WAD.ui.forms.Panel
    Friend WithEvents llbusedXSLSource As WAD.ui.forms.LinkLabel
    Friend WithEvents pnlConversionOutput As WAD.ui.forms.Panel
    Friend WithEvents cbPrepareXMLAuto As WAD.ui.forms.CheckBox
    Friend WithEvents lblusedXSLSource As WAD.ui.forms.Label
    Friend WithEvents lblUsedXSLT As WAD.ui.forms.Label
    Friend WithEvents llbUsedXSLT As WAD.ui.forms.LinkLabel
    Friend WithEvents cbShowConversionInput As WAD.ui.forms.CheckBox
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(dlgConversionView))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ctlShort = New com.sap.bi.et.wad.conv.CtlConversionShort
        Me.MainMenu1 = New WAD.ui.forms.MainMenu
        Me.MenuItem1 = New WAD.ui.forms.MenuItem
        Me.mnuVerbose = New WAD.ui.forms.MenuItem
        Me.mnuSettings = New WAD.ui.forms.MenuItem
        Me.mnuSettingsSaveToFile = New WAD.ui.forms.MenuItem
        Me.MenuItem5 = New WAD.ui.forms.MenuItem
        Me.MenuItem6 = New WAD.ui.forms.MenuItem
        Me.MenuItem7 = New WAD.ui.forms.MenuItem
        Me.btnOK = New WAD.ui.forms.Button
        Me.btnCancel = New WAD.ui.forms.Button
        Me.btnContinue = New WAD.ui.forms.Button
        Me.CheckBox1 = New WAD.ui.forms.CheckBox
        Me.CheckBox2 = New WAD.ui.forms.CheckBox
        Me.CheckBox3 = New WAD.ui.forms.CheckBox
        Me.mTimer = New WAD.ui.forms.Timer(Me.components)
        Me.pnlConversionProgress = New WAD.ui.forms.Panel
        Me.pnlBottom = New WAD.ui.forms.Panel
        Me.lblTemplateInfo = New WAD.ui.forms.Label
        Me.txtTemplateName = New WAD.ui.forms.AccessibleLabel
        Me.pnlTemplateInfo = New WAD.ui.forms.Panel
        Me.Panel1 = New WAD.ui.forms.Panel
        Me.btnOpen3XWebTemplate = New WAD.ui.forms.Button
        Me.lblTemplateName = New WAD.ui.forms.Label
        Me.txtTemplateDescription = New WAD.ui.forms.AccessibleLabel
        Me.lblTeplateDescription = New WAD.ui.forms.Label
        Me.lblStep1 = New WAD.ui.forms.Label
        Me.pnlConversion = New WAD.ui.forms.Panel
        Me.cbPrepareXMLAuto = New WAD.ui.forms.CheckBox
        Me.Panel3 = New WAD.ui.forms.Panel
        Me.lblXMLConversion = New WAD.ui.forms.Label
        Me.lblStep2 = New WAD.ui.forms.Label
        Me.cbShowConversionInput = New WAD.ui.forms.CheckBox
        Me.pnlConversionOutput = New WAD.ui.forms.Panel
        Me.llbusedXSLSource = New WAD.ui.forms.LinkLabel
        Me.Panel5 = New WAD.ui.forms.Panel
        Me.lblConversionOutput = New WAD.ui.forms.Label
        Me.lblusedXSLSource = New WAD.ui.forms.Label
        Me.llbUsedXSLT = New WAD.ui.forms.LinkLabel
        Me.lblUsedXSLT = New WAD.ui.forms.Label
        Me.lblStep4 = New WAD.ui.forms.Label
        Me.pnlConversionProgress.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTemplateInfo.SuspendLayout()
        Me.pnlConversion.SuspendLayout()
        Me.pnlConversionOutput.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlShort
        '
        Me.ctlShort.BackColor = System.Drawing.SystemColors.Window
        Me.ctlShort.Converter = Nothing
        Me.ctlShort.Location = New System.Drawing.Point(0, 0)
        Me.ctlShort.Name = "ctlShort"
        Me.ctlShort.Size = New System.Drawing.Size(670, 120)
        Me.ctlShort.TabIndex = 68
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem5})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVerbose, Me.mnuSettings, Me.mnuSettingsSaveToFile})
        Me.MenuItem1.Text = "Settings"
        Me.MenuItem1.Visible = False
        '
        'mnuVerbose
        '
        Me.mnuVerbose.Index = 0
        Me.mnuVerbose.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuVerbose.Text = "&DetailedView"
        '
        'mnuSettings
        '
        Me.mnuSettings.Index = 1
        Me.mnuSettings.Text = "Settings"
        '
        'mnuSettingsSaveToFile
        '
        Me.mnuSettingsSaveToFile.Index = 2
        Me.mnuSettingsSaveToFile.Text = "SaveResultToFile"
        '
        'MenuItem5
        '
        Me.MenuItem5.Enabled = False
        Me.MenuItem5.Index = 1
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.MenuItem7})
        Me.MenuItem5.Text = "Help"
        Me.MenuItem5.Visible = False
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Text = "Help"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "About"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOK.Enabled = False
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(380, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(200, 22)
        Me.btnOK.TabIndex = 69
        Me.btnOK.Text = "Finish"
        Me.btnOK.UseVisualStyle = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(590, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnContinue.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnContinue.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.Location = New System.Drawing.Point(380, 10)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(200, 22)
        Me.btnContinue.TabIndex = 71
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyle = False
        Me.btnContinue.Visible = False
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(616, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(208, 24)
        Me.CheckBox1.TabIndex = 75
        Me.CheckBox1.Text = "Open Source template in Notepad"
        Me.CheckBox1.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(616, 10)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(240, 24)
        Me.CheckBox2.TabIndex = 76
        Me.CheckBox2.Text = "Close dialog after conversion"
        Me.CheckBox2.Visible = False
        '
        'CheckBox3
        '
        Me.CheckBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox3.Location = New System.Drawing.Point(616, 60)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(136, 24)
        Me.CheckBox3.TabIndex = 77
        Me.CheckBox3.Text = "Abort on Error"
        Me.CheckBox3.Visible = False
        '
        'pnlConversionProgress
        '
        Me.pnlConversionProgress.BackColor = System.Drawing.SystemColors.Window
        Me.pnlConversionProgress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConversionProgress.Controls.Add(Me.ctlShort)
        Me.pnlConversionProgress.Location = New System.Drawing.Point(10, 250)
        Me.pnlConversionProgress.Name = "pnlConversionProgress"
        Me.pnlConversionProgress.Size = New System.Drawing.Size(670, 112)
        Me.pnlConversionProgress.TabIndex = 78
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.btnContinue)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Location = New System.Drawing.Point(-1, 495)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(698, 45)
        Me.pnlBottom.TabIndex = 79
        '
        'lblTemplateInfo
        '
        Me.lblTemplateInfo.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplateInfo.Location = New System.Drawing.Point(40, 15)
        Me.lblTemplateInfo.Name = "lblTemplateInfo"
        Me.lblTemplateInfo.Size = New System.Drawing.Size(620, 20)
        Me.lblTemplateInfo.TabIndex = 80
        Me.lblTemplateInfo.Text = "Source Web Template (3.x)"
        Me.lblTemplateInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTemplateName
        '
        Me.txtTemplateName.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTemplateName.Location = New System.Drawing.Point(190, 50)
        Me.txtTemplateName.Name = "txtTemplateName"
        Me.txtTemplateName.Size = New System.Drawing.Size(370, 20)
        Me.txtTemplateName.TabIndex = 82
        Me.txtTemplateName.TabStop = True
        Me.txtTemplateName.Text = "Tmpl Name"
        Me.txtTemplateName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTemplateInfo
        '
        Me.pnlTemplateInfo.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTemplateInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTemplateInfo.Controls.Add(Me.Panel1)
        Me.pnlTemplateInfo.Controls.Add(Me.btnOpen3XWebTemplate)
        Me.pnlTemplateInfo.Controls.Add(Me.lblTemplateName)
        Me.pnlTemplateInfo.Controls.Add(Me.lblTemplateInfo)
        Me.pnlTemplateInfo.Controls.Add(Me.txtTemplateName)
        Me.pnlTemplateInfo.Controls.Add(Me.txtTemplateDescription)
        Me.pnlTemplateInfo.Controls.Add(Me.lblTeplateDescription)
        Me.pnlTemplateInfo.Controls.Add(Me.lblStep1)
        Me.pnlTemplateInfo.Location = New System.Drawing.Point(10, 10)
        Me.pnlTemplateInfo.Name = "pnlTemplateInfo"
        Me.pnlTemplateInfo.Size = New System.Drawing.Size(670, 110)
        Me.pnlTemplateInfo.TabIndex = 83
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(668, 10)
        Me.Panel1.TabIndex = 85
        '
        'btnOpen3XWebTemplate
        '
        Me.btnOpen3XWebTemplate.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOpen3XWebTemplate.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOpen3XWebTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOpen3XWebTemplate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpen3XWebTemplate.Location = New System.Drawing.Point(570, 45)
        Me.btnOpen3XWebTemplate.Name = "btnOpen3XWebTemplate"
        Me.btnOpen3XWebTemplate.Size = New System.Drawing.Size(90, 22)
        Me.btnOpen3XWebTemplate.TabIndex = 84
        Me.btnOpen3XWebTemplate.Text = "Change..."
        Me.btnOpen3XWebTemplate.UseVisualStyle = False
        '
        'lblTemplateName
        '
        Me.lblTemplateName.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTemplateName.Location = New System.Drawing.Point(30, 50)
        Me.lblTemplateName.Name = "lblTemplateName"
        Me.lblTemplateName.Size = New System.Drawing.Size(160, 20)
        Me.lblTemplateName.TabIndex = 83
        Me.lblTemplateName.Text = "Name"
        Me.lblTemplateName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTemplateDescription
        '
        Me.txtTemplateDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTemplateDescription.Location = New System.Drawing.Point(190, 80)
        Me.txtTemplateDescription.Name = "txtTemplateDescription"
        Me.txtTemplateDescription.Size = New System.Drawing.Size(470, 20)
        Me.txtTemplateDescription.TabIndex = 82
        Me.txtTemplateDescription.TabStop = True
        Me.txtTemplateDescription.Text = "Tmpl Desc"
        Me.txtTemplateDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTeplateDescription
        '
        Me.lblTeplateDescription.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTeplateDescription.Location = New System.Drawing.Point(30, 80)
        Me.lblTeplateDescription.Name = "lblTeplateDescription"
        Me.lblTeplateDescription.Size = New System.Drawing.Size(160, 20)
        Me.lblTeplateDescription.TabIndex = 83
        Me.lblTeplateDescription.Text = "Description"
        Me.lblTeplateDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStep1
        '
        Me.lblStep1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblStep1.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep1.Location = New System.Drawing.Point(-1, 9)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(31, 31)
        Me.lblStep1.TabIndex = 87
        Me.lblStep1.Text = "1"
        Me.lblStep1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlConversion
        '
        Me.pnlConversion.BackColor = System.Drawing.SystemColors.Window
        Me.pnlConversion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConversion.Controls.Add(Me.cbPrepareXMLAuto)
        Me.pnlConversion.Controls.Add(Me.Panel3)
        Me.pnlConversion.Controls.Add(Me.lblXMLConversion)
        Me.pnlConversion.Controls.Add(Me.lblStep2)
        Me.pnlConversion.Controls.Add(Me.cbShowConversionInput)
        Me.pnlConversion.Location = New System.Drawing.Point(10, 130)
        Me.pnlConversion.Name = "pnlConversion"
        Me.pnlConversion.Size = New System.Drawing.Size(670, 110)
        Me.pnlConversion.TabIndex = 84
        '
        'cbPrepareXMLAuto
        '
        Me.cbPrepareXMLAuto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbPrepareXMLAuto.Location = New System.Drawing.Point(30, 50)
        Me.cbPrepareXMLAuto.Name = "cbPrepareXMLAuto"
        Me.cbPrepareXMLAuto.Size = New System.Drawing.Size(630, 20)
        Me.cbPrepareXMLAuto.TabIndex = 88
        Me.cbPrepareXMLAuto.Text = "Attemp to create Input XML automatically"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(668, 10)
        Me.Panel3.TabIndex = 84
        '
        'lblXMLConversion
        '
        Me.lblXMLConversion.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXMLConversion.Location = New System.Drawing.Point(40, 15)
        Me.lblXMLConversion.Name = "lblXMLConversion"
        Me.lblXMLConversion.Size = New System.Drawing.Size(620, 20)
        Me.lblXMLConversion.TabIndex = 80
        Me.lblXMLConversion.Text = "Conversion Settings"
        Me.lblXMLConversion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStep2
        '
        Me.lblStep2.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblStep2.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep2.Location = New System.Drawing.Point(-1, 9)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.Size = New System.Drawing.Size(31, 31)
        Me.lblStep2.TabIndex = 87
        Me.lblStep2.Text = "2"
        Me.lblStep2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbShowConversionInput
        '
        Me.cbShowConversionInput.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbShowConversionInput.Location = New System.Drawing.Point(30, 80)
        Me.cbShowConversionInput.Name = "cbShowConversionInput"
        Me.cbShowConversionInput.Size = New System.Drawing.Size(630, 20)
        Me.cbShowConversionInput.TabIndex = 88
        Me.cbShowConversionInput.Text = "Show Conversion Input"
        '
        'pnlConversionOutput
        '
        Me.pnlConversionOutput.BackColor = System.Drawing.SystemColors.Window
        Me.pnlConversionOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlConversionOutput.Controls.Add(Me.llbusedXSLSource)
        Me.pnlConversionOutput.Controls.Add(Me.Panel5)
        Me.pnlConversionOutput.Controls.Add(Me.lblConversionOutput)
        Me.pnlConversionOutput.Controls.Add(Me.lblusedXSLSource)
        Me.pnlConversionOutput.Controls.Add(Me.llbUsedXSLT)
        Me.pnlConversionOutput.Controls.Add(Me.lblUsedXSLT)
        Me.pnlConversionOutput.Controls.Add(Me.lblStep4)
        Me.pnlConversionOutput.Location = New System.Drawing.Point(10, 370)
        Me.pnlConversionOutput.Name = "pnlConversionOutput"
        Me.pnlConversionOutput.Size = New System.Drawing.Size(670, 115)
        Me.pnlConversionOutput.TabIndex = 84
        '
        'llbusedXSLSource
        '
        Me.llbusedXSLSource.Location = New System.Drawing.Point(190, 50)
        Me.llbusedXSLSource.Name = "llbusedXSLSource"
        Me.llbusedXSLSource.Size = New System.Drawing.Size(470, 25)
        Me.llbusedXSLSource.TabIndex = 88
        Me.llbusedXSLSource.TabStop = True
        Me.llbusedXSLSource.Text = "llbusedXSLSource"
        Me.llbusedXSLSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Highlight
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(668, 10)
        Me.Panel5.TabIndex = 84
        '
        'lblConversionOutput
        '
        Me.lblConversionOutput.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConversionOutput.Location = New System.Drawing.Point(40, 15)
        Me.lblConversionOutput.Name = "lblConversionOutput"
        Me.lblConversionOutput.Size = New System.Drawing.Size(620, 20)
        Me.lblConversionOutput.TabIndex = 80
        Me.lblConversionOutput.Text = "Close and Edit"
        Me.lblConversionOutput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblusedXSLSource
        '
        Me.lblusedXSLSource.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblusedXSLSource.Location = New System.Drawing.Point(30, 50)
        Me.lblusedXSLSource.Name = "lblusedXSLSource"
        Me.lblusedXSLSource.Size = New System.Drawing.Size(160, 25)
        Me.lblusedXSLSource.TabIndex = 83
        Me.lblusedXSLSource.Text = "Used Source XML"
        Me.lblusedXSLSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'llbUsedXSLT
        '
        Me.llbUsedXSLT.Location = New System.Drawing.Point(190, 80)
        Me.llbUsedXSLT.Name = "llbUsedXSLT"
        Me.llbUsedXSLT.Size = New System.Drawing.Size(470, 25)
        Me.llbUsedXSLT.TabIndex = 88
        Me.llbUsedXSLT.TabStop = True
        Me.llbUsedXSLT.Text = "llbUsedXSLT"
        Me.llbUsedXSLT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUsedXSLT
        '
        Me.lblUsedXSLT.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsedXSLT.Location = New System.Drawing.Point(30, 80)
        Me.lblUsedXSLT.Name = "lblUsedXSLT"
        Me.lblUsedXSLT.Size = New System.Drawing.Size(160, 25)
        Me.lblUsedXSLT.TabIndex = 83
        Me.lblUsedXSLT.Text = "Used XSLT"
        Me.lblUsedXSLT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStep4
        '
        Me.lblStep4.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.lblStep4.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.EnhancedFontFamily, 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep4.Location = New System.Drawing.Point(-1, 9)
        Me.lblStep4.Name = "lblStep4"
        Me.lblStep4.Size = New System.Drawing.Size(31, 31)
        Me.lblStep4.TabIndex = 87
        Me.lblStep4.Text = "4"
        Me.lblStep4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dlgConversionView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(689, 538)
        Me.Controls.Add(Me.pnlConversion)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTemplateInfo)
        Me.Controls.Add(Me.pnlConversionProgress)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.pnlConversionOutput)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "dlgConversionView"
        Me.Text = "WAD 3.x to Netweaver Conversion"
        Me.pnlConversionProgress.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTemplateInfo.ResumeLayout(False)
        Me.pnlConversion.ResumeLayout(False)
        Me.pnlConversionOutput.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
