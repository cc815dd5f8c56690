Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' A label that takes the keyboard focus, so that a screen reader reads it in tab order.
    ''' </summary>
    Public Class AccessibleLabel
        Inherits System.Windows.Forms.Label

        Public Sub New()
            SetStyle(System.Windows.Forms.ControlStyles.Selectable, True)
            TabStop = True
        End Sub
    End Class
End Namespace
