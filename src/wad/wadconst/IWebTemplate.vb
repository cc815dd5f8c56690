Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>A Web template as the services and dialogs see it.</summary>
   Public Interface IWebTemplate

      ''' <summary>The kinds of template. Older and newer names of a kind share its value.</summary>
      Enum EnumTemplateType
         Undefined = 0
         JSP = 1
         OldJSP = 1
         Application = 2
         BISP_New = 2
         WEBTEMPLATE = 2
         NewApplication = 3
         Library = 4
         NewLibrary = 5
         PATTERN = 6
         Pattern_New = 6
         BICONTAINER = 7
         LISTTEMPLATE = 8
         Patterns = 9
         InHTML = 10
      End Enum

      ''' <summary>Asks the view that shows the template to write its content into the template.</summary>
      Delegate Function DelegObtainRepresentationCallback(ByVal iObtainAcceptedValidXML As Boolean) As Boolean

      Property TechName() As String
      Property TxtLG() As String
      Property IsNew() As Boolean
      Property IsModified() As Boolean
      Property TextMode() As Boolean
      Property TemplateType() As EnumTemplateType
      Property LastStoredXml() As common.BExXMLServices.BExXMLDoc
      Property Owner() As String
      Property LastChangedBy() As String
      Property LastChangedOn() As String

   End Interface

End Namespace
