' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' ButtonAdv as a plain WinForms button that keeps the properties the designers set.
Namespace Syncfusion.Windows.Forms
    Public Class ButtonAdv
        Inherits System.Windows.Forms.Button

        Public Property Appearance As ButtonAppearance
        Public Property ComboEditBackColor As System.Drawing.Color
        Public Property IsMouseDown As Boolean

        Public Property UseVisualStyle As Boolean
            Get
                Return UseVisualStyleBackColor
            End Get
            Set(ByVal value As Boolean)
                UseVisualStyleBackColor = value
            End Set
        End Property

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            IsMouseDown = True
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            IsMouseDown = False
            MyBase.OnMouseUp(e)
        End Sub
    End Class
End Namespace
