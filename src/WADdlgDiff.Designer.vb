Imports com.sap.bi.et.common.BExHTMLBrowser
Imports WADForm = com.sap.bi.et.wad.ui.Forms.Form
Imports WADButton = com.sap.bi.et.wad.ui.Forms.Button
Imports WADPanel = com.sap.bi.et.wad.ui.Forms.Panel
Imports WADRadioButton = com.sap.bi.et.wad.ui.Forms.RadioButton
Imports WADcomboBox = com.sap.bi.et.wad.ui.Forms.ComboBox


Partial Public Class WADdlgDiff
    Inherits WADForm

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As WADButton
    Friend WithEvents Panel1 As WADPanel
    Friend WithEvents rbtDelta As WADRadioButton
    Friend WithEvents rbtAll As WADRadioButton
    Friend WithEvents Button2 As WADButton
    Friend WithEvents ctlDifference As BExHTMLBrowser2
    Friend WithEvents cmbDiff As WADcomboBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New WADButton
        Me.Panel1 = New WADPanel
        Me.Button2 = New WADButton
        Me.rbtAll = New WADRadioButton
        Me.rbtDelta = New WADRadioButton
        Me.ctlDifference = New com.sap.bi.et.common.BExHTMLBrowser.BExHTMLBrowser2
        Me.cmbDiff = New WADcomboBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(264, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Accept"
        '
        'Panel1
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbDiff, Me.Button2, Me.Button1, Me.rbtAll, Me.rbtDelta})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 241)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(440, 32)
        Me.Panel1.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(352, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 24)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Reject"
        '
        'rbtAll
        '
        Me.rbtAll.Checked = True
        Me.rbtAll.Location = New System.Drawing.Point(64, 8)
        Me.rbtAll.Name = "rbtAll"
        Me.rbtAll.TabIndex = 0
        Me.rbtAll.TabStop = True
        Me.rbtAll.Text = "All"
        '
        'rbtDelta
        '
        Me.rbtDelta.Location = New System.Drawing.Point(8, 8)
        Me.rbtDelta.Name = "rbtDelta"
        Me.rbtDelta.TabIndex = 1
        Me.rbtDelta.Text = "Delta"
        '
        'ctlDifference
        '
        Me.ctlDifference.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlDifference.Name = "ctlDiff"
        Me.ctlDifference.Size = New System.Drawing.Size(440, 273)
        Me.ctlDifference.TabIndex = 2
        '
        'cmbDiff
        '
        Me.cmbDiff.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbDiff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiff.Items.AddRange(New Object() {"Edited <> Parsed", "Edited <> Original", "Original <>  Parsed"})
        Me.cmbDiff.Location = New System.Drawing.Point(112, 8)
        Me.cmbDiff.Name = "cmbDiff"
        Me.cmbDiff.Size = New System.Drawing.Size(136, 21)
        Me.cmbDiff.TabIndex = 2
        Me.cmbDiff.SelectedIndex = 0
        '
        'frmDiff
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(440, 273)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlDifference, Me.Panel1})
        Me.Name = "FrmDiff"
        Me.Text = "frmDiff"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
