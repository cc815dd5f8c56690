Namespace Global.com.sap.bi.et.wad.controllib

   ''' <summary>The base of the program's document windows.</summary>
   Public Class WADFormBase
      Inherits com.sap.bi.et.wad.ui.Forms.Form
   End Class

End Namespace
