' Stands in for Microsoft.VisualBasic.Compatibility (the VB6 compatibility library, not to be had
' here): the Support module's helpers that the program calls.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Private ReadOnly mDpiX As Single = ScreenDpiX()

        Private Function ScreenDpiX() As Single
            Using lGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(IntPtr.Zero)
                Return lGraphics.DpiX
            End Using
        End Function

        Public Function TwipsToPixelsX(ByVal iTwips As Double) As Double
            Return iTwips * mDpiX / 1440
        End Function

        Public Function PixelsToTwipsX(ByVal iPixels As Double) As Double
            Return iPixels * 1440 / mDpiX
        End Function

        Public Function Format(ByVal iExpression As Object, Optional ByVal iStyle As String = "") As String
            Return Strings.Format(iExpression, iStyle)
        End Function

        ''' <summary>Makes the button its form's default (Enter) button, or stops it being so.</summary>
        Public Sub SetDefault(ByVal iButton As System.Windows.Forms.Button, ByVal iDefault As Boolean)
            Dim lForm As System.Windows.Forms.Form = iButton.FindForm()
            If lForm Is Nothing Then Return
            If iDefault Then
                lForm.AcceptButton = iButton
            ElseIf lForm.AcceptButton Is iButton Then
                lForm.AcceptButton = Nothing
            End If
        End Sub

        Public Function GetItemString(ByVal iList As System.Windows.Forms.Control, ByVal iIndex As Integer) As String
            Return CType(iList, System.Windows.Forms.ListControl).GetItemText(CObj(iList).Items(iIndex))
        End Function
    End Module
End Namespace
