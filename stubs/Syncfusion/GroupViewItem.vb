' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' an entry of a GroupView, with its text, image and tag.
Namespace Syncfusion.Windows.Forms.Tools
    Public Class GroupViewItem
        Inherits System.Windows.Forms.ListViewItem

        Public Sub New(ByVal iText As String, ByVal iImageIndex As Integer, ByVal iTag As Object)
            MyBase.New(iText, iImageIndex)
            Tag = iTag
        End Sub

        Public ReadOnly Property GroupView As GroupView
            Get
                Return CType(ListView, GroupView)
            End Get
        End Property
    End Class
End Namespace
