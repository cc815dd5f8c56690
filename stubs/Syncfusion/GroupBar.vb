' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' GroupBar on a plain TabControl, one tab per GroupBarItem showing that item's client control.
Namespace Syncfusion.Windows.Forms.Tools
    Public Class GroupBar
        Inherits System.Windows.Forms.TabControl

        Public ReadOnly Property GroupBarItems As GroupBarItemCollection
        Public Property TextAlign As TextAlignment
        Public Property VisualStyle As Syncfusion.Windows.Forms.VisualStyle
        Public Property ThemesEnabled As Boolean

        Public Sub New()
            GroupBarItems = New GroupBarItemCollection(Me)
        End Sub

        ''' <summary>The cursor over the item headers; each page sets its own default cursor.</summary>
        Public Property GroupBarItemCursor As System.Windows.Forms.Cursor
            Get
                Return Cursor
            End Get
            Set(ByVal value As System.Windows.Forms.Cursor)
                Cursor = value
            End Set
        End Property

        Public Property SelectedItem As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < TabCount Then SelectedIndex = value
            End Set
        End Property
    End Class
End Namespace
