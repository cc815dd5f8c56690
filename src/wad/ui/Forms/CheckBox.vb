Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's check box; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class CheckBox
        Inherits System.Windows.Forms.CheckBox
    End Class
End Namespace
