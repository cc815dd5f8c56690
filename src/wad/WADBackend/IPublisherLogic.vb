Imports com.sap.bi.et.wad.pageobjects

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>What the stylesheet and picture picker offers: the server's stylesheets and customer pictures, and a page that previews a stylesheet.</summary>
   Public Interface IPublisherLogic

      ''' <summary>The pictures' file names (1-based).</summary>
      ReadOnly Property gCustomerImages() As Collection
      ReadOnly Property Stylesheets() As IEnumerable(Of WebStyleSheet)
      ''' <summary>HTML whose ###STYLESHEET### is to be replaced by the stylesheet's URL.</summary>
      ReadOnly Property gCSSPreviewTemplate() As String

   End Interface

End Namespace
