Partial Class WADctlEditViewRTF

#Region "Control Dispose (VStudio Generated)"
    'Control overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
#End Region

#Region "Form Designer (VStudio Generated)"
    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ocxRTFHTML As com.sap.bi.et.wad.wadrtfservices.WADRTFISColorEditor
    Friend WithEvents pnlTopNavigation As ui.Forms.Panel
    Friend WithEvents ctlNavigator As wadrtfservices.WADMDItemTextNavigator

    'NOTE: The following procedure is required by the Form Designer
    'It can be modified using the Form Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ocxRTFHTML = New bi.et.wad.wadrtfservices.WADRTFISColorEditor
        Me.pnlTopNavigation = New com.sap.bi.et.wad.ui.Forms.Panel
        Me.ctlNavigator = New bi.et.wad.wadrtfservices.WADMDItemTextNavigator
        Me.pnlTopNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'ocxRTFHTML
        '
        Me.ocxRTFHTML.AllowDrop = True
        Me.ocxRTFHTML.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ocxRTFHTML.Location = New System.Drawing.Point(1, 23)
        Me.ocxRTFHTML.Name = "ocxRTFHTML"
        Me.ocxRTFHTML.Size = New System.Drawing.Size(562, 363)
        Me.ocxRTFHTML.TabIndex = 30000
        Me.ocxRTFHTML.HideSelection = False
        '
        'pnlTopNavigation
        '
        Me.pnlTopNavigation.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.pnlTopNavigation.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlNavigator})
        Me.pnlTopNavigation.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopNavigation.Name = "pnlTopNavigation"
        Me.pnlTopNavigation.Size = New System.Drawing.Size(564, 22)
        Me.pnlTopNavigation.TabIndex = 20000
        '
        'ctlNavigator
        '
        Me.ctlNavigator.Location = New System.Drawing.Point(0, 0)
        Me.ctlNavigator.Name = "ctlNavigator"
        Me.ctlNavigator.Size = New System.Drawing.Size(200, 21)
        Me.ctlNavigator.TabIndex = 20010
        Me.ctlNavigator.Text = "ctlNavigator"
        '
        'ctlRTFEdit
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ocxRTFHTML, Me.pnlTopNavigation})
        Me.Font = New System.Drawing.Font(bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(1, 23)
        Me.Name = "WADCtlEditViewRTF"
        Me.Size = New System.Drawing.Size(564, 385)
        Me.pnlTopNavigation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
