' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' the bar items of a manager (which registers itself on them) or of a submenu (which takes their
' MenuItems into its own).
Namespace Syncfusion.Windows.Forms.Tools.XPMenus
    Public Class BarItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)

        Private ReadOnly mManager As MainFrameBarManager
        Private ReadOnly mParent As ParentBarItem

        Friend Sub New(ByVal iManager As MainFrameBarManager, ByVal iParent As ParentBarItem)
            mManager = iManager
            mParent = iParent
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BarItem)
            MyBase.InsertItem(index, item)
            If mManager IsNot Nothing Then item.Manager = mManager
            If mParent IsNot Nothing Then mParent.MenuItem.MenuItems.Add(index, item.MenuItem)
        End Sub
    End Class
End Namespace
