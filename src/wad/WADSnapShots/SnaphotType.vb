Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>Undo steps that begin a template's history, and view switches.</summary>
   Public Enum SnaphotType
      Opening = 1
      Loading = 2
      ViewSwitch = 3
   End Enum

End Namespace
