Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's menu item; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class MenuItem
        Inherits System.Windows.Forms.MenuItem
    End Class
End Namespace
