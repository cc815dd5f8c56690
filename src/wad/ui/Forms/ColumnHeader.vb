Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's list column header; it has no members of its own.
    ''' </summary>
    Public Class ColumnHeader
        Inherits System.Windows.Forms.ColumnHeader
    End Class
End Namespace
