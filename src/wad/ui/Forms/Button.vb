Namespace Global.com.sap.bi.et.wad.ui.Forms
    ''' <summary>
    ''' The button library's button, so that the designers can set its look (Appearance,
    ''' UseVisualStyle, ...).
    ''' </summary>
    Public Class Button
        Inherits Global.Syncfusion.Windows.Forms.ButtonAdv
    End Class
End Namespace
