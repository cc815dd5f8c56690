Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The project's radio button; it adds nothing to the Windows Forms one.
    ''' </summary>
    Public Class RadioButton
        Inherits System.Windows.Forms.RadioButton
    End Class
End Namespace
