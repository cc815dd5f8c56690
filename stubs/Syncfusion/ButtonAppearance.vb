' Stands in for Syncfusion's Windows Forms library (a paid library that can't be had here):
' the button appearance values the designers set.
Namespace Syncfusion.Windows.Forms
    Public Enum ButtonAppearance
        Classic
        Standard
        WindowsXP
        Office2003
        Office2007
    End Enum
End Namespace
