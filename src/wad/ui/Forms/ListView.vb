Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's list view; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class ListView
        Inherits System.Windows.Forms.ListView
    End Class
End Namespace
