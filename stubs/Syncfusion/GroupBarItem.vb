' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' one group of a GroupBar: its header text and colour and the control it shows.
Namespace Syncfusion.Windows.Forms.Tools
    Public Class GroupBarItem
        Public Property Text As String
        Public Property BackColor As System.Drawing.Color
        Public Property Client As System.Windows.Forms.Control
    End Class
End Namespace
