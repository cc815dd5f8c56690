Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's context menu; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class ContextMenu
        Inherits System.Windows.Forms.ContextMenu
    End Class
End Namespace
