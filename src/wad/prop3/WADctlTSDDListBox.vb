Imports System.Xml
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.prop3

   ''' <summary>
   ''' A drop-down of the template's data providers bound to one parameter (its value is a data
   ''' provider's name). It offers those of the parameter's value help: DQ query view data
   ''' providers only, DP and DS all. A choice is written into the parameter, then PostUpdate.
   ''' </summary>
   Public Class WADctlTSDDListBox
      Inherits ui.Forms.ComboBox

      Private ReadOnly mParam As WADcParameterInstance

      Public Event PostUpdate(ByVal e As Object, ByVal eTag As Object)

      ''' <summary>The box places itself in the owner.</summary>
      Public Sub New(ByVal iParam As WADcParameterInstance, ByVal iOwner As Control)
         mParam = iParam
         DropDownStyle = ComboBoxStyle.DropDownList
         iOwner.Controls.Add(Me)
         RefreshDTS()
         SetValueFromNodeAgain()
      End Sub

      ''' <summary>Reads the data providers anew.</summary>
      Public Sub RefreshDTS()
         Dim lF4Type As String = If(WADF4HelpProvider.GetF4TypeOverwriteIfProvided(mParam), mParam.MDParam.F4TYPE)
         Dim lDoc As XmlDocument = If(mParam.Template Is Nothing, mParam.Owner.OwnerDocument, mParam.Template.XML)
         Dim lXPath As String = If(lF4Type = "DQ", "//bi:data_provider[@type!='SELECTOR_DATA_PROVIDER']", "//bi:data_provider")
         mSetting = True
         Items.Clear()
         For Each lDP As XmlElement In lDoc.SelectNodes(lXPath, BINamespaceManager.xmlnsmgr)
            Items.Add(lDP.GetAttribute("name"))
         Next
         mSetting = False
      End Sub

      ''' <summary>Shows the parameter's value again (nothing selected when it names no data provider offered).</summary>
      Public Sub SetValueFromNodeAgain()
         mSetting = True
         SelectedIndex = Items.IndexOf(mParam.Value)
         mSetting = False
      End Sub

      Private mSetting As Boolean

      Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
         MyBase.OnSelectedIndexChanged(e)
         If mSetting OrElse SelectedIndex < 0 Then Exit Sub
         mParam.Value = CStr(SelectedItem)
         RaiseEvent PostUpdate(Me, Tag)
      End Sub

   End Class

End Namespace
