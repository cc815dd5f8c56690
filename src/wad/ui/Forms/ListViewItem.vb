Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's list view item; it has no members of its own.
    ''' </summary>
    Public Class ListViewItem
        Inherits System.Windows.Forms.ListViewItem
    End Class
End Namespace
