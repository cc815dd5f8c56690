Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's rich text box; it has no members of its own.
    ''' </summary>
    Public Class RichTextBox
        Inherits System.Windows.Forms.RichTextBox
    End Class
End Namespace
