Imports System.Xml
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADServices

   ''' <summary>The parameter set of an element as it is stored, and the Web templates included in a template (TnT).</summary>
   Public Class WADsPrepareParameterSet

      ''' <summary>The item type that shows another Web template (its parameter TEMPLATE names it).</summary>
      Friend Const cTnTType As String = "TEMPLATE_INCLUDE_ITEM"

      ''' <summary>Drops the parameters whose value is the metadata's default (those holding parameters of their own stay).</summary>
      Public Shared Sub CleanseParameterSet(ByVal iElement As XmlElement)
         For Each lParam As XmlElement In iElement.SelectNodes("bi:param[not(*)]", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
            Dim lMDParam As WADcMDParam = WADcMDParam.getMDParam(lParam)
            If lMDParam.IsKnown AndAlso lParam.GetAttribute("value") = lMDParam.DefaultValue Then iElement.RemoveChild(lParam)
         Next
      End Sub

      Private Shared Function TnTItem(ByVal iElement As XmlElement) As XmlElement
         Return CType(iElement.SelectSingleNode("ancestor::bi:item[@type='" & cTnTType & "']", BINamespaceManager.xmlnsmgr), XmlElement)
      End Function

      ''' <summary>The element lies in an item that shows another Web template.</summary>
      Public Shared Function WithinTnT(ByVal iElement As XmlElement) As Boolean
         Return TnTItem(iElement) IsNot Nothing
      End Function

      ''' <summary>The name of the Web template the element lies in; Nothing outside one.</summary>
      Public Shared Function TnTTemplateName(ByVal iElement As XmlElement) As String
         Dim lItem As XmlElement = TnTItem(iElement)
         Return If(lItem Is Nothing, Nothing, WADsBIXDoc.GetParamValue(lItem, "TEMPLATE"))
      End Function

   End Class

End Namespace
