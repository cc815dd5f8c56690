Imports System.Xml
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>The parameters of an element as the property grids show them.</summary>
   Public Class WADcParameterSet

      Public ReadOnly Element As XmlElement
      ''' <summary>The parameters of the type in metadata order, then those the element has beyond them.</summary>
      Public ReadOnly Parameters As New List(Of WADcParameterInstance)
      ''' <summary>The element lies in an included Web template, which fixes its parameters.</summary>
      Public ReadOnly Fixed As Boolean

      Private Sub New(ByVal iElement As XmlElement, ByVal iFixed As Boolean)
         Element = iElement
         Fixed = iFixed
      End Sub

      ''' <summary>iPrevious is the bi: element that encloses the element (Nothing at the top).</summary>
      Public Shared Function getParameterSet(ByVal iElement As XmlElement, ByVal iPrevious As XmlElement, ByVal iTemplate As IWebTemplate) As WADcParameterSet
         Dim lSet As New WADcParameterSet(iElement, iPrevious IsNot Nothing AndAlso (iPrevious.GetAttribute("type") = WADsPrepareParameterSet.cTnTType OrElse WADsPrepareParameterSet.WithinTnT(iPrevious)))
         Dim lTemplate As WebTemplate = TryCast(iTemplate, WebTemplate)
         Dim lItem As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(iElement.GetAttribute("type"))
         If lItem IsNot Nothing Then
            For Each lParam As WADcMDParam In lItem.Params
               lSet.Parameters.Add(New WADcParameterInstance(iElement, lParam, lTemplate))
            Next
         End If
         For Each lParam As XmlElement In iElement.SelectNodes("bi:param", BINamespaceManager.xmlnsmgr)
            If Not lSet.Parameters.Exists(Function(p) p.Name = lParam.GetAttribute("name")) Then lSet.Parameters.Add(WADcParameterInstance.createParameterInstance(lParam, lTemplate))
         Next
         Return lSet
      End Function

   End Class

End Namespace
