' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' GroupView as a ListView that tracks the item under the pointer and reports a clicked item.
Namespace Syncfusion.Windows.Forms.Tools
    Public Class GroupView
        Inherits System.Windows.Forms.ListView

        Public Event GroupViewItemSelected As EventHandler
        ''' <summary>
        ''' These spacing values are only stored and change no layout in this stub, unlike
        ''' Syncfusion's GroupView, which spaces its items and images by them.
        ''' </summary>
        Public Property ImageSpacing As Integer
        Public Property ItemXSpacing As Integer
        Public Property ItemYSpacing As Integer
        Public Property ThemesEnabled As Boolean
        ''' <summary>Index of the item under the pointer, -1 when there is none.</summary>
        Public ReadOnly Property HighlightedItem As Integer = -1

        Public Sub New()
            MultiSelect = False
            View = System.Windows.Forms.View.LargeIcon
        End Sub

        Public Property SmallImageView As Boolean
            Get
                Return View = System.Windows.Forms.View.List
            End Get
            Set(ByVal value As Boolean)
                View = If(value, System.Windows.Forms.View.List, System.Windows.Forms.View.LargeIcon)
            End Set
        End Property

        Public ReadOnly Property GroupViewItems As System.Windows.Forms.ListView.ListViewItemCollection
            Get
                Return Items
            End Get
        End Property

        Private Sub Track(ByVal iX As Integer, ByVal iY As Integer)
            Dim lItem As System.Windows.Forms.ListViewItem = GetItemAt(iX, iY)
            _HighlightedItem = If(lItem Is Nothing, -1, lItem.Index)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
            Track(e.X, e.Y)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            Track(e.X, e.Y)
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _HighlightedItem = -1
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
            Track(e.X, e.Y)
            MyBase.OnMouseClick(e)
            If HighlightedItem > -1 Then RaiseEvent GroupViewItemSelected(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
