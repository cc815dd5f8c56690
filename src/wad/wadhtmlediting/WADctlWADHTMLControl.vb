Namespace Global.com.sap.bi.et.wad.wadhtmlediting

   ''' <summary>The program's wrapper of the HTML editing control in the Layout view.</summary>
   Public Class WADctlWADHTMLControl
      Inherits Windows.Forms.UserControl
   End Class

End Namespace
