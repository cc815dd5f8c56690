Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's list box; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class ListBox
        Inherits System.Windows.Forms.ListBox
    End Class
End Namespace
