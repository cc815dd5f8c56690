Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's tab control; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class TabControl
        Inherits System.Windows.Forms.TabControl
    End Class
End Namespace
