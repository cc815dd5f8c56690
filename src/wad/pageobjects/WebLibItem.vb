Imports System.Xml
Imports com.sap.bi.et.common.BExXMLServices

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' A reusable Web item of the server's library: a bi:item element with the item's name (its
   ''' technical name), its description in the attribute text, and its parameters.
   ''' </summary>
   Public Class WebLibItem

      Public pNode As XmlElement
      ''' <summary>The server's description of the item's kind, its renderer and the renderer's type.</summary>
      Public RendDescr As String = ""
      Public Renderer As String = ""
      Public RendType As String = ""

      Public Sub New(ByVal iNode As XmlElement)
         pNode = iNode
      End Sub

      Public Property TechName() As String
         Get
            Return pNode.GetAttribute("name")
         End Get
         Set(ByVal Value As String)
            pNode.SetAttribute("name", Value)
         End Set
      End Property

      Public Property Text() As String
         Get
            Return Text(pNode)
         End Get
         Set(ByVal Value As String)
            pNode.SetAttribute("text", Value)
         End Set
      End Property

      ''' <summary>The description of a reusable item given by its element.</summary>
      Public Shared ReadOnly Property Text(ByVal iLibItem As XmlElement) As String
         Get
            Return iLibItem.GetAttribute("text")
         End Get
      End Property

      ''' <summary>Gives the item's element the attributes and parameters of the source, in place.</summary>
      Public Shared Sub copyData(ByVal iTarget As XmlElement, ByVal iSource As XmlElement)
         BExXMLShared.AlignElementAttributes(iTarget, iSource)
         BExXMLShared.AlignChildren(iTarget, iSource)
      End Sub

   End Class

End Namespace
