Partial Class WADctlViewDPList
    Inherits com.sap.bi.et.wad.man.WADctlBaseViewDelayed

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents lsvLayouts As com.sap.bi.et.wad.ui.Forms.ListView

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.lsvLayouts = New com.sap.bi.et.wad.ui.Forms.ListView
        Me.imgSmall = New System.Windows.Forms.ImageList
        Me.ctxMenuDP = New com.sap.bi.et.wad.ui.Forms.ContextMenu
        Me.cmnProperties = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.cmnSep = New com.sap.bi.et.wad.ui.Forms.MenuItem
        Me.cmnDelete = New com.sap.bi.et.wad.ui.Forms.MenuItem
        '
        'imgSmall
        '
        Me.imgSmall.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imgSmall.ImageSize = New System.Drawing.Size(16, 16)
        Me.imgSmall.TransparentColor = System.Drawing.Color.Transparent
        '
        'ctxMenuDP
        '
        Me.ctxMenuDP.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnProperties, Me.cmnSep, Me.cmnDelete})
        '
        'cmnProperties
        '
        Me.cmnProperties.Index = 0
        Me.cmnProperties.Text = "Properties"
        '
        'cmnSep
        '
        Me.cmnSep.Index = 1
        Me.cmnSep.Text = "-"
        '
        'cmnDelete
        '
        Me.cmnDelete.Index = 2
        Me.cmnDelete.Text = "Delete"
        '
        'lsvLayouts
        '
        Me.lsvLayouts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvLayouts.GridLines = True
        Me.lsvLayouts.AllowDrop = True
        Me.lsvLayouts.LargeImageList = Me.imgSmall
        Me.lsvLayouts.MultiSelect = False
        Me.lsvLayouts.Name = "lsvLayouts"
        Me.lsvLayouts.Size = New System.Drawing.Size(444, 229)
        Me.lsvLayouts.SmallImageList = Me.imgSmall
        Me.lsvLayouts.TabIndex = 2
        Me.lsvLayouts.BackColor = System.Drawing.Color.White
        Me.lsvLayouts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lsvLayouts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lsvLayouts.ContextMenu = Me.ctxMenuDP
        '
        'WADctlViewDPList
        '
        Me.Controls.Add(Me.lsvLayouts)
        Me.Font = New System.Drawing.Font( _
            com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, _
            8, _
            System.Drawing.FontStyle.Regular, _
            System.Drawing.GraphicsUnit.Point, _
            CType((0), Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "ctlView"
        Me.Size = New System.Drawing.Size(564, 385)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgSmall As System.Windows.Forms.ImageList
    Friend WithEvents ctxMenuDP As com.sap.bi.et.wad.ui.Forms.ContextMenu
    Friend WithEvents cmnProperties As com.sap.bi.et.wad.ui.Forms.MenuItem
    Friend WithEvents cmnDelete As com.sap.bi.et.wad.ui.Forms.MenuItem
    Friend WithEvents cmnSep As com.sap.bi.et.wad.ui.Forms.MenuItem

End Class
