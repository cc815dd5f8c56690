Partial Class WADCtlEditViewRTF2
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ocxRTFHTML As com.sap.bi.et.wad.wadrtfservices.WADRTFISColorEditor
    Friend WithEvents Panel1 As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblStatus As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents btnCheckEdits As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnRectify As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents chkDiffFirst As com.sap.bi.et.wad.ui.Forms.CheckBox
    Friend WithEvents btnVerifyBAckend As com.sap.bi.et.wad.ui.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADCtlEditViewRTF2))
        Me.ocxRTFHTML = New com.sap.bi.et.wad.wadrtfservices.WADRTFISColorEditor()
        Me.btnCheckEdits = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel()
        Me.chkDiffFirst = New com.sap.bi.et.wad.ui.Forms.CheckBox()
        Me.lblStatus = New com.sap.bi.et.wad.ui.Forms.Label()
        Me.btnRectify = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.btnVerifyBAckend = New com.sap.bi.et.wad.ui.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ocxRTFHTML
        '
        Me.ocxRTFHTML.AcceptsTab = True
        Me.ocxRTFHTML.AllowDrop = True
        Me.ocxRTFHTML.ChecksOff = False
        Me.ocxRTFHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxRTFHTML.HideSelection = False
        Me.ocxRTFHTML.Location = New System.Drawing.Point(0, 24)
        Me.ocxRTFHTML.mdbgtxtEvents = Nothing
        Me.ocxRTFHTML.mdbgtxtState = Nothing
        Me.ocxRTFHTML.Name = "ocxRTFHTML"
        Me.ocxRTFHTML.Size = New System.Drawing.Size(564, 361)
        Me.ocxRTFHTML.TabIndex = 0
        Me.ocxRTFHTML.Text = "WADRTFISEditor"
        '
        'btnCheckEdits
        '
        Me.btnCheckEdits.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnCheckEdits.Image = CType(resources.GetObject("btnCheckEdits.Image"), System.Drawing.Image)
        Me.btnCheckEdits.Location = New System.Drawing.Point(8, 0)
        Me.btnCheckEdits.Name = "btnCheckEdits"
        Me.btnCheckEdits.Size = New System.Drawing.Size(33, 24)
        Me.btnCheckEdits.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Controls.Add(Me.btnVerifyBAckend)
        Me.Panel1.Controls.Add(Me.chkDiffFirst)
        Me.Panel1.Controls.Add(Me.lblStatus)
        Me.Panel1.Controls.Add(Me.btnRectify)
        Me.Panel1.Controls.Add(Me.btnCheckEdits)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(564, 24)
        Me.Panel1.TabIndex = 2
        '
        'chkDiffFirst
        '
        Me.chkDiffFirst.Location = New System.Drawing.Point(216, 0)
        Me.chkDiffFirst.Name = "chkDiffFirst"
        Me.chkDiffFirst.Size = New System.Drawing.Size(72, 24)
        Me.chkDiffFirst.TabIndex = 5
        Me.chkDiffFirst.Text = "ShowDiff"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(352, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(168, 16)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Label1"
        '
        'btnRectify
        '
        Me.btnRectify.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnRectify.Image = CType(resources.GetObject("btnRectify.Image"), System.Drawing.Image)
        Me.btnRectify.Location = New System.Drawing.Point(104, 0)
        Me.btnRectify.Name = "btnRectify"
        Me.btnRectify.Size = New System.Drawing.Size(37, 23)
        Me.btnRectify.TabIndex = 1
        '
        'btnVerifyBAckend
        '
        Me.btnVerifyBAckend.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnVerifyBAckend.Image = CType(resources.GetObject("btnVerifyBAckend.Image"), System.Drawing.Image)
        Me.btnVerifyBAckend.Location = New System.Drawing.Point(57, 1)
        Me.btnVerifyBAckend.Name = "btnVerifyBAckend"
        Me.btnVerifyBAckend.Size = New System.Drawing.Size(33, 24)
        Me.btnVerifyBAckend.TabIndex = 6
        '
        'WADCtlEditViewRTF2
        '
        Me.Controls.Add(Me.ocxRTFHTML)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "WADCtlEditViewRTF2"
        Me.Size = New System.Drawing.Size(564, 385)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
