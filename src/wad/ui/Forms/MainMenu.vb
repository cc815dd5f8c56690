Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's main menu; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class MainMenu
        Inherits System.Windows.Forms.MainMenu
    End Class
End Namespace
