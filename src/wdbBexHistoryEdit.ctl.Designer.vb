Partial Public Class wdbBexHistoryEdit
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        UserControl_Initialize()
    End Sub

    Friend WithEvents ocxCombo As com.sap.bi.et.wad.ui.Forms.ComboBox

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ocxCombo = New com.sap.bi.et.wad.ui.Forms.ComboBox
        Me.SuspendLayout()
        '
        'ocxCombo
        '
        Me.ocxCombo.Location = New System.Drawing.Point(8, 0)
        Me.ocxCombo.Name = "ocxCombo"
        Me.ocxCombo.Size = New System.Drawing.Size(121, 21)
        Me.ocxCombo.TabIndex = 0
        Me.ocxCombo.Text = "ComboBox1"
        '
        'wdbBexHistoryEdit
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ocxCombo})
        Me.Name = "wdbBexHistoryEdit"
        Me.Size = New System.Drawing.Size(150, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
