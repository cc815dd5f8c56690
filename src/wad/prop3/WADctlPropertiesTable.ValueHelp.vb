Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.prop3

   Partial Class WADctlPropertiesTable

      ''' <summary>Asks the server's open dialog for the object; its name and description go into the parameter.</summary>
      Private Sub ValueHelp(ByVal iParam As WADcParameterInstance, ByVal iBox As TextBox)
         ' The types follow the order of cServerObjectF4Types, so an F4TYPE of VIEW (index 1)
         ' opens the dialog for query views.
         Dim lObjectTypes() As common.BExObjects.BExObjectType = {common.BExObjects.BExObjectType.Query, common.BExObjects.BExObjectType.QueryView, common.BExObjects.BExObjectType.InfoProvider}
         Dim lTechName As String = iParam.Value
         Dim lText As String = ""
         ' Only those three F4 types get a value-help button; if the dialog returns False, the box
         ' and the parameter stay unchanged.
         If Not WADBackend.WADOSDialogues.OpenSimpleObject(lObjectTypes(Array.IndexOf(cServerObjectF4Types, iParam.MDParam.F4TYPE)), lTechName, lText, FindForm()) Then Exit Sub
         iBox.Text = lTechName
         iParam.SetValueAndText(lTechName, lText)
      End Sub

   End Class

End Namespace
