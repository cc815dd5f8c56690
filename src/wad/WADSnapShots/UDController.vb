Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>The undo controller of the open templates.</summary>
   Public Class UDController
   End Class

End Namespace
