Namespace Global.com.sap.bi.et.wad.bispparse

   ''' <summary>
   ''' The parser's options, and its report of the last run (errxml). Casing: names of known HTML tags
   ''' and attributes are written in lower case with FixKnown...Casing; the names of custom tags
   ''' (and other names on known tags) keep their casing with Retain...Casing; the names of unknown
   ''' tags and their attributes with Keep...Casing. Anything else is written in lower case.
   ''' </summary>
   Public Class Config

      Public Delegate Function DelegGetText(ByVal iMsgClass As String, ByVal iKey As String, ByVal iDefault As String) As String

      ''' <summary>The message texts; without it the English defaults.</summary>
      Public mDelegGetText As DelegGetText

      Public RetainAttributeCasing As Boolean
      Public RetainTagCasing As Boolean
      Public KeepAttributeCasing As Boolean
      Public KeepTagCasing As Boolean
      Public FixKnownAttributeCasing As Boolean
      Public FixKnownTagCasing As Boolean
      ''' <summary>Adds a generator meta element to the head.</summary>
      Public TidyMark As Boolean
      ''' <summary>Writes XHTML (empty elements as "&lt;br /&gt;", valueless attributes with their name as value) instead of HTML.</summary>
      Public xHTML As Boolean
      Public ImgNotInline As Boolean
      ''' <summary>A start tag with a space before its "&gt;" stands for an empty element (ForNS: only a prefixed one).</summary>
      Public SpaceGTIndicatesEmpty As Boolean
      Public SpaceGTIndicatesEmptyForNS As Boolean
      Public SAPDiscardPINode As Boolean
      Public SAPDiscardDocTypeNodes As Boolean
      Public SuppressKnownCustomTagWarning As Boolean
      ''' <summary>Takes prefixed tags as XML elements and checks that their prefixes are declared.</summary>
      Public CheckPrefixTags As Boolean
      Public CustomTags As New List(Of CustomTag)

      ''' <summary>The messages of the last run: &lt;parseresult template result&gt; with &lt;message type line column key&gt; elements.</summary>
      Public errxml As New Xml.XmlDocument

      ''' <summary>Tags whose name matches Pattern ("*" for any text, e.g. "bi:*"; any case).</summary>
      Public Class CustomTag
         Public Type As TagTypes
         Public Pattern As String

         Public Sub New(ByVal iType As TagTypes, ByVal iPattern As String)
            Type = iType
            Pattern = iPattern
         End Sub

         Public Function Matches(ByVal iName As String) As Boolean
            Return iName.ToLowerInvariant Like Pattern.ToLowerInvariant
         End Function
      End Class

   End Class

End Namespace
