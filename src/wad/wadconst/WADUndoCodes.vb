Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>Kinds of undo step taken by the views.</summary>
   Public NotInheritable Class WADUndoCodes
      Public Const eUDPRE As Integer = 5
      Public Const eUDChange As Integer = 6
   End Class

End Namespace
