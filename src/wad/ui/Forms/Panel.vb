Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's panel; it adds nothing to the Windows Forms panel.
    ''' </summary>
    Public Class Panel
        Inherits System.Windows.Forms.Panel
    End Class
End Namespace
