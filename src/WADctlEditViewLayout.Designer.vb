Partial Public Class WADctlEditViewLayout
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ocxDHTMLEdit As com.sap.bi.et.wad.wadhtmlediting.WADctlWADHTMLControl
    Public WithEvents ctlViewDPList As com.sap.bi.et.wad.man.WADctlViewDPList
    Public WithEvents splLayoutSplitter As System.Windows.Forms.Splitter
    Friend WithEvents txtAccessibility As ui.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        'CODEGEN: This procedure is required by the Windows Form Designer
        'Do not modify it using the code editor.
        If Disposing Then
            If components Is Nothing Then
            Else
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ocxDHTMLEdit = New com.sap.bi.et.wad.wadhtmlediting.WADctlWADHTMLControl()
        Me.ctlViewDPList = New WADctlViewDPList()
        Me.txtAccessibility = New ui.Forms.TextBox()
        Me.splLayoutSplitter = New System.Windows.Forms.Splitter()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1000
        Me.ToolTip1.ReshowDelay = 500
        '
        'ocxDHTMLEdit
        '
        Me.ocxDHTMLEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxDHTMLEdit.Location = New System.Drawing.Point(0, 0)
        Me.ocxDHTMLEdit.Name = "ocxDHTMLEdit"
        Me.ocxDHTMLEdit.Size = New System.Drawing.Size(560, 318)
        Me.ocxDHTMLEdit.TabIndex = 20610
        Me.ocxDHTMLEdit.TabStop = True
        '
        'ctlViewDPList
        '
        Me.ctlViewDPList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlViewDPList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlViewDPList.Location = New System.Drawing.Point(0, 321)
        Me.ctlViewDPList.MyTemplate = Nothing
        Me.ctlViewDPList.Name = "ctlViewDPList"
        Me.ctlViewDPList.Size = New System.Drawing.Size(560, 60)
        Me.ctlViewDPList.TabIndex = 20630
        Me.ctlViewDPList.TabStop = True
        '
        'splLayoutSplitter
        '
        Me.splLayoutSplitter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splLayoutSplitter.Location = New System.Drawing.Point(0, 318)
        Me.splLayoutSplitter.Name = "splLayoutSplitter"
        Me.splLayoutSplitter.Size = New System.Drawing.Size(560, 3)
        Me.splLayoutSplitter.TabIndex = 20620
        '
        'txtAccessibility
        '
        Me.txtAccessibility.Location = New System.Drawing.Point(10, 10)
        Me.txtAccessibility.Name = "txtAccessibility"
        Me.txtAccessibility.Size = New System.Drawing.Size(1, 1)
        Me.txtAccessibility.TabIndex = 20605
        '
        'WADctlEditViewLayout
        '
        Me.AutoScroll = True
        Me.Controls.Add(Me.ocxDHTMLEdit)
        Me.Controls.Add(Me.txtAccessibility)
        Me.Controls.Add(Me.splLayoutSplitter)
        Me.Controls.Add(Me.ctlViewDPList)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "WADctlEditViewLayout"
        Me.Size = New System.Drawing.Size(560, 381)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
