' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' the items of a GroupBar; adding one adds its tab page with the item's client filling it.
Namespace Syncfusion.Windows.Forms.Tools
    Public Class GroupBarItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of GroupBarItem)

        Private ReadOnly mBar As GroupBar

        Friend Sub New(ByVal iBar As GroupBar)
            mBar = iBar
        End Sub

        Public Shadows Function Add(ByVal iItem As GroupBarItem) As Integer
            MyBase.Add(iItem)
            Dim lPage As New System.Windows.Forms.TabPage(iItem.Text)
            lPage.BackColor = iItem.BackColor
            lPage.Cursor = System.Windows.Forms.Cursors.Default
            If iItem.Client IsNot Nothing Then
                iItem.Client.Dock = System.Windows.Forms.DockStyle.Fill
                lPage.Controls.Add(iItem.Client)
            End If
            mBar.TabPages.Add(lPage)
            Return Count - 1
        End Function
    End Class
End Namespace
