' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' an XP submenu; the MenuItems of its items become the submenu of its own MenuItem.
Namespace Syncfusion.Windows.Forms.Tools.XPMenus
    Public Class ParentBarItem
        Inherits BarItem

        Public ReadOnly Property Items As BarItems

        Public Sub New(ByVal iText As String)
            MyBase.New(iText)
            Items = New BarItems(Nothing, Me)
        End Sub
    End Class
End Namespace
