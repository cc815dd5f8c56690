Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>
   ''' The server's work on Web templates and reusable Web items: authorizations, locks, loading,
   ''' saving, deleting, running. The iShowMessages arguments let the user see why the server refused.
   ''' </summary>
   Public Class WADBackendTemplateServices

      Private Const cTemplate As String = "TEMPLATE"
      Private Const cItem As String = "REUSABLEITEM"

      ''' <summary>False when a message is an error (shown with iShowMessages); else the last one goes to the status bar.</summary>
      Friend Shared Function Report(ByVal iMessages As RSWAD.BICS_PROV_T_MESSAGE, ByVal iShowMessages As Boolean) As Boolean
         If iMessages.Exists(Function(m) m.MSGTY = "E") Then
            If iShowMessages Then WADRFCMessageDisplay.processRFCResult(iMessages, 0, "", "RSWAD")
            Return False
         End If
         If iMessages.Count > 0 Then BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.Success, iMessages(iMessages.Count - 1).MESSAGE)
         Return True
      End Function

      Friend Shared Function Refuse(ByVal iText As String, ByVal iShowMessages As Boolean) As Boolean
         If iShowMessages Then Message.MsgBox(iText, MsgBoxStyle.Critical, Nothing)
         Return False
      End Function

      Friend Shared Function LockedText(ByVal iType As String, ByVal iTechName As String) As String
         Return WADR3Text.WADText("666", "&1 is currently locked by user &2.", iTechName, RSWAD.LockOwner(iType, iTechName))
      End Function

      Friend Shared Function MissingText(ByVal iTechName As String) As String
         Return WADR3Text.WADText("B10", "&1 does not exist on the server.", iTechName)
      End Function

#Region "Web templates"

      ''' <summary>
      ''' Whether the template may be opened: locked when the user may change it and no other user
      ''' holds it, else depending (only a copy may be changed). False, with a message, when it does
      ''' not exist or the user may not display it.
      ''' </summary>
      Public Shared Function CheckTemplateChangeAuth(ByVal iTechName As String, ByRef eLocked As Boolean, ByRef eDepending As Boolean) As Boolean
         eLocked = False
         eDepending = False
         If Not RSWAD.ObjectExists(cTemplate, iTechName) Then Return Refuse(MissingText(iTechName), True)
         If Not RSWAD.Authorized(False, iTechName) Then Return Refuse(WADR3Text.WADText("B11", "You have no authorization to display &1.", iTechName), True)
         eLocked = RSWAD.Authorized(True, iTechName) AndAlso RSWAD.LockOwner(cTemplate, iTechName) = ""
         eDepending = Not eLocked
         Return True
      End Function

      ''' <summary>The text the server keeps of a template: its document with the large data in (its text while that is no XML).</summary>
      Friend Shared Function TemplateText(ByVal iTemplate As WebTemplate, Optional ByVal iCompact As Boolean = False) As String
         Dim lXML As BExXMLDoc = iTemplate.CurrentBestXML
         If lXML Is Nothing OrElse Not iTemplate.TemplateState.XMLValid Then Return iTemplate.ValidDocumentText
         WADsLargeData.injectLargeData(lXML)
         Try
            Return If(iCompact, iTemplate.CompactRepresentation, lXML).ToIndentString
         Finally
            WADsLargeData.extractLargeData(lXML)
         End Try
      End Function

      ''' <summary>
      ''' The template from the server as a new template object (a copy of it for iAsCopy, which the
      ''' server does not know), locked in the enqueue mode (" " none) and kept in iTempPath while it
      ''' is open. Nothing, with a message, when it does not exist or another user holds it.
      ''' </summary>
      Public Shared Function LoadTemplateBW(ByVal iTechName As String, ByVal iEnqueueMode As String, ByVal iFactory As WebTemplateFactory, ByVal iTempPath As String, ByVal iShowMessages As Boolean, ByVal iAsCopy As Boolean) As WebTemplate
         Dim lObject As RSWAD.ServerObject = RSWAD.ObjectRead(cTemplate, iTechName)
         If lObject Is Nothing Then
            Refuse(MissingText(iTechName), iShowMessages)
            Return Nothing
         End If
         If iEnqueueMode.Trim <> "" AndAlso Not RSWAD.Enqueue(cTemplate, iTechName, iEnqueueMode) Then
            Refuse(LockedText(cTemplate, iTechName), iShowMessages)
            Return Nothing
         End If
         BExFileServices.StringToFile(iTempPath & lObject.TechName & ".htm", lObject.Content)
         Dim lTemplate As WebTemplate = iFactory.CreateNewTemplate(False, lObject.TechName, lObject.Text)
         lTemplate.SetXMLFromStringDirect(lObject.Content)
         WADsLargeData.extractLargeData(lTemplate.XML)
         lTemplate.TemplateType = IWebTemplate.EnumTemplateType.Undefined
         lTemplate.IsNew = False
         lTemplate.BEKnown = Not iAsCopy
         lTemplate.Owner = lObject.Owner
         lTemplate.LastChangedBy = lObject.ChangedBy
         lTemplate.LastChangedOn = lObject.ChangedOn
         Return lTemplate
      End Function

      ''' <summary>
      ''' Stores the template on the server under the name and description, locked for the user (a new
      ''' name takes the lock from the old one). It is then known to the server, not new and
      ''' unmodified. False, with a message, when the server refuses.
      ''' </summary>
      Public Shared Function SaveTemplate(ByVal iTemplate As WebTemplate, ByVal iTechName As String, ByVal iText As String, ByVal iShowMessages As Boolean) As Boolean
         If Not RSWAD.Enqueue(cTemplate, iTechName, "X") Then Return Refuse(LockedText(cTemplate, iTechName), iShowMessages)
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         Dim lRenamed As Boolean = Not String.Equals(iTemplate.TechName, iTechName, StringComparison.OrdinalIgnoreCase)
         If Not RSWAD.ObjectWrite(cTemplate, iTechName, iText, TemplateText(iTemplate), lMessages) Then
            If lRenamed Then RSWAD.Dequeue(cTemplate, iTechName, "X")
            Return Report(lMessages, iShowMessages)
         End If
         If lRenamed AndAlso iTemplate.BEKnown Then ReleaseLocks(iTemplate)
         Dim lObject As RSWAD.ServerObject = RSWAD.ObjectList(cTemplate).Find(Function(o) o.TechName = iTechName.ToUpperInvariant)
         iTemplate.BEKnown = True
         iTemplate.IsNew = False
         iTemplate.UpdateTemplateTextAndName(lObject.TechName, iText)
         iTemplate.IsModified = False
         iTemplate.Owner = lObject.Owner
         iTemplate.LastChangedBy = lObject.ChangedBy
         iTemplate.LastChangedOn = lObject.ChangedOn
         Return Report(lMessages, iShowMessages)
      End Function

      ''' <summary>A template from a file (its technical name given, not known to the server); text that is no XML stays text.</summary>
      Public Shared Function ImportTemplateFromFile(ByVal iFileName As String, ByVal iTechName As String, ByVal iFactory As WebTemplateFactory, ByVal iShowMessages As Boolean) As WebTemplate
         Dim lTemplate As WebTemplate = iFactory.CreateNewTemplate(False, iTechName, "")
         lTemplate.TryLoadTemplateString(iShowMessages, True, BExFileServices.FileToStringFN(iFileName), False, Nothing, Nothing)
         lTemplate.TemplateType = IWebTemplate.EnumTemplateType.Undefined
         Return lTemplate
      End Function

      Public Shared Function ExportTemplateToFile(ByVal iTemplate As WebTemplate, ByVal iFileName As String, ByVal iFormat As WADOutputFormat.EnumFormats) As Boolean
         Try
            BExFileServices.StringToFileFN(iFileName, TemplateText(iTemplate, iFormat = WADOutputFormat.EnumFormats.Compact))
            Return True
         Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return Refuse(ex.Message, True)
         End Try
      End Function

      ''' <summary>Stores a file's text on the server as the template the save dialog named.</summary>
      Public Shared Sub UploadTemplate(ByVal iFileName As String, ByVal iContext As WADObjectSaveContext)
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         RSWAD.ObjectWrite(iContext.ObjectType, iContext.TechName, iContext.Text, BExFileServices.FileToStringFN(iFileName), lMessages)
         Report(lMessages, True)
      End Sub

      ''' <summary>Writes the server's text of the template into the file.</summary>
      Public Shared Sub DownloadTemplate(ByVal iTechName As String, ByVal iFileName As String, ByVal iShowMessages As Boolean, ByVal iAsCopy As Boolean)
         Dim lObject As RSWAD.ServerObject = RSWAD.ObjectRead(cTemplate, iTechName)
         If lObject Is Nothing Then
            Refuse(MissingText(iTechName), iShowMessages)
         Else
            BExFileServices.StringToFileFN(iFileName, lObject.Content)
         End If
      End Sub

      ''' <summary>Releases the user's locks on the template and closes it.</summary>
      Public Shared Sub CloseTemplate(ByVal iTemplate As IWebTemplate)
         ReleaseLocks(iTemplate)
         WebTemplateFactory.CloseTemplate(iTemplate)
      End Sub

      Public Shared Sub ReleaseLocks(ByVal iTemplate As IWebTemplate)
         If iTemplate.TechName <> "" Then RSWAD.Dequeue(cTemplate, iTemplate.TechName, "")
      End Sub

      ''' <summary>Deletes the template on the server (and its locks); it stays open, no longer known to the server.</summary>
      Public Shared Function DeleteTemplate(ByVal iTemplate As IWebTemplate, ByVal iShowMessages As Boolean) As Boolean
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         If Not RSWAD.ObjectDelete(cTemplate, iTemplate.TechName, lMessages) Then Return Report(lMessages, iShowMessages)
         CType(iTemplate, WebTemplate).BEKnown = False
         Return Report(lMessages, iShowMessages)
      End Function

      ''' <summary>Makes the server run the stored template; its URL (Nothing when it can't).</summary>
      Public Shared Function DeployTemplate(ByVal iTechName As String, ByVal iShowMessages As Boolean) As String
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         Dim lURL As String = RSWAD.Deploy(iTechName, lMessages)
         Report(lMessages, iShowMessages)
         Return lURL
      End Function

      ''' <summary>Puts the URL that runs the saved template on the clipboard.</summary>
      Public Shared Function CopyURL(ByVal iTemplate As IWebTemplate, ByVal iOwner As Form) As Boolean
         If iTemplate.IsNew Then Return Refuse(WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."), True)
         Dim lURL As String = DeployTemplate(iTemplate.TechName, True)
         If lURL Is Nothing Then Return False
         Clipboard.SetText(lURL)
         Return True
      End Function

      ''' <summary>The template's source (Base64 of UTF-8) as the server runs it, Base64; Nothing when the server can't convert it.</summary>
      Public Shared Function RTFMConvertSource(ByVal iTechName As String, ByVal iSourceBase64 As String, ByVal iShowMessages As Boolean) As String
         Return RSWAD.ConvertSource(iTechName, iSourceBase64)
      End Function

      ''' <summary>
      ''' Lets the server check the template; its findings become the template's messages (shown by
      ''' the next errors update). False when the server could not check it.
      ''' </summary>
      Public Shared Function ValidateTemplateOnServer(ByVal iTemplate As WebTemplate) As Boolean
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         If Not RSWAD.Validate(TemplateText(iTemplate), lMessages) Then Return Report(lMessages, True)
         Dim lResult As New XmlDocument
         lResult.AppendChild(lResult.CreateElement("messages"))
         For Each lMessage As RSWAD.BICS_PROV_S_MESSAGE In lMessages
            Dim lNode As XmlElement = CType(lResult.DocumentElement.AppendChild(lResult.CreateElement("message")), XmlElement)
            lNode.SetAttribute("type", If(lMessage.MSGTY = "E", "error", "warning"))
            lNode.InnerText = lMessage.MESSAGE
         Next
         WebTemplateFactory.SetParseResultForTemplateAT(iTemplate.TechName, lResult)
         Return True
      End Function

#End Region

#Region "Reusable Web items"

      Private Shared Function WriteItem(ByVal iItem As WebLibItem, ByVal iShowMessages As Boolean) As Boolean
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         RSWAD.ObjectWrite(cItem, iItem.TechName, iItem.Text, iItem.pNode.OuterXml, lMessages)
         Return Report(lMessages, iShowMessages)
      End Function

      Private Shared Function ReadItem(ByVal iTechName As String, ByVal iShowMessages As Boolean) As WebLibItem
         Dim lObject As RSWAD.ServerObject = RSWAD.ObjectRead(cItem, iTechName)
         If lObject Is Nothing Then
            Refuse(MissingText(iTechName), iShowMessages)
            Return Nothing
         End If
         Dim lDoc As New BExXMLDoc
         lDoc.LoadXml(lObject.Content)
         Return New WebLibItem(lDoc.DocumentElement)
      End Function

      ''' <summary>The item from the server, locked in the mode and open; Nothing, with a message, when that fails.</summary>
      Public Shared Function LoadWebLibItem(ByVal iTechName As String, ByVal iEnqueueMode As String, ByVal iShowMessages As Boolean) As WebLibItem
         Dim lItem As WebLibItem = ReadItem(iTechName, iShowMessages)
         If lItem Is Nothing Then Return Nothing
         If iEnqueueMode.Trim <> "" AndAlso Not RSWAD.Enqueue(cItem, iTechName, iEnqueueMode) Then
            Refuse(LockedText(cItem, iTechName), iShowMessages)
            Return Nothing
         End If
         Return WebLibItemFactory.AssureRegisteredAndAligned(lItem)
      End Function

      ''' <summary>The item as stored now, locked for a change ("E"); Nothing when another user holds it.</summary>
      Public Shared Function OpenAndLockItemForModify(ByVal iItem As WebLibItem) As WebLibItem
         Dim lItem As WebLibItem = ReadItem(iItem.TechName, True)
         If lItem Is Nothing OrElse Not RSWAD.Enqueue(cItem, iItem.TechName, "E") Then Return Nothing
         Return lItem
      End Function

      Public Shared Sub DequeueItem(ByVal iItem As WebLibItem, ByVal iMode As String, ByVal iShowMessages As Boolean)
         RSWAD.Dequeue(cItem, iItem.TechName, iMode)
      End Sub

      ''' <summary>Stores the item and releases the user's lock of the mode.</summary>
      Public Shared Sub SaveWebLibItem(ByVal iItem As WebLibItem, ByVal iMode As String, ByVal iShowMessages As Boolean)
         WriteItem(iItem, iShowMessages)
         RSWAD.Dequeue(cItem, iItem.TechName, iMode)
      End Sub

      ''' <summary>Gives the item a new description on the server.</summary>
      Public Shared Sub RenameWebLibItem(ByVal iItem As WebLibItem, ByVal iText As String)
         If Not RSWAD.Enqueue(cItem, iItem.TechName, "E") Then
            Refuse(LockedText(cItem, iItem.TechName), True)
            Exit Sub
         End If
         Dim lOldText As String = iItem.Text
         iItem.Text = iText
         If WriteItem(iItem, True) Then WebLibItemFactory.AssureRegisteredAndAligned(iItem) Else iItem.Text = lOldText
         RSWAD.Dequeue(cItem, iItem.TechName, "E")
      End Sub

      Public Shared Function DeleteWebLibItem(ByVal iItem As WebLibItem, ByVal iShowMessages As Boolean) As Boolean
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         RSWAD.ObjectDelete(cItem, iItem.TechName, lMessages)
         Return Report(lMessages, iShowMessages)
      End Function

      ''' <summary>Releases the user's locks on the item and closes it.</summary>
      Public Shared Sub CloseWebLibItem(ByVal iItem As WebLibItem, ByVal iShowMessages As Boolean)
         RSWAD.Dequeue(cItem, iItem.TechName, "")
         WebLibItemFactory.RemoveWebLibItem(iItem)
      End Sub

      ''' <summary>
      ''' Stores a template's item as a new reusable item under the name and description the save
      ''' dialog gives; the template's item is then based on it (attribute webitem). Nothing when
      ''' cancelled or refused.
      ''' </summary>
      Public Shared Function SaveNewWebLibItem(ByVal iItemTag As XmlElement, ByVal iOwner As Form, ByVal iShowMessages As Boolean) As WebLibItem
         Dim lTechName As String = "", lText As String = WebLibItem.Text(iItemTag)
         Dim lContext As WADObjectSaveContext = WADOSDialogues.SaveObject(cItem, lTechName, lText, iOwner, True)
         If lContext Is Nothing Then Return Nothing
         Dim lItem As New WebLibItem(New BExXMLDoc(iItemTag).DocumentElement)
         lItem.pNode.RemoveAttribute("webitem")
         lItem.TechName = lContext.TechName
         lItem.Text = lContext.Text
         If Not WriteItem(lItem, iShowMessages) Then Return Nothing
         iItemTag.SetAttribute("webitem", lContext.TechName)
         Return lItem
      End Function

#End Region

   End Class

End Namespace
