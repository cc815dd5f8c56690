Imports com.sap.bi.et.wad.wadconst

Partial Class WADdlgPickStylesheet
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    ' Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    Public WithEvents DHTMLPreview As com.sap.bi.et.common.BExHTMLBrowser.BExHTMLBrowser2
    Public WithEvents Check1 As com.sap.bi.et.wad.ui.Forms.CheckBox
    Public WithEvents txtURL As com.sap.bi.et.wad.ui.Forms.TextBox
    Public WithEvents lstStylesheets As com.sap.bi.et.wad.ui.Forms.ListBox
    Public WithEvents cmdCancel As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents cmdOK As com.sap.bi.et.wad.ui.Forms.Button
    Public WithEvents lblURL As com.sap.bi.et.wad.ui.Forms.Label
    Public WithEvents lblHead As com.sap.bi.et.wad.ui.Forms.Label
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgPickStylesheet))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DHTMLPreview = New com.sap.bi.et.common.BExHTMLBrowser.BExHTMLBrowser2
        Me.Check1 = New com.sap.bi.et.wad.ui.Forms.CheckBox
        Me.txtURL = New com.sap.bi.et.wad.ui.Forms.TextBox
        Me.lstStylesheets = New com.sap.bi.et.wad.ui.Forms.ListBox
        Me.cmdCancel = New com.sap.bi.et.wad.ui.Forms.Button
        Me.cmdOK = New com.sap.bi.et.wad.ui.Forms.Button
        Me.lblURL = New com.sap.bi.et.wad.ui.Forms.Label
        Me.lblHead = New com.sap.bi.et.wad.ui.Forms.Label
        Me.SuspendLayout()
        '
        'DHTMLPreview
        '
        Me.DHTMLPreview.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Top
        Me.DHTMLPreview.Location = New System.Drawing.Point(240, 32)
        Me.DHTMLPreview.Name = "DHTMLPreview"
        Me.DHTMLPreview.SAPConnection = Nothing
        Me.DHTMLPreview.Size = New System.Drawing.Size(345, 280)
        Me.DHTMLPreview.TabIndex = 7
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(8, 344)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(17, 17)
        Me.Check1.TabIndex = 6
        '
        'txtURL
        '
        Me.txtURL.AcceptsReturn = True
        Me.txtURL.AutoSize = False
        Me.txtURL.BackColor = System.Drawing.SystemColors.Window
        Me.txtURL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtURL.Enabled = False
        Me.txtURL.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtURL.Location = New System.Drawing.Point(32, 344)
        Me.txtURL.MaxLength = 0
        Me.txtURL.Name = "txtURL"
        Me.txtURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtURL.Size = New System.Drawing.Size(553, 20)
        Me.txtURL.TabIndex = 4
        Me.txtURL.Text = "http://"
        '
        'lstStylesheets
        '
        Me.lstStylesheets.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top
        Me.lstStylesheets.BackColor = System.Drawing.SystemColors.Window
        Me.lstStylesheets.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstStylesheets.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstStylesheets.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstStylesheets.ItemHeight = 14
        Me.lstStylesheets.Location = New System.Drawing.Point(8, 32)
        Me.lstStylesheets.Name = "lstStylesheets"
        Me.lstStylesheets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstStylesheets.Size = New System.Drawing.Size(225, 284)
        Me.lstStylesheets.TabIndex = 3
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(472, 376)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(113, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(336, 376)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(113, 25)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        '
        'lblURL
        '
        Me.lblURL.BackColor = System.Drawing.SystemColors.Control
        Me.lblURL.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblURL.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblURL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblURL.Location = New System.Drawing.Point(8, 320)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblURL.Size = New System.Drawing.Size(577, 20)
        Me.lblURL.TabIndex = 5
        Me.lblURL.Text = "You can specify the  URL  location directly.Use a checkbox to enable it."
        '
        'lblHead
        '
        Me.lblHead.BackColor = System.Drawing.SystemColors.Control
        Me.lblHead.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHead.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHead.Location = New System.Drawing.Point(8, 0)
        Me.lblHead.Name = "lblHead"
        Me.lblHead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHead.Size = New System.Drawing.Size(577, 25)
        Me.lblHead.TabIndex = 2
        Me.lblHead.Text = "Select a Stylesheet from the list :"
        '
        'frmStylesheet
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(595, 411)
        Me.Controls.Add(Me.DHTMLPreview)
        Me.Controls.Add(Me.Check1)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.lstStylesheets)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblURL)
        Me.Controls.Add(Me.lblHead)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font(GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStylesheet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select a Stylesheet"
        Me.ResumeLayout(False)

    End Sub

End Class
