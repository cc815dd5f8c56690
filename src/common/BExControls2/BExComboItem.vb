Namespace Global.com.sap.bi.et.common.BExControls2
    ''' <summary>
    ''' An entry of a BExImageListBox: key, text, image and indent level.
    ''' </summary>
    Public Class BExComboItem
        ''' <summary>
        ''' The properties are read-only, so an item's key, text, image and indent stay as the
        ''' constructor set them.
        ''' </summary>
        Public ReadOnly Property Key As String
        Public ReadOnly Property Text As String
        Public ReadOnly Property Image As System.Drawing.Image
        Public ReadOnly Property Indent As Integer

        Public Sub New(ByVal iKey As String, ByVal iText As String, ByVal iImage As System.Drawing.Image, ByVal iIndent As Integer)
            Key = iKey
            Text = iText
            Image = iImage
            Indent = iIndent
        End Sub

        ''' <summary>
        ''' Returning Text makes a list that draws its items as plain text show the item's text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class
End Namespace
