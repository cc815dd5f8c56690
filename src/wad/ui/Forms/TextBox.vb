Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's text box; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class TextBox
        Inherits System.Windows.Forms.TextBox
    End Class
End Namespace
