' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' an XP menu command, shown through a plain WinForms MenuItem that a MainMenu can hold.
Namespace Syncfusion.Windows.Forms.Tools.XPMenus
    Public Class BarItem
        Public Event Click As EventHandler
        Public ReadOnly Property MenuItem As New System.Windows.Forms.MenuItem
        Public Property ID As String
        Public Property Tag As Object
        Public Property CategoryIndex As Integer
        Public Property ImageList As System.Windows.Forms.ImageList
        Public Property ImageIndex As Integer = -1
        Public Property Tooltip As String
        Public Property Manager As MainFrameBarManager

        Public Sub New(ByVal iText As String)
            MenuItem.Text = iText
            AddHandler MenuItem.Click, Sub(s As Object, e As EventArgs) RaiseEvent Click(Me, e)
        End Sub

        Public Sub New(ByVal iText As String, ByVal iClick As EventHandler)
            Me.New(iText)
            AddHandler Click, iClick
        End Sub

        Public Property Text As String
            Get
                Return MenuItem.Text
            End Get
            Set(ByVal value As String)
                MenuItem.Text = value
            End Set
        End Property

        Public Property MergeOrder As Integer
            Get
                Return MenuItem.MergeOrder
            End Get
            Set(ByVal value As Integer)
                MenuItem.MergeOrder = value
            End Set
        End Property
    End Class
End Namespace
