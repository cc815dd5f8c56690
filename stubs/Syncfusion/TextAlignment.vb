' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' the header text alignment of a GroupBar.
Namespace Syncfusion.Windows.Forms.Tools
    Public Enum TextAlignment
        Left
        Center
        Right
    End Enum
End Namespace
