Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>A representation of a template other than its document, such as the Layout view's split page.</summary>
   Public Interface IWADAlternativeTemplateRepresentation
   End Interface

End Namespace
