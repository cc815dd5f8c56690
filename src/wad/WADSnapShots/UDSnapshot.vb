Imports com.sap.bi.et.wad.pageobjects

Namespace Global.com.sap.bi.et.wad.WADSnapShots

   ''' <summary>An undo step: the template's document at that moment and the views' own state.</summary>
   Public Class UDSnapshot

      ''' <summary>
      ''' The template this step belongs to; UDDeSerializeStepEventArgs.PrimaryObject hands it back
      ''' on restore.
      ''' </summary>
      Public ReadOnly Template As WebTemplate
      Public ReadOnly Code As Integer
      Public ReadOnly Text As String
      ''' <summary>
      ''' The template document's OuterXml when the snapshot was taken; MakeNewSnapshot leaves it
      ''' Nothing when the template had no document.
      ''' </summary>
      Public ReadOnly XmlText As String
      ''' <summary>
      ''' Each view's state is stored under the owner object it gave to AddContext, and GetMyContext
      ''' finds it only under that same key.
      ''' </summary>
      Public ReadOnly Contexts As Dictionary(Of Object, Object)

      Friend Sub New(ByVal iTemplate As WebTemplate, ByVal iCode As Integer, ByVal iText As String, ByVal iXmlText As String, ByVal iContexts As Dictionary(Of Object, Object))
         Template = iTemplate
         Code = iCode
         Text = iText
         XmlText = iXmlText
         Contexts = iContexts
      End Sub

   End Class

End Namespace
