Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' Only repeats the two constructors of the Windows Forms timer.
    ''' </summary>
    Public Class Timer
        Inherits System.Windows.Forms.Timer

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The container disposes the timer along with itself.
        ''' </summary>
        Public Sub New(ByVal iContainer As System.ComponentModel.IContainer)
            MyBase.New(iContainer)
        End Sub
    End Class
End Namespace
