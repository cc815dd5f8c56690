Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>Undo steps of changes to the template's objects.</summary>
   Public Enum Actions
      Action = 4
   End Enum

End Namespace
