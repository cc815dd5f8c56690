Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's splitter; it adds nothing to the Windows Forms splitter.
    ''' </summary>
    Public Class Splitter
        Inherits System.Windows.Forms.Splitter
    End Class
End Namespace
