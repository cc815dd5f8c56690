Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's link label; it has no members of its own.
    ''' </summary>
    Public Class LinkLabel
        Inherits System.Windows.Forms.LinkLabel
    End Class
End Namespace
