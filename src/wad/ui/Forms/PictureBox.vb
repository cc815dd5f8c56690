Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's picture box; it has no members of its own.
    ''' </summary>
    Public Class PictureBox
        Inherits System.Windows.Forms.PictureBox
    End Class
End Namespace
