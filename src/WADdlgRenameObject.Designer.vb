Imports com.sap.bi.et.wad.ui.Controls
Imports com.sap.bi.et.wad.ui.Forms

Partial Class WADdlgRenameObject

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents lblOldName As Label
    Friend WithEvents lblNewName As Label
    Friend WithEvents txtNewName As BExBCTextBox
    Friend WithEvents txtOldName As BExBCTextBox
    Friend WithEvents Panel1 As Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgRenameObject))
        Me.btnCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.txtNewName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblOldName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnDelete = New com.sap.bi.et.wad.ui.Forms.Button
        Me.txtOldName = New com.sap.bi.et.wad.ui.Controls.BExBCTextBox
        Me.lblNewName = New com.sap.bi.et.wad.ui.Forms.Label
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.Panel1.SuspendLayout()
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
        Me.btnCancel.Location = New System.Drawing.Point(268, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 90030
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
        Me.btnOK.Location = New System.Drawing.Point(168, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 90020
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyle = False
        '
        'txtNewName
        '
        Me.txtNewName.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNewName.Charlist = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
        Me.txtNewName.InitReg = ""
        Me.txtNewName.Location = New System.Drawing.Point(150, 38)
        Me.txtNewName.MaxLength = 32
        Me.txtNewName.Name = "txtNewName"
        Me.txtNewName.RegKeyAppKey = ""
        Me.txtNewName.RegKeyValueKey = ""
        Me.txtNewName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.User
        Me.txtNewName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.RestrictNameNoSpecialChars
        Me.txtNewName.Size = New System.Drawing.Size(208, 20)
        Me.txtNewName.TabIndex = 10040
        Me.txtNewName.Text = ""
        Me.txtNewName.UseNativeCasing = True
        '
        'lblOldName
        '
        Me.lblOldName.Location = New System.Drawing.Point(8, 8)
        Me.lblOldName.Name = "lblOldName"
        Me.lblOldName.Size = New System.Drawing.Size(136, 20)
        Me.lblOldName.TabIndex = 10010
        Me.lblOldName.Text = "old name"
        Me.lblOldName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDelete
        '
        Me.btnDelete.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Classic
        Me.btnDelete.ComboEditBackColor = System.Drawing.Color.Empty
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelete.IsMouseDown = False
        Me.btnDelete.Location = New System.Drawing.Point(10, 10)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(90, 22)
        Me.btnDelete.TabIndex = 90010
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyle = False
        '
        'txtOldName
        '
        Me.txtOldName.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.txtOldName.Charlist = ""
        Me.txtOldName.ForeColor = System.Drawing.Color.Black
        Me.txtOldName.InitReg = ""
        Me.txtOldName.Location = New System.Drawing.Point(150, 8)
        Me.txtOldName.MaxLength = 32
        Me.txtOldName.Name = "txtOldName"
        Me.txtOldName.ReadOnly = True
        Me.txtOldName.RegKeyAppKey = ""
        Me.txtOldName.RegKeyValueKey = ""
        Me.txtOldName.RegMode = com.sap.bi.et.common.BExControls.BExControlsConst.EnumRegMode.User
        Me.txtOldName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.None
        Me.txtOldName.Size = New System.Drawing.Size(208, 20)
        Me.txtOldName.TabIndex = 10020
        Me.txtOldName.Text = ""
        Me.txtOldName.UseNativeCasing = True
        '
        'lblNewName
        '
        Me.lblNewName.Location = New System.Drawing.Point(8, 38)
        Me.lblNewName.Name = "lblNewName"
        Me.lblNewName.Size = New System.Drawing.Size(136, 20)
        Me.lblNewName.TabIndex = 10030
        Me.lblNewName.Text = "new name"
        Me.lblNewName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Location = New System.Drawing.Point(-1, 65)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(370, 45)
        Me.Panel1.TabIndex = 7
        '
        'WADdlgRenameObject
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(364, 103)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblNewName)
        Me.Controls.Add(Me.txtNewName)
        Me.Controls.Add(Me.txtOldName)
        Me.Controls.Add(Me.lblOldName)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WADdlgRenameObject"
        Me.Text = "Rename XXXX"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
