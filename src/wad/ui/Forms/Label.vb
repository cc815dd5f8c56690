Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's label; it adds nothing to the Windows Forms label.
    ''' </summary>
    Public Class Label
        Inherits System.Windows.Forms.Label
    End Class
End Namespace
