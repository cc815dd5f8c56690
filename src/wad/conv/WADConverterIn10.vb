Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.bispparse
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.conv

   ''' <summary>What the converters share: the run from input text through XML and XSLT to BISP text.</summary>
   Public MustInherit Class WADConverterIn10
      Implements IWADConversion

      Private mTextIn As String
      Private mTextOut As String
      Private mSilent As Boolean
      Private mInputXML As String
      ''' <summary>
      ''' Counts only the messages added through AddError, while mMessages also holds the parser's
      ''' notes; Convert compares it against zero when Silent is set.
      ''' </summary>
      Private mErrors As Integer
      Private ReadOnly mMessages As New List(Of String)

      ''' <summary>The XSLT's data file name (mime/...).</summary>
      Protected MustOverride ReadOnly Property XSLTName() As String

      ''' <summary>The input text made into XML.</summary>
      Protected MustOverride Function PrepareXML(ByVal iText As String) As String

      Public Property TextIn() As String Implements IWADConversion.TextIn
         Get
            Return mTextIn
         End Get
         Set(ByVal Value As String)
            mTextIn = Value
         End Set
      End Property

      Public ReadOnly Property TextOut() As String Implements IWADConversion.TextOut
         Get
            Return mTextOut
         End Get
      End Property

      Public Property Silent() As Boolean Implements IWADConversion.Silent
         Get
            Return mSilent
         End Get
         Set(ByVal Value As Boolean)
            mSilent = Value
         End Set
      End Property

      Public ReadOnly Property InputXML() As String Implements IWADConversion.InputXML
         Get
            Return mInputXML
         End Get
      End Property

      ''' <summary>
      ''' Resolved anew on each read from the subclass's XSLTName.
      ''' </summary>
      Public ReadOnly Property XSLTFile() As String Implements IWADConversion.XSLTFile
         Get
            Return BExFileServices.ResolveFilename(XSLTName)
         End Get
      End Property

      Public ReadOnly Property Messages() As List(Of String) Implements IWADConversion.Messages
         Get
            Return mMessages
         End Get
      End Property

      ''' <summary>
      ''' Convert calls this first, so the output, the input XML, the error count and the messages
      ''' always belong to the latest run; TextIn and Silent stay as they are.
      ''' </summary>
      Public Sub Reset() Implements IWADConversion.Reset
         mTextOut = Nothing
         mInputXML = Nothing
         mErrors = 0
         mMessages.Clear()
      End Sub

      Public Function Convert(ByVal iPrepareXML As Boolean) As Boolean Implements IWADConversion.Convert
         Reset()
         Try
            ' Without preparation the raw text must already be XML. InputXML is set before
            ' loading, so after a load failure it still shows the text that was tried.
            mInputXML = If(iPrepareXML, PrepareXML(mTextIn), mTextIn)
            ' With no resolver, no external DTDs or entities are fetched while the XML loads.
            Dim lInput As New XmlDocument With {.XmlResolver = Nothing}
            lInput.LoadXml(mInputXML)
            Dim lTransform As New XslCompiledTransform
            lTransform.Load(XSLTFile)
            Dim lArgs As New XsltArgumentList
            ' Each xsl:message of the stylesheet counts as an error; its text is HTML-decoded, so
            ' "&lt;" shows as "<".
            AddHandler lArgs.XsltMessageEncountered, Sub(s, e) AddError(Net.WebUtility.HtmlDecode(e.Message))
            Dim lOut As New StringWriter
            lTransform.Transform(lInput, lArgs, lOut)
            ' Errors from the parser in ParseToXHTML and from xsl:message both count here. With
            ' Silent, any one of them drops the output; without it, the output is kept despite the
            ' errors.
            If mSilent AndAlso mErrors > 0 Then Return False
            mTextOut = lOut.ToString
            Return True
         Catch ex As Exception When TypeOf ex Is XmlException OrElse TypeOf ex Is XsltException OrElse TypeOf ex Is FormatException
            AddError(ex.Message)
            Return False
         End Try
      End Function

      Protected Sub AddError(ByVal iText As String)
         mErrors += 1
         mMessages.Add(iText)
      End Sub

      ''' <summary>Sloppy HTML made well-formed by the template parser; its reports become messages.</summary>
      Protected Function ParseToXHTML(ByVal iText As String) As String
         ' Names keep their casing except known HTML names, which are lower-cased. Output is XHTML
         ' so the result loads as XML, processing instructions and doctypes are dropped, and tag
         ' prefixes must be declared.
         Dim lConfig As New Config With {.RetainAttributeCasing = True, .RetainTagCasing = True, .KeepAttributeCasing = True, .KeepTagCasing = True,
                                         .FixKnownAttributeCasing = True, .FixKnownTagCasing = True,
                                         .xHTML = True, .ImgNotInline = True, .SAPDiscardPINode = True, .SAPDiscardDocTypeNodes = True,
                                         .SuppressKnownCustomTagWarning = True, .CheckPrefixTags = True}
         ' bi: and jsp: tags, in any casing, are inline containers that need their end tags.
         lConfig.CustomTags.Add(New Config.CustomTag(TagTypes.Inline, "bi:*"))
         lConfig.CustomTags.Add(New Config.CustomTag(TagTypes.Inline, "jsp:*"))
         Dim lOut As New StringWriter
         Dim lResult As Integer = BISPParseMain.Main("", New StringReader(iText), lOut, Nothing, lConfig)
         For Each lMessage As XmlElement In lConfig.errxml.SelectNodes("//message")
            Dim lText As String = WADR3Text.WADText("CONV_PARSE_MSG", "Line &1, column &2: &3", lMessage.GetAttribute("line"), lMessage.GetAttribute("column"), lMessage.InnerText)
            If lMessage.GetAttribute("type") = "error" Then AddError(lText) Else mMessages.Add(lText)
         Next
         ' Only an aborted parse throws, after its messages are recorded; any other result returns
         ' the output, which Convert then loads as XML.
         If lResult = BISPParseMain.ParseResults.cparsefail_abort Then Throw New FormatException(WADR3Text.WADText("CONV_NO_XML", "The input could not be made into XML."))
         Return lOut.ToString
      End Function

   End Class

End Namespace
