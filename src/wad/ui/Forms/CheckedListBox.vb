Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's checked list box; it adds nothing to its base.
    ''' </summary>
    Public Class CheckedListBox
        Inherits System.Windows.Forms.CheckedListBox
    End Class
End Namespace
