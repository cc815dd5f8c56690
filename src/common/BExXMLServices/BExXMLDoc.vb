Imports System.Xml
Imports System.Xml.Xsl

Namespace Global.com.sap.bi.et.common.BExXMLServices

   ''' <summary>
   ''' The program's XML document: indented output, files, XSLT rules, and a mass update mode in
   ''' which listeners wait for <see cref="AfterChange"/> instead of each node change.
   ''' </summary>
   Public Class BExXMLDoc
      Inherits XmlDocument

      Private mMassUpdateInProgress As Boolean

      Public Event AfterChange(ByVal sender As Object, ByVal e As EventArgs)

      Public Sub New()
         MyBase.New()
         PreserveWhitespace = False
      End Sub

      ''' <summary>A document holding a copy of the node (an element becomes the root).</summary>
      Public Sub New(ByVal iNode As XmlNode)
         Me.New()
         If TypeOf iNode Is XmlDocument Then
            LoadXml(iNode.OuterXml)
         Else
            AppendChild(ImportNode(iNode, True))
         End If
      End Sub

      ''' <summary>While True, node changes are part of one update; setting it False raises AfterChange.</summary>
      Public Property MassUpdateInProgress() As Boolean
         Get
            Return mMassUpdateInProgress
         End Get
         Set(ByVal Value As Boolean)
            Dim lEnded As Boolean = mMassUpdateInProgress AndAlso Not Value
            mMassUpdateInProgress = Value
            If lEnded Then RaiseEvent AfterChange(Me, EventArgs.Empty)
         End Set
      End Property

      Public Function ToIndentString() As String
         Return BExXMLShared.IndentString(Me)
      End Function

      ''' <summary>The document's XML text.</summary>
      Public Overrides Function ToString() As String
         Return OuterXml
      End Function

      Public Sub ToFile(ByVal iFileName As String, ByVal iIndent As Boolean)
         BExFileServices.StringToFile(iFileName, If(iIndent, ToIndentString(), OuterXml))
      End Sub

      ''' <summary>Loads a file given by its name or by a data file name of the program.</summary>
      Public Sub LoadFile(ByVal iFileName As String)
         Load(BExFileServices.ResolveFilename(iFileName))
      End Sub

      Private Shared Function LoadRule(ByVal iRule As String) As XslCompiledTransform
         Dim lTransform As New XslCompiledTransform
         lTransform.Load(BExFileServices.ResolveFilename(iRule))
         Return lTransform
      End Function

      ''' <summary>Transforms the document by an XSLT rule whose output is text.</summary>
      Public Function TransformByRuleNONXML(ByVal iRule As String) As String
         Dim lOut As New IO.StringWriter
         LoadRule(iRule).Transform(Me, Nothing, lOut)
         Return lOut.ToString
      End Function

      ''' <summary>Replaces the document by its transformation through an XSLT rule.</summary>
      Public Function TransformInplaceByRule(ByVal iRule As String, ByVal iArgs As BExXSLTArgumentList) As BExXMLDoc
         TransformInplace(LoadRule(iRule), iArgs)
         Return Me
      End Function

      Public Sub TransformInplace(ByVal iStylesheet As XmlDocument, ByVal iArgs As XsltArgumentList)
         Dim lTransform As New XslCompiledTransform
         lTransform.Load(iStylesheet)
         TransformInplace(lTransform, iArgs)
      End Sub

      Private Sub TransformInplace(ByVal iTransform As XslCompiledTransform, ByVal iArgs As XsltArgumentList)
         Dim lOut As New IO.StringWriter
         iTransform.Transform(Me, iArgs, lOut)
         LoadXml(lOut.ToString)
         If TypeOf FirstChild Is XmlDeclaration Then RemoveChild(FirstChild)
      End Sub

   End Class

End Namespace
