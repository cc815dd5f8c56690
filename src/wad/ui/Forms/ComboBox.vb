Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's plain combo box; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class ComboBox
        Inherits System.Windows.Forms.ComboBox
    End Class
End Namespace
