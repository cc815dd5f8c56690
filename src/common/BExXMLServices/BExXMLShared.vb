Imports System.Xml

Namespace Global.com.sap.bi.et.common.BExXMLServices

   Public Class BExXMLShared

      ''' <summary>
      ''' Gives the node as indented XML text, two spaces per level, with no declaration;
      ''' ConformanceLevel.Auto lets it write a fragment as well as a whole document.
      ''' </summary>
      Public Shared Function IndentString(ByVal iNode As XmlNode) As String
         Dim lOut As New IO.StringWriter
         Using lWriter As XmlWriter = XmlWriter.Create(lOut, New XmlWriterSettings With {.Indent = True, .IndentChars = "  ", .OmitXmlDeclaration = True, .ConformanceLevel = ConformanceLevel.Auto})
            ' Disposing the writer at the end of Using flushes it into lOut before lOut is read.
            iNode.WriteTo(lWriter)
         End Using
         Return lOut.ToString
      End Function

      Public Shared Function ParseAttrStringVal(ByVal iNode As XmlNode, ByVal iName As String, ByVal iDefault As String) As String
         ' When the node is Nothing or has no attribute collection (a text node, say), the default
         ' is returned instead of an error.
         Dim lAttr As XmlAttribute = If(iNode Is Nothing OrElse iNode.Attributes Is Nothing, Nothing, iNode.Attributes(iName))
         If lAttr Is Nothing Then Return iDefault
         Return lAttr.Value
      End Function

      Public Shared Function ParseAttrBoolVal(ByVal iNode As XmlNode, ByVal iName As String, ByVal iDefault As Boolean) As Boolean
         ' Matching ignores case: "x", "True" and "1" give True; a missing or empty attribute
         ' gives iDefault; any other value, e.g. "no" or "2", gives False.
         Select Case ParseAttrStringVal(iNode, iName, "").ToUpperInvariant
            Case "X", "TRUE", "1"
               Return True
            Case ""
               Return iDefault
         End Select
         Return False
      End Function

      ''' <summary>Gives the target the attributes of the source, in place.</summary>
      Public Shared Sub AlignElementAttributes(ByVal iTarget As XmlElement, ByVal iSource As XmlElement)
         ' Attributes that the target has and the source lacks are dropped, not kept.
         iTarget.Attributes.RemoveAll()
         For Each lAttr As XmlAttribute In iSource.Attributes
            ' ImportNode copies the attribute into the target's document, so the source may belong
            ' to another document.
            iTarget.SetAttributeNode(CType(iTarget.OwnerDocument.ImportNode(lAttr, True), XmlAttribute))
         Next
      End Sub

      ''' <summary>Gives the target copies of the children of the source, in place.</summary>
      Public Shared Sub AlignChildren(ByVal iTarget As XmlElement, ByVal iSource As XmlElement)
         ' The target is emptied first, so repeated calls don't pile up children.
         While iTarget.HasChildNodes
            iTarget.RemoveChild(iTarget.FirstChild)
         End While
         For Each lChild As XmlNode In iSource.ChildNodes
            ' The children are deep copies; the source keeps its own children.
            iTarget.AppendChild(iTarget.OwnerDocument.ImportNode(lChild, True))
         Next
      End Sub

      ''' <summary>Replaces the element by one of the new name with the same attributes and children.</summary>
      Public Shared Function renameElement(ByVal iElement As XmlElement, ByVal iPrefix As String, ByVal iLocalName As String, ByVal iNamespaceURI As String) As XmlElement
         ' The new element is made in the same document and takes over the attributes and children
         ' before it replaces the old one in place.
         Dim lNew As XmlElement = iElement.OwnerDocument.CreateElement(iPrefix, iLocalName, iNamespaceURI)
         AlignElementAttributes(lNew, iElement)
         AlignChildren(lNew, iElement)
         ' The element needs a parent; the old one is detached afterwards, so callers must go on
         ' with the returned element.
         iElement.ParentNode.ReplaceChild(lNew, iElement)
         Return lNew
      End Function

      Public Shared Sub RemoveXPathNodes(ByVal iNode As XmlNode, ByVal iNamespaces As XmlNamespaceManager, ByVal iXPath As String)
         ' The matches are copied to a list before any removal, so removing nodes doesn't disturb
         ' the node list being walked.
         For Each lNode As XmlNode In iNode.SelectNodes(iXPath, iNamespaces).Cast(Of XmlNode).ToList
            lNode.ParentNode.RemoveChild(lNode)
         Next
      End Sub

   End Class

End Namespace
