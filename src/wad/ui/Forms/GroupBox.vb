Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's group box; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class GroupBox
        Inherits System.Windows.Forms.GroupBox
    End Class
End Namespace
