Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's form base; it has no members of its own.
    ''' </summary>
    Public Class Form
        Inherits System.Windows.Forms.Form
    End Class
End Namespace
