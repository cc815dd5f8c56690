Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.common.BExOH
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>The dialogs that open and save objects on the server and in files.</summary>
   Public Class WADOSDialogues

      Private Shared mDialog As WADdlgObjectOpenSave

      ''' <summary>With iOnDemand the open/save dialog is created the first time it is needed.</summary>
      Public Shared Sub InitOpenSaveDialog(ByVal iOnDemand As Boolean)
         If Not iOnDemand Then mDialog = New WADdlgObjectOpenSave
      End Sub

      Private Shared ReadOnly Property Dialog() As WADdlgObjectOpenSave
         Get
            If mDialog Is Nothing OrElse mDialog.IsDisposed Then mDialog = New WADdlgObjectOpenSave
            Return mDialog
         End Get
      End Property

      ''' <summary>The server's name of an object type.</summary>
      Friend Shared Function ServerType(ByVal iType As BExObjectType) As String
         Return iType.ToString.ToUpperInvariant
      End Function

      Private Shared Function TypeText(ByVal iServerType As String) As String
         Select Case iServerType
            Case "TEMPLATE" : Return WADR3Text.R3Text("ID_WP_OBJ_TEMPLATE", "Web Template")
            Case "REUSABLEITEM" : Return WADR3Text.R3Text("ID_WP_OBJ_ITEM", "Reusable Web Item")
            Case "TEMPLATE35" : Return WADR3Text.R3Text("ID_WP_OBJ_TEMPLATE35", "3.x Web Template")
            Case "QUERY" : Return WADR3Text.R3Text("ID_WP_OBJ_QUERY", "Query")
            Case "QUERYVIEW" : Return WADR3Text.R3Text("ID_WP_OBJ_QUERYVIEW", "Query View")
            Case "INFOPROVIDER" : Return WADR3Text.R3Text("ID_WP_OBJ_INFOPROVIDER", "InfoProvider")
            Case Else : Return iServerType
         End Select
      End Function

#Region "Server objects"

      ''' <summary>The open dialog for the server's objects of a type; False when cancelled or no name was given.</summary>
      Friend Shared Function OpenObject(ByVal iServerType As String, ByRef eTechName As String, ByRef eText As String, ByVal iOwner As Object) As Boolean
         eTechName = ""
         eText = ""
         Return Dialog.Run(WADR3Text.R3Text("ID_WP_DLG_OPEN", "Open &1", TypeText(iServerType)), RSWAD.ObjectList(iServerType), False, eTechName, eText, iOwner)
      End Function

      Public Shared Function OpenSimpleObject(ByVal iType As BExObjectType, ByRef eTechName As String, ByRef eText As String, ByVal iOwner As Form) As Boolean
         Return OpenObject(ServerType(iType), eTechName, eText, iOwner)
      End Function

      Public Shared Function SelectWebLibItemFromOpenDialog(ByRef eTechName As String, ByRef eText As String, ByVal iOwner As Form) As Boolean
         Return OpenObject(ServerType(BExObjectType.REUSABLEITEM), eTechName, eText, iOwner)
      End Function

      ''' <summary>The open dialog for 3.x templates; eTempName is the file the template is kept in while it is open.</summary>
      Public Shared Function OpenTemplate35(ByRef eTechName As String, ByRef eText As String, ByRef eTempName As String, ByVal iOwner As Form) As Boolean
         If Not OpenObject("TEMPLATE35", eTechName, eText, iOwner) Then Return False
         eTempName = GlobalConst.cTemplateTempFullPath & eTechName & ".htm"
         Return True
      End Function

      ''' <summary>
      ''' The save dialog for an object of the type: its technical name and description (the proposal
      ''' comes in). With iAskOverwrite the user confirms an existing name. Nothing when cancelled.
      ''' </summary>
      Friend Shared Function SaveObject(ByVal iServerType As String, ByRef cTechName As String, ByRef cText As String, ByVal iOwner As Object, ByVal iAskOverwrite As Boolean) As WADObjectSaveContext
         Dim lObjects As List(Of RSWAD.ServerObject) = RSWAD.ObjectList(iServerType)
         Do
            If Not Dialog.Run(WADR3Text.R3Text("ID_WP_DLG_SAVE", "Save &1", TypeText(iServerType)), lObjects, True, cTechName, cText, iOwner) Then Return Nothing
            Dim lName As String = cTechName
            If Not iAskOverwrite OrElse Not lObjects.Exists(Function(o) o.TechName = lName) Then Exit Do
         Loop Until Message.MsgBox(WADR3Text.R3Text("ID_WP_OVERWRITE", "&1 already exists. Do you want to overwrite it?", cTechName), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing) = MsgBoxResult.Yes
         Return New WADObjectSaveContext(iServerType, cTechName, cText)
      End Function

      Public Shared Function CallSaveDialogForTemplate(ByRef cTechName As String, ByRef cText As String, ByVal iOwner As Form, ByVal iAskOverwrite As Boolean) As WADObjectSaveContext
         Return SaveObject(ServerType(BExObjectType.Template), cTechName, cText, iOwner, iAskOverwrite)
      End Function

      ''' <summary>Publishes the object into the role the user chooses; True when the server did.</summary>
      Public Shared Function DoPublishObject(ByVal iType As BExObjectType, ByVal iTechName As String, ByVal iText As String, ByVal iOwner As Form, ByVal iTitle As String) As Boolean
         Dim lRole As String = "", lRoleText As String = ""
         If iTitle = "" Then iTitle = WADR3Text.R3Text("ID_WP_PUBLISH_ROLE", "Publish &1 into a Role", iText)
         If Not Dialog.Run(iTitle, RSWAD.ObjectList("ROLE"), False, lRole, lRoleText, iOwner) Then Return False
         Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE
         RSWAD.Publish("ROLE", ServerType(iType), iTechName, lRole, lMessages)
         Return WADRFCMessageDisplay.processRFCResult(lMessages, 0, "", "RSWAD_PUBLISH_ROLE") = 0
      End Function

      ''' <summary>The Web templates the user opened or saved on the server, newest first.</summary>
      Public Shared Function GetHistoryTemplateList() As BExOHdtsOpenHistory.dtaBExOHDataTable
         Dim lTable As New BExOHdtsOpenHistory.dtaBExOHDataTable
         For Each lObject As RSWAD.ServerObject In RSWAD.History(ServerType(BExObjectType.Template))
            Dim lRow As BExOHdtsOpenHistory.dtaBExOHRow = lTable.NewdtaBExOHRow
            lRow.TECHNAME = lObject.TechName
            lRow.DESCRIPTION = lObject.Text
            lRow.OBJTYPE = BExObjectType.Template
            lRow.LOGSYSTEMNAME = CommunicationFactory.SAPConnection.BWSystem
            lRow.TMSTMP = DateTime.ParseExact(lObject.ChangedOn, "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
            lTable.AdddtaBExOHRow(lRow)
         Next
         Return lTable
      End Function

#End Region

#Region "Files"

      Private Shared Function RunFileDialog(ByVal iDialog As FileDialog, ByRef cFileName As String, ByVal iTitle As String, ByVal iFilter As String, ByRef cFilterIndex As Integer, ByVal iOwner As Object) As Boolean
         Using iDialog
            iDialog.Title = iTitle
            iDialog.Filter = iFilter
            iDialog.FilterIndex = cFilterIndex
            iDialog.FileName = cFileName
            If WADDialogStarter.ShowDialog(iDialog, iOwner) <> WADDialogStarter.DialogResultPlusLess.OK Then Return False
            cFileName = iDialog.FileName
            cFilterIndex = iDialog.FilterIndex
         End Using
         Return True
      End Function

      Private Shared Function ExtensionFilter(ByVal iExtension As String) As String
         Return WADR3Text.WADText("B06", "&1 files (*.&2)|*.&2|All files (*.*)|*.*", iExtension.ToUpperInvariant, iExtension)
      End Function

      ''' <summary>A file to read, of the extension (e.g. "html", "exe"); the proposal comes in.</summary>
      Public Shared Function GetSourceFilename(ByRef cFileName As String, ByVal iTitle As String, ByVal iExtension As String, ByVal iReserved As Object, ByVal iOwner As Object) As Boolean
         Return RunFileDialog(New OpenFileDialog, cFileName, iTitle, ExtensionFilter(iExtension), 1, iOwner)
      End Function

      ''' <summary>A file to write, of the extension; the proposal comes in.</summary>
      Public Shared Function GetTargetFilename(ByRef cFileName As String, ByVal iTitle As String, ByVal iExtension As String, ByVal iReserved1 As Object, ByVal iReserved2 As Object, ByVal iOwner As Object) As Boolean
         Return RunFileDialog(New SaveFileDialog With {.DefaultExt = iExtension}, cFileName, iTitle, ExtensionFilter(iExtension), 1, iOwner)
      End Function

      ''' <summary>A template file to read and its format.</summary>
      Public Shared Function GetSourceFilenameInputFormat(ByRef cFileName As String, ByRef cFormat As WADOutputFormat.EnumFormats, ByVal iTitle As String, ByVal iReserved As Object, ByVal iOwner As Form) As Boolean
         Dim lIndex As Integer = cFormat + 1
         If Not RunFileDialog(New OpenFileDialog, cFileName, iTitle, WADOutputFormat.Filter, lIndex, iOwner) Then Return False
         cFormat = CType(lIndex - 1, WADOutputFormat.EnumFormats)
         Return True
      End Function

      ''' <summary>A template file to write and its format; the proposal comes in.</summary>
      Public Shared Function GetTargetFilenameOutputFormat(ByRef cFileName As String, ByRef cFormat As WADOutputFormat.EnumFormats, ByVal iTitle As String, ByVal iReserved1 As Object, ByVal iReserved2 As Object, ByVal iOwner As Form) As Boolean
         Dim lIndex As Integer = cFormat + 1
         If Not RunFileDialog(New SaveFileDialog With {.AddExtension = True}, cFileName, iTitle, WADOutputFormat.Filter, lIndex, iOwner) Then Return False
         cFormat = CType(lIndex - 1, WADOutputFormat.EnumFormats)
         Return True
      End Function

#End Region

   End Class

End Namespace
