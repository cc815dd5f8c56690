Namespace Global.com.sap.bi.et.common.appl

   ''' <summary>The user actions that take the global <see cref="State"/>.</summary>
   Public Enum [Call]
      UserAction
      WADWriteCheck
      OpenObject
      AddObject
      Umbenennen
      MaintainDataprovider
      FillPropertyGrid
      LayoutViewSelection
   End Enum

End Namespace
