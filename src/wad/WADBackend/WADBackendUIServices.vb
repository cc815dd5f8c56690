Imports System.Xml
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>The questions the server's work on templates and items asks the user, and the save that follows them.</summary>
   Public Class WADBackendUIServices

      ''' <summary>The reusable Web item dragged last from the item pane.</summary>
      Public Shared DnDObject As Object

      ''' <summary>
      ''' Asks whether to save a modified template: Yes saves it (SaveTemplateObjectsOnly, or
      ''' ContinueEditing when the save failed), No gives DiscardChanges, Cancel gives Cancel. An
      ''' unmodified template gives DiscardChanges. With iLibraryMode the save asks for the name.
      ''' </summary>
      Public Shared Function PromptSaveTemplateIfNecessary(ByVal iTemplate As IWebTemplate, ByVal iOwner As Form, ByVal iLibraryMode As Boolean) As GlobalConst.PromptSaveTemplateResult
         If Not iTemplate.IsModified Then Return GlobalConst.PromptSaveTemplateResult.DiscardChanges
         Dim lName As String = If(iTemplate.TechName = "", iTemplate.TxtLG, iTemplate.TechName)
         Select Case Message.MsgBox(WADR3Text.R3Text("ID_WP_ASK_SAVE", "Do you want to save the changes to Web Template &1?", lName), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, Nothing)
            Case MsgBoxResult.Yes
               If DoSaveTemplateInt(CType(iTemplate, WebTemplate), iLibraryMode, iOwner) Then Return GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly
               Return GlobalConst.PromptSaveTemplateResult.ContinueEditing
            Case MsgBoxResult.No
               Return GlobalConst.PromptSaveTemplateResult.DiscardChanges
            Case Else
               Return GlobalConst.PromptSaveTemplateResult.Cancel
         End Select
      End Function

      ''' <summary>Saves the template on the server; Save As, and a template the server doesn't know yet, ask for the name first.</summary>
      Public Shared Function DoSaveTemplateInt(ByVal iTemplate As WebTemplate, ByVal iSaveAs As Boolean, ByVal iOwner As Form) As Boolean
         Dim lTechName As String = iTemplate.TechName, lText As String = iTemplate.TxtLG
         If iSaveAs OrElse iTemplate.IsNew OrElse Not iTemplate.BEKnown Then
            If WADOSDialogues.CallSaveDialogForTemplate(lTechName, lText, iOwner, True) Is Nothing Then Return False
         End If
         Return WADBackendTemplateServices.SaveTemplate(iTemplate, lTechName, lText, True)
      End Function

      Public Shared Function PromptTemplateDelete(ByVal iTemplate As WebTemplate) As Boolean
         Return Message.MsgBox(WADR3Text.R3Text("ID_WP_ASK_DELETE_TMPL", "Do you really want to delete Web Template &1 on the server?", iTemplate.TechName), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.Yes
      End Function

      ''' <summary>Asks whether to delete the reusable item, naming the server's templates that use it.</summary>
      Public Shared Function PromptItemDelete(ByVal iItem As XmlElement) As Boolean
         Dim lName As String = iItem.GetAttribute("name")
         Dim lUsers As IEnumerable(Of String) = From t In RSWAD.ObjectList("TEMPLATE") Where t.Content.Contains("webitem=""" & lName & """") Select t.TechName
         Dim lText As String = WADR3Text.R3Text("ID_WP_ASK_DELETE_ITEM", "Do you really want to delete Reusable Web Item &1?", lName)
         If lUsers.Any Then lText = WADR3Text.R3Text("ID_WP_ITEM_USED", "It is used in: &1", String.Join(", ", lUsers)) & vbCrLf & lText
         Return Message.MsgBox(lText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.Yes
      End Function

      ''' <summary>Lets the user pick a server object of the type, then opens the server's Web dialog that saves a view of it.</summary>
      Public Shared Function CallOpenDialogAndLaunchViewSaveWebDialogFor(ByVal iObjectType As String, ByVal iOwner As Form) As Boolean
         Dim lTechName As String = "", lText As String = ""
         If Not WADOSDialogues.OpenObject(iObjectType.ToUpperInvariant, lTechName, lText, iOwner) Then Return False
         BExURLServices.LaunchWebBrowser(RSWAD.Url("viewsave", "OBJECT_TYPE=" & iObjectType.ToUpperInvariant & "&OBJECT=" & lTechName), BExURLServices.BExURLBrowserMode.IgnoreAndCreateNew)
         Return True
      End Function

   End Class

End Namespace
