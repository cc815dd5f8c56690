Namespace Global.com.sap.bi.et.wad.wiz

   ''' <summary>The value help services of the XHTML and Layout views; the views set starter when their class is first used.</summary>
   Public Class WADsRTFF4Services

      Public Shared starter As Boolean

   End Class

End Namespace
