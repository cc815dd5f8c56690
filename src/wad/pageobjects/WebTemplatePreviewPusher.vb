Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>Tells that a template's preview page (at iURL) should be shown in the open browser.</summary>
   Public Class WebTemplatePreviewPusher
      Public Shared Event PreviewUpdate(ByVal iURL As String, ByVal iWebTemplate As WebTemplate)
   End Class

End Namespace
