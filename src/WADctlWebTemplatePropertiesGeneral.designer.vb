<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class WADctlWebTemplatePropertiesGeneral
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

#Region "Vom Komponenten-Designer generierter Code"

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    Friend WithEvents lblName As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblDesc As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtDescription As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents txtTechName As com.sap.bi.et.wad.ui.Forms.TextBox
    Friend WithEvents grpTemplate As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents pnlContent As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTemplateInformation As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlStyles As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlBorderTemplateInformation As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTopStyles As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlBorderStyles As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents pnlTopTemplateInformation As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents grpLastChange As com.sap.bi.et.wad.ui.Forms.GroupBox
    Friend WithEvents lblOwner As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblLastChangedBy As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents lblLastChangedOn As com.sap.bi.et.wad.ui.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblName = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblDesc = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.grpTemplate = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.txtTechName = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.txtDescription = New com.sap.bi.et.wad.ui.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpLastChange = New com.sap.bi.et.wad.ui.Forms.GroupBox()
        Me.lblOwner = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblLastChangedBy = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.lblLastChangedOn = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.pnlTemplateInformation = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlBorderTemplateInformation = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlContent = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlTopStyles = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlStyles = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlBorderStyles = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.pnlTopTemplateInformation = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.grpTemplate.SuspendLayout()
        Me.grpLastChange.SuspendLayout()
        Me.pnlTemplateInformation.SuspendLayout()
        Me.pnlContent.SuspendLayout()
        Me.pnlTopStyles.SuspendLayout()
        Me.pnlStyles.SuspendLayout()
        Me.pnlTopTemplateInformation.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblName.Location = New System.Drawing.Point(8, 16)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(232, 16)
        Me.lblName.TabIndex = 10020
        Me.lblName.Text = "Name"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDesc
        '
        Me.lblDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDesc.Location = New System.Drawing.Point(8, 52)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(232, 16)
        Me.lblDesc.TabIndex = 10040
        Me.lblDesc.Text = "Description"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpTemplate
        '
        Me.grpTemplate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpTemplate.Controls.Add(Me.lblName)
        Me.grpTemplate.Controls.Add(Me.txtTechName)
        Me.grpTemplate.Controls.Add(Me.lblDesc)
        Me.grpTemplate.Controls.Add(Me.txtDescription)
        Me.grpTemplate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpTemplate.Location = New System.Drawing.Point(5, 10)
        Me.grpTemplate.Name = "grpTemplate"
        Me.grpTemplate.Size = New System.Drawing.Size(250, 95)
        Me.grpTemplate.TabIndex = 10010
        Me.grpTemplate.TabStop = False
        Me.grpTemplate.Text = "Template information"
        '
        'txtTechName
        '
        Me.txtTechName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTechName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTechName.Location = New System.Drawing.Point(8, 32)
        Me.txtTechName.Name = "txtTechName"
        Me.txtTechName.ReadOnly = True
        Me.txtTechName.Size = New System.Drawing.Size(170, 20)
        Me.txtTechName.TabIndex = 10030
        Me.txtTechName.Text = "TECHNAME"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescription.Location = New System.Drawing.Point(8, 70)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(234, 20)
        Me.txtDescription.TabIndex = 10050
        Me.txtDescription.Text = ""
        '
        'grpLastChange
        '
        Me.grpLastChange.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLastChange.Controls.Add(Me.lblOwner)
        Me.grpLastChange.Controls.Add(Me.lblLastChangedBy)
        Me.grpLastChange.Controls.Add(Me.lblLastChangedOn)
        Me.grpLastChange.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpLastChange.Location = New System.Drawing.Point(5, 10)
        Me.grpLastChange.Name = "grpLastChange"
        Me.grpLastChange.Size = New System.Drawing.Size(250, 70)
        Me.grpLastChange.TabIndex = 7
        Me.grpLastChange.TabStop = False
        Me.grpLastChange.Text = "Last Changed"
        '
        'lblOwner
        '
        Me.lblOwner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOwner.Location = New System.Drawing.Point(8, 16)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(235, 16)
        Me.lblOwner.TabIndex = 10020
        Me.lblOwner.Text = "Owner"
        Me.lblOwner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastChangedBy
        '
        Me.lblLastChangedBy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastChangedBy.Location = New System.Drawing.Point(8, 32)
        Me.lblLastChangedBy.Name = "lblLastChangedBy"
        Me.lblLastChangedBy.Size = New System.Drawing.Size(235, 16)
        Me.lblLastChangedBy.TabIndex = 10020
        Me.lblLastChangedBy.Text = "Changed By"
        Me.lblLastChangedBy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastChangedOn
        '
        Me.lblLastChangedOn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLastChangedOn.Location = New System.Drawing.Point(8, 48)
        Me.lblLastChangedOn.Name = "lblLastChangedOn"
        Me.lblLastChangedOn.Size = New System.Drawing.Size(235, 16)
        Me.lblLastChangedOn.TabIndex = 10020
        Me.lblLastChangedOn.Text = "Date / Time"
        Me.lblLastChangedOn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTemplateInformation
        '
        Me.pnlTemplateInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTemplateInformation.BackColor = System.Drawing.SystemColors.Window
        Me.pnlTemplateInformation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTemplateInformation.Controls.Add(Me.pnlBorderTemplateInformation)
        Me.pnlTemplateInformation.Controls.Add(Me.grpTemplate)
        Me.pnlTemplateInformation.Location = New System.Drawing.Point(0, 5)
        Me.pnlTemplateInformation.Name = "pnlTemplateInformation"
        Me.pnlTemplateInformation.Size = New System.Drawing.Size(260, 110)
        Me.pnlTemplateInformation.TabIndex = 1
        '
        'pnlBorderTemplateInformation
        '
        Me.pnlBorderTemplateInformation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBorderTemplateInformation.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBorderTemplateInformation.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorderTemplateInformation.Name = "pnlBorderTemplateInformation"
        Me.pnlBorderTemplateInformation.Size = New System.Drawing.Size(320, 5)
        Me.pnlBorderTemplateInformation.TabIndex = 126
        '
        'pnlContent
        '
        Me.pnlContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlContent.BackColor = System.Drawing.SystemColors.Window
        Me.pnlContent.Controls.Add(Me.pnlTopStyles)
        Me.pnlContent.Controls.Add(Me.pnlTopTemplateInformation)
        Me.pnlContent.Location = New System.Drawing.Point(5, 5)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(260, 375)
        Me.pnlContent.TabIndex = 8
        '
        'pnlTopStyles
        '
        Me.pnlTopStyles.Controls.Add(Me.pnlStyles)
        Me.pnlTopStyles.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopStyles.Location = New System.Drawing.Point(0, 115)
        Me.pnlTopStyles.Name = "pnlTopStyles"
        Me.pnlTopStyles.Size = New System.Drawing.Size(260, 120)
        Me.pnlTopStyles.TabIndex = 3
        '
        'pnlStyles
        '
        Me.pnlStyles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlStyles.BackColor = System.Drawing.SystemColors.Window
        Me.pnlStyles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlStyles.Controls.Add(Me.pnlBorderStyles)
        Me.pnlStyles.Controls.Add(Me.grpLastChange)
        Me.pnlStyles.Location = New System.Drawing.Point(0, 5)
        Me.pnlStyles.Name = "pnlStyles"
        Me.pnlStyles.Size = New System.Drawing.Size(260, 85)
        Me.pnlStyles.TabIndex = 1
        '
        'pnlBorderStyles
        '
        Me.pnlBorderStyles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBorderStyles.BackColor = System.Drawing.SystemColors.Highlight
        Me.pnlBorderStyles.Location = New System.Drawing.Point(0, 0)
        Me.pnlBorderStyles.Name = "pnlBorderStyles"
        Me.pnlBorderStyles.Size = New System.Drawing.Size(320, 5)
        Me.pnlBorderStyles.TabIndex = 126
        '
        'pnlTopTemplateInformation
        '
        Me.pnlTopTemplateInformation.Controls.Add(Me.pnlTemplateInformation)
        Me.pnlTopTemplateInformation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopTemplateInformation.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopTemplateInformation.Name = "pnlTopTemplateInformation"
        Me.pnlTopTemplateInformation.Size = New System.Drawing.Size(260, 115)
        Me.pnlTopTemplateInformation.TabIndex = 2
        '
        'WADctlWebTemplatePropertiesGeneral
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.pnlContent)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WADctlWebTemplatePropertiesGeneral"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(270, 385)
        Me.grpTemplate.ResumeLayout(False)
        Me.grpLastChange.ResumeLayout(False)
        Me.pnlTemplateInformation.ResumeLayout(False)
        Me.pnlContent.ResumeLayout(False)
        Me.pnlTopStyles.ResumeLayout(False)
        Me.pnlStyles.ResumeLayout(False)
        Me.pnlTopTemplateInformation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
