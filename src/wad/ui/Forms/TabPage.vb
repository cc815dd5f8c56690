Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's tab page; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class TabPage
        Inherits System.Windows.Forms.TabPage
    End Class
End Namespace
