Partial Class WADdlgMaintainDP
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnOK As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnCancel As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnOpenBWView As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnOpenBWQuery As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents txtQueryName As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Public WithEvents txtViewName As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Public WithEvents rbtQuery As com.sap.bi.et.wad.ui.Forms.RadioButton
    Public WithEvents rbtView As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents btnDelete As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnRename As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnOpenBWInfoProvider As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents txtInfoProviderName As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Public WithEvents rbtInfoProvider As com.sap.bi.et.wad.ui.Forms.RadioButton
    Friend WithEvents grpDPProperties As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents cmbDPType As com.sap.bi.et.wad.ui.Forms.ComboBox
    Friend WithEvents lblDPType As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents grpSelectQV As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents btnOpenBWSelObject As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents lblViewText As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents grpGeneral As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents lblDPName As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents txtDPName As com.sap.bi.et.wad.ui.Controls.BExBCTextBox
    Friend WithEvents pnlTop As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents txtTopName As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents txtTopDescription As com.sap.bi.et.wad.ui.Forms.AccessibleLabel
    Friend WithEvents pctTopLogo As com.sap.bi.et.wad.ui.Forms.PictureBox
    Friend WithEvents pnlBottom As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents btnAdvanced As com.sap.bi.et.wad.ui.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgMaintainDP))
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.txtDPName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnRename = New com.sap.bi.et.wad.ui.Forms.Button
        Me.grpSelectQV = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.rbtView = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.txtViewName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.btnOpenBWView = New com.sap.bi.et.wad.ui.Forms.Button
        Me.rbtQuery = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.txtQueryName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.btnOpenBWQuery = New com.sap.bi.et.wad.ui.Forms.Button
        Me.rbtInfoProvider = New com.sap.bi.et.wad.ui.Forms.RadioButton
        Me.txtInfoProviderName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.btnOpenBWInfoProvider = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOpenBWSelObject = New com.sap.bi.et.wad.ui.Forms.Button
        Me.lblDPName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnDelete = New com.sap.bi.et.wad.ui.Forms.Button
        Me.cmbDPType = New com.sap.bi.et.wad.ui.Forms.ComboBox
        Me.grpDPProperties = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.lblDPType = New com.sap.bi.et.wad.ui.Forms.Label
        Me.grpGeneral = New com.sap.bi.et.wad.ui.Forms.GroupBox
        Me.lblViewText = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnAdvanced = New com.sap.bi.et.wad.ui.Forms.Button
        Me.pnlBottom = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.pnlTop = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.txtTopName = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.txtTopDescription = New com.sap.bi.et.wad.ui.Forms.AccessibleLabel
        Me.pctTopLogo = New com.sap.bi.et.wad.ui.Forms.PictureBox
        Me.grpSelectQV.SuspendLayout()
        Me.grpGeneral.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnCancel.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.IsMouseDown = False
        Me.btnCancel.Location = New System.Drawing.Point(598, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyle = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOK.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.IsMouseDown = False
        Me.btnOK.Location = New System.Drawing.Point(498, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyle = False
        '
        'txtDPName
        '
        Me.txtDPName.Charlist = ""
        Me.txtDPName.InitReg = ""
        Me.txtDPName.Location = New System.Drawing.Point(128, 16)
        Me.txtDPName.MaxLength = 32
        Me.txtDPName.Name = "txtDPName"
        Me.txtDPName.RegKeyAppKey = ""
        Me.txtDPName.RegKeyValueKey = ""
        Me.txtDPName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.FalseCheck
        Me.txtDPName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.NoRestriction
        Me.txtDPName.Size = New System.Drawing.Size(208, 20)
        Me.txtDPName.TabIndex = 1
        Me.txtDPName.Text = ""
        Me.txtDPName.UseNativeCasing = True
        '
        'btnRename
        '
        Me.btnRename.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnRename.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnRename.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRename.IsMouseDown = False
        Me.btnRename.Location = New System.Drawing.Point(352, 16)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(24, 20)
        Me.btnRename.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnRename, "Rename")
        Me.btnRename.UseVisualStyle = False
        '
        'grpSelectQV
        '
        Me.grpSelectQV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSelectQV.BackColor = System.Drawing.SystemColors.Control
        Me.grpSelectQV.Controls.Add(Me.rbtView)
        Me.grpSelectQV.Controls.Add(Me.txtViewName)
        Me.grpSelectQV.Controls.Add(Me.btnOpenBWView)
        Me.grpSelectQV.Controls.Add(Me.rbtQuery)
        Me.grpSelectQV.Controls.Add(Me.txtQueryName)
        Me.grpSelectQV.Controls.Add(Me.btnOpenBWQuery)
        Me.grpSelectQV.Controls.Add(Me.rbtInfoProvider)
        Me.grpSelectQV.Controls.Add(Me.txtInfoProviderName)
        Me.grpSelectQV.Controls.Add(Me.btnOpenBWInfoProvider)
        Me.grpSelectQV.Controls.Add(Me.btnOpenBWSelObject)
        Me.grpSelectQV.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSelectQV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpSelectQV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpSelectQV.Location = New System.Drawing.Point(8, 170)
        Me.grpSelectQV.Name = "grpSelectQV"
        Me.grpSelectQV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpSelectQV.Size = New System.Drawing.Size(676, 135)
        Me.grpSelectQV.TabIndex = 5
        Me.grpSelectQV.TabStop = False
        Me.grpSelectQV.Text = "Data Provider Properties"
        '
        'rbtView
        '
        Me.rbtView.BackColor = System.Drawing.SystemColors.Control
        Me.rbtView.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtView.Location = New System.Drawing.Point(8, 25)
        Me.rbtView.Name = "rbtView"
        Me.rbtView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbtView.Size = New System.Drawing.Size(120, 20)
        Me.rbtView.TabIndex = 5
        Me.rbtView.TabStop = True
        Me.rbtView.Text = "View"
        '
        'txtViewName
        '
        Me.txtViewName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtViewName.BackColor = System.Drawing.SystemColors.Window
        Me.txtViewName.Charlist = ""
        Me.txtViewName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtViewName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtViewName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtViewName.InitReg = ""
        Me.txtViewName.Location = New System.Drawing.Point(128, 25)
        Me.txtViewName.Name = "txtViewName"
        Me.txtViewName.RegKeyAppKey = ""
        Me.txtViewName.RegKeyValueKey = ""
        Me.txtViewName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.FalseCheck
        Me.txtViewName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.NoRestriction
        Me.txtViewName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtViewName.Size = New System.Drawing.Size(508, 20)
        Me.txtViewName.TabIndex = 8
        Me.txtViewName.Text = ""
        Me.txtViewName.UseNativeCasing = True
        '
        'btnOpenBWView
        '
        Me.btnOpenBWView.AccessibleDescription = ""
        Me.btnOpenBWView.AccessibleName = ""
        Me.btnOpenBWView.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOpenBWView.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOpenBWView.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOpenBWView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenBWView.IsMouseDown = False
        Me.btnOpenBWView.Location = New System.Drawing.Point(644, 25)
        Me.btnOpenBWView.Name = "btnOpenBWView"
        Me.btnOpenBWView.Size = New System.Drawing.Size(24, 20)
        Me.btnOpenBWView.TabIndex = 9
        Me.btnOpenBWView.UseVisualStyle = False
        '
        'rbtQuery
        '
        Me.rbtQuery.BackColor = System.Drawing.SystemColors.Control
        Me.rbtQuery.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtQuery.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtQuery.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtQuery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtQuery.Location = New System.Drawing.Point(8, 65)
        Me.rbtQuery.Name = "rbtQuery"
        Me.rbtQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbtQuery.Size = New System.Drawing.Size(120, 20)
        Me.rbtQuery.TabIndex = 6
        Me.rbtQuery.Text = "Query"
        '
        'txtQueryName
        '
        Me.txtQueryName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQueryName.BackColor = System.Drawing.SystemColors.Window
        Me.txtQueryName.Charlist = ""
        Me.txtQueryName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtQueryName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQueryName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtQueryName.InitReg = ""
        Me.txtQueryName.Location = New System.Drawing.Point(128, 65)
        Me.txtQueryName.Name = "txtQueryName"
        Me.txtQueryName.RegKeyAppKey = ""
        Me.txtQueryName.RegKeyValueKey = ""
        Me.txtQueryName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.FalseCheck
        Me.txtQueryName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.NoRestriction
        Me.txtQueryName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtQueryName.Size = New System.Drawing.Size(508, 20)
        Me.txtQueryName.TabIndex = 10
        Me.txtQueryName.Text = ""
        Me.txtQueryName.UseNativeCasing = True
        '
        'btnOpenBWQuery
        '
        Me.btnOpenBWQuery.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOpenBWQuery.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOpenBWQuery.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOpenBWQuery.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenBWQuery.IsMouseDown = False
        Me.btnOpenBWQuery.Location = New System.Drawing.Point(644, 65)
        Me.btnOpenBWQuery.Name = "btnOpenBWQuery"
        Me.btnOpenBWQuery.Size = New System.Drawing.Size(24, 20)
        Me.btnOpenBWQuery.TabIndex = 11
        Me.btnOpenBWQuery.UseVisualStyle = False
        '
        'rbtInfoProvider
        '
        Me.rbtInfoProvider.BackColor = System.Drawing.SystemColors.Control
        Me.rbtInfoProvider.Cursor = System.Windows.Forms.Cursors.Default
        Me.rbtInfoProvider.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbtInfoProvider.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtInfoProvider.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbtInfoProvider.Location = New System.Drawing.Point(8, 105)
        Me.rbtInfoProvider.Name = "rbtInfoProvider"
        Me.rbtInfoProvider.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rbtInfoProvider.Size = New System.Drawing.Size(120, 20)
        Me.rbtInfoProvider.TabIndex = 7
        Me.rbtInfoProvider.Text = "InfoProvider"
        '
        'txtInfoProviderName
        '
        Me.txtInfoProviderName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfoProviderName.BackColor = System.Drawing.SystemColors.Window
        Me.txtInfoProviderName.Charlist = ""
        Me.txtInfoProviderName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInfoProviderName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfoProviderName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtInfoProviderName.InitReg = ""
        Me.txtInfoProviderName.Location = New System.Drawing.Point(128, 105)
        Me.txtInfoProviderName.Name = "txtInfoProviderName"
        Me.txtInfoProviderName.RegKeyAppKey = ""
        Me.txtInfoProviderName.RegKeyValueKey = ""
        Me.txtInfoProviderName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.FalseCheck
        Me.txtInfoProviderName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.NoRestriction
        Me.txtInfoProviderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtInfoProviderName.Size = New System.Drawing.Size(508, 20)
        Me.txtInfoProviderName.TabIndex = 12
        Me.txtInfoProviderName.Text = ""
        Me.txtInfoProviderName.UseNativeCasing = True
        '
        'btnOpenBWInfoProvider
        '
        Me.btnOpenBWInfoProvider.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOpenBWInfoProvider.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOpenBWInfoProvider.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOpenBWInfoProvider.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenBWInfoProvider.IsMouseDown = False
        Me.btnOpenBWInfoProvider.Location = New System.Drawing.Point(644, 105)
        Me.btnOpenBWInfoProvider.Name = "btnOpenBWInfoProvider"
        Me.btnOpenBWInfoProvider.Size = New System.Drawing.Size(24, 20)
        Me.btnOpenBWInfoProvider.TabIndex = 13
        Me.btnOpenBWInfoProvider.UseVisualStyle = False
        '
        'btnOpenBWSelObject
        '
        Me.btnOpenBWSelObject.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOpenBWSelObject.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnOpenBWSelObject.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnOpenBWSelObject.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenBWSelObject.IsMouseDown = False
        Me.btnOpenBWSelObject.Location = New System.Drawing.Point(644, 150)
        Me.btnOpenBWSelObject.Name = "btnOpenBWSelObject"
        Me.btnOpenBWSelObject.Size = New System.Drawing.Size(22, 22)
        Me.btnOpenBWSelObject.TabIndex = 99
        Me.btnOpenBWSelObject.UseVisualStyle = False
        Me.btnOpenBWSelObject.Visible = False
        '
        'lblDPName
        '
        Me.lblDPName.Location = New System.Drawing.Point(8, 16)
        Me.lblDPName.Name = "lblDPName"
        Me.lblDPName.Size = New System.Drawing.Size(120, 20)
        Me.lblDPName.TabIndex = 0
        Me.lblDPName.Text = "Name"
        Me.lblDPName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelete
        '
        Me.btnDelete.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnDelete.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.IsMouseDown = False
        Me.btnDelete.Location = New System.Drawing.Point(14, 10)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 22)
        Me.btnDelete.TabIndex = 14
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyle = False
        '
        'cmbDPType
        '
        Me.cmbDPType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDPType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDPType.Items.AddRange(New Object() {"QueryView data provider", "Filter data provider"})
        Me.cmbDPType.Location = New System.Drawing.Point(128, 48)
        Me.cmbDPType.Name = "cmbDPType"
        Me.cmbDPType.Size = New System.Drawing.Size(512, 21)
        Me.cmbDPType.TabIndex = 4
        '
        'grpDPProperties
        '
        Me.grpDPProperties.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpDPProperties.BackColor = System.Drawing.SystemColors.Control
        Me.grpDPProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpDPProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.grpDPProperties.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpDPProperties.Location = New System.Drawing.Point(8, 170)
        Me.grpDPProperties.Name = "grpDPProperties"
        Me.grpDPProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpDPProperties.Size = New System.Drawing.Size(676, 140)
        Me.grpDPProperties.TabIndex = 5
        Me.grpDPProperties.TabStop = False
        Me.grpDPProperties.Text = "Data Provider Properties"
        Me.grpDPProperties.Visible = False
        '
        'lblDPType
        '
        Me.lblDPType.Location = New System.Drawing.Point(8, 48)
        Me.lblDPType.Name = "lblDPType"
        Me.lblDPType.Size = New System.Drawing.Size(120, 20)
        Me.lblDPType.TabIndex = 3
        Me.lblDPType.Text = "Type"
        Me.lblDPType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpGeneral
        '
        Me.grpGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.grpGeneral.Controls.Add(Me.lblDPName)
        Me.grpGeneral.Controls.Add(Me.txtDPName)
        Me.grpGeneral.Controls.Add(Me.btnRename)
        Me.grpGeneral.Controls.Add(Me.lblDPType)
        Me.grpGeneral.Controls.Add(Me.cmbDPType)
        Me.grpGeneral.Controls.Add(Me.lblViewText)
        Me.grpGeneral.Controls.Add(Me.btnAdvanced)
        Me.grpGeneral.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpGeneral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.grpGeneral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpGeneral.Location = New System.Drawing.Point(8, 80)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpGeneral.Size = New System.Drawing.Size(676, 80)
        Me.grpGeneral.TabIndex = 0
        Me.grpGeneral.TabStop = False
        Me.grpGeneral.Text = "General"
        '
        'lblViewText
        '
        Me.lblViewText.Location = New System.Drawing.Point(408, 16)
        Me.lblViewText.Name = "lblViewText"
        Me.lblViewText.Size = New System.Drawing.Size(120, 20)
        Me.lblViewText.TabIndex = 99
        Me.lblViewText.Text = "Type"
        Me.lblViewText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblViewText.Visible = False
        '
        'btnAdvanced
        '
        Me.btnAdvanced.AccessibleDescription = ""
        Me.btnAdvanced.AccessibleName = ""
        Me.btnAdvanced.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnAdvanced.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnAdvanced.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnAdvanced.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdvanced.IsMouseDown = False
        Me.btnAdvanced.Location = New System.Drawing.Point(644, 48)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(24, 20)
        Me.btnAdvanced.TabIndex = 9
        Me.btnAdvanced.UseVisualStyle = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBottom.Controls.Add(Me.btnDelete)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Location = New System.Drawing.Point(-5, 317)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(707, 45)
        Me.pnlBottom.TabIndex = 17
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTop.Controls.Add(Me.txtTopName)
        Me.pnlTop.Controls.Add(Me.txtTopDescription)
        Me.pnlTop.Controls.Add(Me.pctTopLogo)
        Me.pnlTop.Location = New System.Drawing.Point(-1, -1)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(696, 70)
        Me.pnlTop.TabIndex = 0
        '
        'txtTopName
        '
        Me.txtTopName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopName.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopName.Location = New System.Drawing.Point(20, 5)
        Me.txtTopName.Name = "txtTopName"
        Me.txtTopName.Size = New System.Drawing.Size(612, 20)
        Me.txtTopName.TabIndex = 1
        Me.txtTopName.TabStop = True
        Me.txtTopName.Text = "Edit Data Provider Properties"
        '
        'txtTopDescription
        '
        Me.txtTopDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopDescription.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txtTopDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTopDescription.Location = New System.Drawing.Point(40, 25)
        Me.txtTopDescription.Name = "txtTopDescription"
        Me.txtTopDescription.Size = New System.Drawing.Size(595, 45)
        Me.txtTopDescription.TabIndex = 2
        Me.txtTopDescription.TabStop = True
        Me.txtTopDescription.Text = "Set the name and type of the Data Provider and select the source of the data."
        '
        'pctTopLogo
        '
        Me.pctTopLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctTopLogo.BackColor = System.Drawing.SystemColors.Window
        Me.pctTopLogo.Image = CType(resources.GetObject("pctTopLogo.Image"), System.Drawing.Image)
        Me.pctTopLogo.Location = New System.Drawing.Point(643, 14)
        Me.pctTopLogo.Name = "pctTopLogo"
        Me.pctTopLogo.Size = New System.Drawing.Size(32, 32)
        Me.pctTopLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctTopLogo.TabIndex = 0
        Me.pctTopLogo.TabStop = False
        '
        'WADdlgMaintainDP
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(694, 358)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.grpGeneral)
        Me.Controls.Add(Me.pnlTop)
        Me.Controls.Add(Me.grpSelectQV)
        Me.Controls.Add(Me.grpDPProperties)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "WADdlgMaintainDP"
        Me.Text = "Data provider"
        Me.grpSelectQV.ResumeLayout(False)
        Me.grpGeneral.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
