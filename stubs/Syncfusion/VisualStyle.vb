' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' the visual style values the item pane sets.
Namespace Syncfusion.Windows.Forms
    Public Enum VisualStyle
        [Default]
        Office2003
    End Enum
End Namespace
