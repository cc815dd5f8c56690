Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>A view of a template window.</summary>
   Public Interface IWADctlView
      Property MyTemplate() As WebTemplate
      Sub Init()
      ''' <summary>The other representation of the template the view works on (Nothing when it works on the document).</summary>
      ReadOnly Property WATR() As IWADAlternativeTemplateRepresentation
   End Interface

End Namespace
