Imports com.sap.bi.et.wad.wadconst

Partial Class WADCtlEditViewTXT
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Friend WithEvents ocxTXTHTML As com.sap.bi.et.wad.ui.Forms.RichTextBox
    Friend WithEvents Panel1 As com.sap.bi.et.wad.ui.Forms.Panel
    Friend WithEvents lblStatus As com.sap.bi.et.wad.ui.Forms.Label
    Friend WithEvents btnCheckEdits As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnRectify As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnRevertEdits As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents btnCheckDiff As com.sap.bi.et.wad.ui.Forms.Button
    Friend WithEvents chkDiffFirst As com.sap.bi.et.wad.ui.Forms.CheckBox
    Private components As System.ComponentModel.IContainer

    '''NOTE: The following procedure is required by the Windows Form Designer
    '''It can be modified using the Windows Form Designer.  
    '''Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ocxTXTHTML = New com.sap.bi.et.wad.ui.Forms.RichTextBox
        Me.btnCheckEdits = New com.sap.bi.et.wad.ui.Forms.Button
        Me.Panel1 = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.chkDiffFirst = New com.sap.bi.et.wad.ui.Forms.CheckBox
        Me.btnCheckDiff = New com.sap.bi.et.wad.ui.Forms.Button
        Me.lblStatus = New com.sap.bi.et.wad.ui.Forms.Label
        Me.btnRevertEdits = New com.sap.bi.et.wad.ui.Forms.Button
        Me.btnRectify = New com.sap.bi.et.wad.ui.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ocxtxthtml
        '
        Me.ocxTXTHTML.AllowDrop = True
        Me.ocxTXTHTML.Dock = DockStyle.Fill
        Me.ocxTXTHTML.Location = New System.Drawing.Point(0, 24)
        Me.ocxTXTHTML.Name = "ocxtxthtml"
        Me.ocxTXTHTML.Size = New System.Drawing.Size(564, 361)
        Me.ocxTXTHTML.TabIndex = 0
        '
        'btnCheckEdits
        '
        Me.btnCheckEdits.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnCheckEdits.Location = New System.Drawing.Point(8, 0)
        Me.btnCheckEdits.Name = "btnCheckEdits"
        Me.btnCheckEdits.Size = New System.Drawing.Size(88, 16)
        Me.btnCheckEdits.TabIndex = 1
        Me.btnCheckEdits.Text = "CheckEdits"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkDiffFirst, Me.btnCheckDiff, Me.lblStatus, Me.btnRevertEdits, Me.btnRectify, Me.btnCheckEdits})
        Me.Panel1.Dock = DockStyle.Top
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
        'btnCheckDiff
        '
        Me.btnCheckDiff.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCheckDiff.Location = New System.Drawing.Point(288, 0)
        Me.btnCheckDiff.Name = "btnCheckDiff"
        Me.btnCheckDiff.Size = New System.Drawing.Size(56, 16)
        Me.btnCheckDiff.TabIndex = 4
        Me.btnCheckDiff.Text = "Check & Diff"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(352, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(168, 16)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Label1"
        '
        'btnRevertEdits
        '
        Me.btnRevertEdits.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnRevertEdits.Location = New System.Drawing.Point(160, 0)
        Me.btnRevertEdits.Name = "btnRevertEdits"
        Me.btnRevertEdits.Size = New System.Drawing.Size(72, 16)
        Me.btnRevertEdits.TabIndex = 2
        Me.btnRevertEdits.Text = "RevertEdits"
        '
        'btnRectify
        '
        Me.btnRectify.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnRectify.Location = New System.Drawing.Point(104, 0)
        Me.btnRectify.Name = "btnRectify"
        Me.btnRectify.Size = New System.Drawing.Size(48, 16)
        Me.btnRectify.TabIndex = 1
        Me.btnRectify.Text = "Correct"
        '
        'WADCtlEditViewRTF
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ocxTXTHTML, Me.Panel1})
        Me.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "WADCtlEditViewRTF"
        Me.Size = New System.Drawing.Size(564, 385)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
