Partial Class WADctlEditViewTabularView
    Inherits WADctlBaseEditViewDelayed

	'UserControl overrides dispose to clean up the component list.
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
	Friend WithEvents lsvMItems As com.sap.bi.et.wad.ui.Forms.ListView
	Friend WithEvents cmbOrder As com.sap.bi.et.wad.ui.Forms.ComboBox
	Friend WithEvents lblOrder As com.sap.bi.et.wad.ui.Forms.Label
	Friend WithEvents chkDataProviders As com.sap.bi.et.wad.ui.Forms.CheckBox
	Friend WithEvents chkCommands As com.sap.bi.et.wad.ui.Forms.CheckBox
	Friend WithEvents chkItems As com.sap.bi.et.wad.ui.Forms.CheckBox
	Friend WithEvents lcoName As com.sap.bi.et.wad.ui.Forms.ColumnHeader
	Friend WithEvents lcoDataProvider As com.sap.bi.et.wad.ui.Forms.ColumnHeader
	Friend WithEvents lcoLibItem As com.sap.bi.et.wad.ui.Forms.ColumnHeader
    Friend WithEvents btnDelete As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnHelp As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents cmnuObject As com.sap.bi.et.wad.ui.Forms.ContextMenu
    Friend WithEvents mnuEdit As com.sap.bi.et.wad.ui.Forms.MenuItem
    Friend WithEvents mnuSep As com.sap.bi.et.wad.ui.Forms.MenuItem
    Friend WithEvents mnuDelete As com.sap.bi.et.wad.ui.Forms.MenuItem
    Friend WithEvents mnuRename As com.sap.bi.et.wad.ui.Forms.MenuItem
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lsvMItems = New com.sap.bi.et.wad.ui.Forms.ListView
		Me.lcoName = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
		Me.lcoDataProvider = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
		Me.lcoLibItem = New com.sap.bi.et.wad.ui.Forms.ColumnHeader
        Me.cmnuObject = New com.sap.bi.et.wad.ui.Forms.ContextMenu
        Me.mnuRename = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuEdit = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuSep = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.mnuDelete = New com.sap.bi.et.wad.ui.Forms.MenuItem
		Me.chkDataProviders = New com.sap.bi.et.wad.ui.Forms.CheckBox
		Me.chkCommands = New com.sap.bi.et.wad.ui.Forms.CheckBox
		Me.chkItems = New com.sap.bi.et.wad.ui.Forms.CheckBox
		Me.cmbOrder = New com.sap.bi.et.wad.ui.Forms.ComboBox
		Me.lblOrder = New com.sap.bi.et.wad.ui.Forms.Label
		Me.btnDelete = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnHelp = New com.sap.bi.et.wad.ui.Forms.Button
		Me.SuspendLayout()
		'
		'lsvMItems
		'
		Me.lsvMItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.lsvMItems.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lcoName, Me.lcoDataProvider, Me.lcoLibItem})
        Me.lsvMItems.ContextMenu = Me.cmnuObject
		Me.lsvMItems.GridLines = True
		Me.lsvMItems.AllowDrop = True
		Me.lsvMItems.Location = New System.Drawing.Point(10, 30)
		Me.lsvMItems.MultiSelect = False
		Me.lsvMItems.Name = "lsvMItems"
		Me.lsvMItems.Size = New System.Drawing.Size(465, 220)
		Me.lsvMItems.TabIndex = 30010
		Me.lsvMItems.View = System.Windows.Forms.View.Details
		Me.lsvMItems.FullRowSelect = True
		'
		'lcoName
		'
		Me.lcoName.Text = "Name"
		Me.lcoName.Width = 240
		'
		'lcoDataProvider
		'
		Me.lcoDataProvider.Text = "Data Provider"
		Me.lcoDataProvider.Width = 180
		'
		'lcoLibItem
		'
		Me.lcoLibItem.Text = "Library Item"
		Me.lcoLibItem.Width = 240
		'
		'cmnuObject
		'
        Me.cmnuObject.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRename, Me.mnuEdit, Me.mnuSep, Me.mnuDelete})
		'
        'mnuRename
        '
        Me.mnuRename.Index = 0
        Me.mnuRename.Text = "Rename"
        Me.mnuRename.Visible = False
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.Text = "Edit"
        '
        'mnuSep
        '
        Me.mnuSep.Index = 2
        Me.mnuSep.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 3
        Me.mnuDelete.Text = "Delete"
		'
		'chkDataProviders
		'
		Me.chkDataProviders.Location = New System.Drawing.Point(90, 3)
		Me.chkDataProviders.Name = "chkDataProviders"
		Me.chkDataProviders.Size = New System.Drawing.Size(140, 24)
		Me.chkDataProviders.TabIndex = 20020
		Me.chkDataProviders.Text = "Data providers"
		'
		'chkCommands
		'
		Me.chkCommands.Location = New System.Drawing.Point(230, 3)
		Me.chkCommands.Name = "chkCommands"
		Me.chkCommands.Size = New System.Drawing.Size(120, 24)
		Me.chkCommands.TabIndex = 20030
		Me.chkCommands.Text = "Commands"
		'
		'chkItems
		'
		Me.chkItems.Location = New System.Drawing.Point(10, 3)
		Me.chkItems.Name = "chkItems"
		Me.chkItems.Size = New System.Drawing.Size(80, 24)
		Me.chkItems.TabIndex = 20010
		Me.chkItems.Text = "Items"
		'
		'cmbOrder
		'
		Me.cmbOrder.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.cmbOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbOrder.Location = New System.Drawing.Point(305, 3)
		Me.cmbOrder.Name = "cmbOrder"
		Me.cmbOrder.Size = New System.Drawing.Size(165, 21)
		Me.cmbOrder.TabIndex = 20050
		'
		'lblOrder
		'
		Me.lblOrder.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.lblOrder.Location = New System.Drawing.Point(232, 3)
		Me.lblOrder.Name = "lblOrder"
		Me.lblOrder.Size = New System.Drawing.Size(70, 21)
		Me.lblOrder.TabIndex = 20040
		Me.lblOrder.Text = "Order"
		'
		'btnDelete
		'
		Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
		Me.btnDelete.Location = New System.Drawing.Point(402, 233)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(79, 20)
		Me.btnDelete.TabIndex = 50020
		Me.btnDelete.Text = "Delete"
		Me.btnDelete.Enabled = False
        Me.btnDelete.Visible = False
		'
		'btnHelp
		'
		Me.btnHelp.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
		Me.btnHelp.Location = New System.Drawing.Point(5, 234)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(79, 20)
		Me.btnHelp.TabIndex = 50010
		Me.btnHelp.Text = "Help"
        Me.btnHelp.Visible = False
        '
        'WADctlTabularView
		'
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnDelete)
		Me.Controls.Add(Me.lblOrder)
		Me.Controls.Add(Me.cmbOrder)
		Me.Controls.Add(Me.chkItems)
		Me.Controls.Add(Me.chkCommands)
		Me.Controls.Add(Me.chkDataProviders)
		Me.Controls.Add(Me.lsvMItems)
		Me.Name = "WADctlTabularView"
		Me.Size = New System.Drawing.Size(486, 258)
		Me.ResumeLayout(False)

	End Sub

End Class
