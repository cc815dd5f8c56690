' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' the register of a main window's XP menu items.
Namespace Syncfusion.Windows.Forms.Tools.XPMenus
    Public Class MainFrameBarManager
        Public ReadOnly Property Items As BarItems

        Public Sub New()
            Items = New BarItems(Me, Nothing)
        End Sub
    End Class
End Namespace
