Imports System.Xml

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' Keeps large texts (embedded scripts or data of more than cLimit characters) out of a template's
   ''' document while it is edited: extract puts a processing instruction "largedata" in each one's
   ''' place, inject puts the texts back before the document is written out.
   ''' </summary>
   Public Class WADsLargeData

      Private Const cLimit As Integer = 65536
      Private Shared ReadOnly mStore As New Runtime.CompilerServices.ConditionalWeakTable(Of XmlDocument, Dictionary(Of String, XmlNode))

      Public Shared Sub extractLargeData(ByVal iDoc As XmlDocument)
         If iDoc Is Nothing Then Exit Sub
         Dim lStore As Dictionary(Of String, XmlNode) = mStore.GetOrCreateValue(iDoc)
         For Each lText As XmlNode In iDoc.SelectNodes("//text()").Cast(Of XmlNode).Where(Function(n) n.Value.Length > cLimit).ToList
            Dim lKey As String = Guid.NewGuid.ToString("N")
            lStore(lKey) = lText
            lText.ParentNode.ReplaceChild(iDoc.CreateProcessingInstruction("largedata", lKey), lText)
         Next
      End Sub

      Public Shared Sub injectLargeData(ByVal iDoc As XmlDocument)
         Dim lStore As Dictionary(Of String, XmlNode) = Nothing
         If iDoc Is Nothing OrElse Not mStore.TryGetValue(iDoc, lStore) Then Exit Sub
         For Each lMark As XmlProcessingInstruction In iDoc.SelectNodes("//processing-instruction('largedata')").Cast(Of XmlProcessingInstruction).ToList
            Dim lText As XmlNode = Nothing
            If Not lStore.TryGetValue(lMark.Data, lText) Then Continue For
            lMark.ParentNode.ReplaceChild(lText, lMark)
            lStore.Remove(lMark.Data)
         Next
      End Sub

   End Class

End Namespace
