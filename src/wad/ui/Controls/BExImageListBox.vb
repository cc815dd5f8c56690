Imports com.sap.bi.et.common.BExControls2

Namespace Global.com.sap.bi.et.wad.ui.Controls
    ''' <summary>
    ''' A drop-down list whose entries show an image and are indented by their level.
    ''' </summary>
    Public Class BExImageListBox
        Inherits ComboBox

        ''' <summary>
        ''' Pixels an entry moves right per level, so an Indent of 2 starts 20 pixels in.
        ''' </summary>
        Private Const cIndentWidth As Integer = 10

        Public Sub New()
            ' With owner drawing, OnDrawItem paints each entry, and its cast requires every entry
            ' to be a BExComboItem.
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        ''' <summary>Inserts an entry at iIndex, or appends it when iIndex is -1.</summary>
        Public Sub Add(ByVal iIndex As Integer, ByVal iKey As String, ByVal iText As String, ByVal iImage As Image, ByVal iIndent As Integer)
            Dim lItem As New BExComboItem(iKey, iText, iImage, iIndent)
            ' Any negative index appends, not only -1.
            If iIndex < 0 Then
                Items.Add(lItem)
            Else
                Items.Insert(iIndex, lItem)
            End If
        End Sub

        ''' <summary>The entry with that key, or Nothing.</summary>
        Public Function ItemSafe(ByVal iKey As String) As BExComboItem
            ' A linear search that returns the first entry with the key, so a duplicate key hides
            ' the later entries.
            For Each lItem As BExComboItem In Items
                If lItem.Key = iKey Then Return lItem
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            ' Index -1 means there is no entry to paint, so only the background and the focus
            ' rectangle are drawn.
            If e.Index >= 0 Then
                Dim lItem As BExComboItem = CType(Items(e.Index), BExComboItem)
                ' With left 0, height 16 and indent 1, the image goes at 10 and the text starts at
                ' 28.
                Dim lX As Integer = e.Bounds.Left + lItem.Indent * cIndentWidth
                If lItem.Image IsNot Nothing Then
                    ' The image is scaled to a square the height of the row.
                    e.Graphics.DrawImage(lItem.Image, lX, e.Bounds.Top, e.Bounds.Height, e.Bounds.Height)
                    lX += e.Bounds.Height + 2
                End If
                ' NoPrefix shows an ampersand as it is, instead of underlining the next letter.
                TextRenderer.DrawText(e.Graphics, lItem.Text, e.Font, New Rectangle(lX, e.Bounds.Top, e.Bounds.Right - lX, e.Bounds.Height), e.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class
End Namespace
