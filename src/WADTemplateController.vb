' Drives the template commands of the editor's main window as shared methods of one controller:
' creating, importing, loading from the server, saving, exporting, publishing, executing, closing
' and deleting web templates. Commands collect input through WADOSDialogues dialogs and
' WADBackendUIServices prompts, and pass the server work to WADBackendTemplateServices. A created
' or loaded template goes live in a fixed order: WebTemplateFactory registration, an opening or
' loading undo snapshot, activation, then view-update events. Save and export take the current
' template's TransActionOperationLock and call ObtainValidAcceptedXMLState first; delete and close
' run their core step under the same lock. The shared constructor hooks factory events so the open
' history follows opens, closes, renames and deletes, and GetHistoryForDisplay merges client and
' server history into the table that CurrentHistory reads.
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common.BExSB.BExSBMsg

Imports com.sap.bi.et.wad.pageobjects

Imports com.sap.bi.et.wad.wadconst

Imports com.sap.bi.et.wad.wadbackend
Imports com.sap.bi.et.wad.wadservices
Imports com.sap.bi.et.wad.WADSnapShots
Imports com.sap.bi.et.wad.conv

''' <summary>
''' Everything callers use is Shared, apart from DoSaveCurrentTemplateAsiView and
''' AskUploadAsNewTemplate, so the class mostly works as a static command hub tied to
''' WADWindowController.MainForm and WebTemplateFactory.CurTemplate.
''' </summary>
Public Class WADTemplateController

    ''' <summary>
    ''' Holds the last table built by GetHistoryForDisplay. It is the only source CurrentHistory
    ''' reads, so the display list is only as fresh as the last successful call to
    ''' GetHistoryForDisplay.
    ''' </summary>
    Private Shared mdtaDisplay As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable
    Public Shared starter As Boolean
    '=====================================================
    ' History functionality
    Public Shared ReadOnly Property CurrentHistory() As ArrayList
        Get
            ' Builds a new list on every read, so callers can keep or change it without touching
            ' the cached table. Only rows typed as Template are taken, each turned into display
            ' text from its tech name and description.
            Dim myList As ArrayList = Nothing
            myList = New ArrayList()
            Dim currRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow
            ' mdtaDisplay is set only by GetHistoryForDisplay. Until that has succeeded, or after
            ' it stored Nothing for an unmatched mode, it is Nothing and the list stays empty.
            If mdtaDisplay Is Nothing Then Return myList
            For Each currRow In mdtaDisplay
                If currRow.OBJTYPE = BExObjects.BExObjectType.Template Then
                    myList.Add(BExTextServices.DisplayText(currRow.TECHNAME, currRow.DESCRIPTION))
                End If
            Next
            Return myList
        End Get
    End Property
    ''' <summary>
    ''' Reads the "HistoryMode" registry value, defaulting to "Mixed", and builds one history table
    ''' from the client list, the server list or both. The result is cached in mdtaDisplay and also
    ''' returned. Any exception is logged, and the function then ends without a return value, so the
    ''' caller gets Nothing and the cache keeps its old content.
    ''' </summary>
    Public Shared Function GetHistoryForDisplay() As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable
        Try
            Dim lCacheMode As String = BExRegistryServices.RegistryGet("WAD", "HistoryMode", "Mixed")
            Dim locHistory As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable
            Dim locClientHistory As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable = Nothing
            Dim locServerHistory As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable = Nothing
            ' A source is fetched only when the mode can use it. "Client" skips the server call
            ' and "Server" skips the client list, so the variable for the source that was not
            ' fetched stays Nothing.
            If Not lCacheMode.Equals("Server") Then locClientHistory = BExOH.BExOpenHistory.GetCurrentList()
            If Not lCacheMode.Equals("Client") Then locServerHistory = com.sap.bi.et.wad.WADBackend.WADOSDialogues.GetHistoryTemplateList()
            Select Case lCacheMode
                Case "Client"
                    locHistory = locClientHistory
                Case "Server"
                    locHistory = locServerHistory
                ' Keeps only entries present in both lists. The server row supplies name,
                ' selection, type, system, open flag and description, and the client row supplies
                ' the timestamp. A client name is upper-cased before it is compared with the
                ' server name as stored, so client "sales" matches server "SALES".
                Case "Join"
                    locHistory = New ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable
                    Dim lclientDbRow, lNewRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow
                    ' A nested loop with no exit, so a server entry that matches two client rows
                    ' yields two joined rows.
                    For Each lclientDbRow In locServerHistory
                        For Each lNewRow In locClientHistory
                            If lNewRow.TECHNAME.ToUpper.Equals(lclientDbRow.TECHNAME) Then
                                Dim currRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow = locHistory.NewdtaBExOHRow
                                currRow.TECHNAME = lclientDbRow.TECHNAME
                                currRow.SEL = lclientDbRow.SEL
                                currRow.OBJTYPE = lclientDbRow.OBJTYPE
                                currRow.LOGSYSTEMNAME = lclientDbRow.LOGSYSTEMNAME
                                currRow.ISOPEN = lclientDbRow.ISOPEN
                                currRow.DESCRIPTION = lclientDbRow.DESCRIPTION
                                currRow.TMSTMP = lNewRow.TMSTMP
                                locHistory.AdddtaBExOHRow(currRow)
                            End If
                        Next
                    Next
                ' Client order comes first, and client rows are kept only when the server knows
                ' the name. Such a row takes the server's description and keeps the client's
                ' timestamp. Every server row left unmatched is then appended. Example: client [A,
                ' B] and server [B, C] give B (client time, server text) followed by C.
                Case "Mixed"
                    Dim lFound As Boolean
                    locHistory = New ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable
                    For Each lNewRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow In locClientHistory
                        Dim currRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow = locHistory.NewdtaBExOHRow
                        currRow.TECHNAME = lNewRow.TECHNAME
                        currRow.SEL = lNewRow.SEL
                        currRow.OBJTYPE = lNewRow.OBJTYPE
                        currRow.LOGSYSTEMNAME = lNewRow.LOGSYSTEMNAME
                        currRow.ISOPEN = lNewRow.ISOPEN
                        currRow.DESCRIPTION = lNewRow.DESCRIPTION
                        currRow.TMSTMP = lNewRow.TMSTMP
                        lFound = False
                        For Each lserverRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow In locServerHistory
                            If lNewRow.TECHNAME.ToUpper.Equals(lserverRow.TECHNAME) Then
                                currRow.DESCRIPTION = lserverRow.DESCRIPTION
                                ' Removing the matched server row is safe only because Exit For
                                ' leaves the loop over that table at once. The removal keeps the
                                ' same entry out of the trailing loop that appends the leftover
                                ' server rows.
                                locServerHistory.Rows.Remove(lserverRow)
                                lFound = True
                                Exit For
                            End If
                        Next
                        If lFound Then
                            locHistory.AdddtaBExOHRow(currRow)
                        End If
                    Next
                    For Each lserverRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow In locServerHistory
                        Dim currRow As ET.common.BExOH.BExOHdtsOpenHistory.dtaBExOHRow = locHistory.NewdtaBExOHRow
                        currRow.TECHNAME = lserverRow.TECHNAME
                        currRow.SEL = lserverRow.SEL
                        currRow.OBJTYPE = lserverRow.OBJTYPE
                        currRow.LOGSYSTEMNAME = lserverRow.LOGSYSTEMNAME
                        currRow.ISOPEN = lserverRow.ISOPEN
                        currRow.DESCRIPTION = lserverRow.DESCRIPTION
                        ' Server-only rows may carry no timestamp. DateTime.MinValue stands in, so
                        ' such entries have the earliest possible time in the merged table.
                        If lserverRow.IsTMSTMPNull Then
                            currRow.TMSTMP = DateTime.MinValue
                        Else
                            currRow.TMSTMP = lserverRow.TMSTMP
                        End If
                        locHistory.AdddtaBExOHRow(currRow)
                    Next
            End Select
            mdtaDisplay = locHistory
            Return locHistory
        Catch ex As Exception
            Log.Trace.Exception(ex, "History not initialized")
        End Try
    End Function

    '-------------------------------------------------
    ' Handle New Template
    Public Shared Function DoImportTemplateFromFile(Optional ByVal iFilename As String = "") As Boolean
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        System.Windows.Forms.Application.DoEvents()
        Dim lFilename As String
        Dim lTechName As String

        Dim lTitle As String

        lTitle = WADR3Text.R3Text("ID_WP_MNU_TMPL_IMPORT", "Import from file...")

        Dim lNewTemplate As IWebTemplate

        If iFilename.Length > 0 Then
            lFilename = iFilename
            If Not BExFileServices.FileExistsFN(lFilename) Then
                Return False
            End If
        Else
            ' The format chosen in the dialog is collected here, but only the file name is passed
            ' on to LoadTemplate.
            Dim lFormat As WADOutputFormat.EnumFormats = 0
            If Not WADOSDialogues.GetSourceFilenameInputFormat(lFilename, lFormat, lTitle, Nothing, WADWindowController.MainForm) Then
                Return False
            End If
        End If

        If lFilename = String.Empty Then
            'No file chosen - cancel import Template operation
            Return False
        End If
        lTechName = BExFileServices.ExtractFileNameWithoutExtension(lFilename)

        'Bug 4705 - check if Template is open already before creating a new one...
        If Not CanLoadTemplateWithTechName(lTechName) Then Return False

        ' Loaded with enqueue mode " ", not as a copy and without forced raw editing, so the
        ' template name stays the one taken from the file.
        lNewTemplate = LoadTemplate(EnumLoadMode.FileImport, lFilename, lTechName, False, " ", False, False)
        If lNewTemplate Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Chooses the source in LoadTemplate. The values 1 and 2 are explicit, and any other value
    ''' reaches LoadTemplate's assertion branch and loads nothing.
    ''' </summary>
    Enum EnumLoadMode
        FileImport = 1
        BackendLoad = 2
    End Enum


    ''' <summary>
    ''' Opens a server template after a logon check, a name prompt unless one is passed in, the
    ''' already-open check and an authorization check. The function ends with False when logon
    ''' fails, because Exit Function leaves the default Boolean value.
    ''' </summary>
    Public Shared Function DoLoadTemplateFromBW(Optional ByVal iTechname As String = "") As Boolean
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        Log.Push("User selected menu 'Template->!!!OpenFromBW'")
        Dim lLocked As Boolean
        Dim lDepending As Boolean
        Dim lBestEnqueueMode As String

        Dim lMsg As String

        If Not WADConnectionManager.AssureLoggedOn() Then Exit Function

        Dim lTechName As String
        If iTechname.Length > 0 Then
            lTechName = iTechname
        Else
            Dim lDescription As String
            If WADOSDialogues.OpenSimpleObject(BExObjects.BExObjectType.Template, lTechName, lDescription, WADWindowController.MainForm) = False Then Return False
        End If

        'Bug 4705 - check if Template is open already before creating a new one...
        If Not CanLoadTemplateWithTechName(lTechName) Then Return False

        ' CheckTemplateChangeAuth reports two flags. When the template could be locked for
        ' editing, it opens with enqueue mode "X". When only dependent rights exist, the user is
        ' offered an editable copy. If neither flag is set, an internal-error message appears and
        ' the result is False.
        If WADBackendTemplateServices.CheckTemplateChangeAuth(lTechName, lLocked, lDepending) = False Then
            Return False
        ElseIf lLocked Then
            ' This branch returns True whatever LoadTemplate returned, because its result is not
            ' checked.
            LoadTemplate(EnumLoadMode.BackendLoad, Nothing, lTechName, False, "X", False, False)
            BExSBMgr.SetFocusOnSB()
        ElseIf lDepending Then
            lMsg = WADR3Text.R3Text("ID_WP_NO_TMPL_EDIT_AUTH", "You have no authorization to edit the Web template.") & vbNewLine & _
                                   WADR3Text.R3Text("ID_WP_CREATE_COPY", "Do you want to create a copy?")
            Dim aaaa As MsgBoxResult = Message.MsgBox(lMsg, MsgBoxStyle.YesNo, GlobalConst.AppTitle)
            ' A copy is loaded with enqueue mode " " and iAsCopy True, so LoadTemplate renames it,
            ' for example "SALES" to "SALES_2", and marks it new. Declining the copy still ends
            ' with True.
            If aaaa = MsgBoxResult.Yes Then
                'User wants to create a copy
                lBestEnqueueMode = " "
                Dim lNewTemplate As IWebTemplate = LoadTemplate(EnumLoadMode.BackendLoad, Nothing, lTechName, False, lBestEnqueueMode, True, False)
                If lNewTemplate Is Nothing Then Return False
            End If
        Else
            BExSBMgr.SetFocusOnSB()
            Message.MsgBox("Internal error: No authorization", MsgBoxStyle.OkOnly, Nothing)
            Return False
        End If

        Return True
    End Function

    '-------------------------------------------------
    ' Handle New Template
    Public Shared Sub DoNewTemplate()
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        DoNewTemplateDialog()
    End Sub

    ''' <summary>
    ''' Runs the new-template wizard with the main window as owner. A cancelled wizard returns
    ''' Nothing, which AddNewTemplate treats as a no-op.
    ''' </summary>
    Public Shared Sub DoNewTemplateDialog()
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        Dim lTmpl As WebTemplate
        lTmpl = com.sap.bi.et.wad.wiz.WADdlgNewTemplate.Run(WADWindowController.MainForm)
        AddNewTemplate(lTmpl)
    End Sub

    ''' <summary>
    ''' Asks the factory for a template with empty name and text. If it has no XML, AddNewTemplate
    ''' replaces it with a freshly built skeleton template.
    ''' </summary>
    Friend Shared Sub CreateNewBlankTemplate()
        Dim lNewTemplate As WebTemplate
        lNewTemplate = WebTemplateFactory.DefInstance.CreateNewTemplate(False, "", "")
        AddNewTemplate(lNewTemplate)
    End Sub
    ''' <summary>
    ''' Three outcomes: Nothing means cancel; a template without XML is dropped and
    ''' CreateNewTemplate builds a new one from the default skeleton; a template that already has
    ''' XML is registered as it is.
    ''' </summary>
    Friend Shared Sub AddNewTemplate(ByVal ltmpl As WebTemplate)
        If ltmpl Is Nothing Then
            Return 'Cancel
        End If
        If ltmpl.XML Is Nothing Then
            CreateNewTemplate("", "")
        Else
            RegisterNewTemplate(ltmpl)
        End If
    End Sub

    ''' <summary>
    ''' Builds a blank application template from a fixed page skeleton and registers it. It ends
    ''' marked unmodified, with its errors refreshed and its current best XML recorded as
    ''' LastStoredXml.
    ''' </summary>
    Friend Shared Function CreateNewTemplate(Optional ByVal iTechName As String = "", Optional ByVal iText As String = "") As IWebTemplate
        Dim TmplXML As BExXMLDoc
        Dim lTmpl As WebTemplate
        lTmpl = WebTemplateFactory.DefInstance.CreateNewTemplate(False, iTechName, iText)

        ' The html element gets dir="rtl" only when the RTLHTML setting is on; otherwise the
        ' attribute text is empty and the element is written as "<html >".
        lTmpl.SetXMLFromStringDirect("<bi:bisp xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" xmlns:jsp=""http://java.sun.com/JSP/Page"" xmlns=""http://www.w3.org/TR/REC-html40"">" & _
                                "<html " & HelperFunctions.IIfString(PubSettings.AppSettings.RTLHTML, "dir=""rtl""", "") & "><head>" & _
                                "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""/>" & _
                                "<title>BEx Web Application</title></head><body>" & _
                                "<!-- insert data providers, items and other template content here --> </body></html></bi:bisp>")
        lTmpl.TemplateType = IWebTemplate.EnumTemplateType.NewApplication
        ' The type is set to NewApplication before template parameters are read, and both happen
        ' before registration, so the registered template is already complete.
        lTmpl.GetTemplateParametersCreating()
        RegisterNewTemplate(lTmpl)
        ' Cleared after registration, so the new template starts out unmodified whatever the
        ' earlier steps did to the flag.
        lTmpl.IsModified = False
        WebTemplateFactory.ForceErrorsUpdate(lTmpl)
        lTmpl.LastStoredXml = lTmpl.CurrentBestXML
        Return lTmpl

    End Function

    ''' <summary>
    ''' Registers with the factory, stores an Opening snapshot as the first undo step, activates the
    ''' template if it is not current, then asks views to refresh with NEWTMPLLOADED. The views are
    ''' notified last, once the template is registered and active.
    ''' </summary>
    Private Shared Sub RegisterNewTemplate(ByVal iNewTemplate As WebTemplate)
        WebTemplateFactory.RegisterTemplateOrLibrary(iNewTemplate)
        iNewTemplate.StoreStep( _
            UDController.MakeNewSnapshot(iNewTemplate, SnaphotType.Opening, WADR3Text.WADText("U05", "New Template Created"), Nothing))
        WebTemplateFactory.ActivateTemplateIfNotCurrent(iNewTemplate)
        iNewTemplate.RaiseEventUpdateView(ViewUpdateHints.NEWTMPLLOADED)
    End Sub
    '-------------------------------------------------
    ' Handle New Template
    Public Shared Sub DoUploadTemplate()
        System.Windows.Forms.Application.DoEvents()
        Dim lFilename As String, lSaveContext As WADBackend.WADObjectSaveContext

        Dim lTitle As String
        '1. Get the filename from user
        lTitle = WADR3Text.R3Text("ID_WP_MNU_TMPL_UPLOAD", "Upload file to server...")
        If Not WADOSDialogues.GetSourceFilename(lFilename, lTitle, "html", Nothing, Nothing) Then Return
        Dim lTechName As String, lDescription As String
        lSaveContext = WADOSDialogues.CallSaveDialogForTemplate(lTechName, lDescription, WADWindowController.MainForm, False)
        If lSaveContext Is Nothing Then Return

        WADBackendTemplateServices.UploadTemplate(lFilename, lSaveContext)
    End Sub

    ''' <summary>
    ''' Instance method, unlike most members here. It needs a current template, and a save prompt
    ''' answered with Cancel or ContinueEditing ends with False. Otherwise the template is published
    ''' through DoPublishObject under its current tech name and text.
    ''' </summary>
    Public Function DoSaveCurrentTemplateAsiView() As Boolean
        Dim lSuccess As Boolean
        If WebTemplateFactory.CurTemplate Is Nothing Then Return False

        Select Case WADBackendUIServices.PromptSaveTemplateIfNecessary(WebTemplateFactory.CurTemplate, WADWindowController.MainForm, False)
            Case GlobalConst.PromptSaveTemplateResult.Cancel, GlobalConst.PromptSaveTemplateResult.ContinueEditing
                Return False
        End Select

        lSuccess = WADOSDialogues.DoPublishObject(BExObjects.BExObjectType.Template, WebTemplateFactory.CurTemplate.TechName, WebTemplateFactory.CurTemplate.TxtLG, WADWindowController.MainForm, String.Empty)
        Return lSuccess
    End Function

    ''' <summary>
    ''' Loads from the server or a file, then categorizes, registers and activates the template.
    ''' It starts unmodified, with a loading snapshot as the first undo step. Returns Nothing
    ''' when the source yields no template or its JSP conversion is cancelled or fails.
    ''' </summary>
    Private Shared Function LoadTemplate(ByVal iLoadMode As EnumLoadMode, ByVal iFileName As String, ByVal iTechName As String, ByVal iAsLibrary As Boolean, ByVal iEnqueueMode As String, Optional ByVal iAsCopy As Boolean = False, Optional ByVal iForceRawEdit As Boolean = False) As IWebTemplate
        Dim lNewTemplate As IWebTemplate
        Dim lTmpl As WebTemplate = Nothing

        Select Case iLoadMode
            Case EnumLoadMode.BackendLoad
                ' The template goes to the temporary template path. The enqueue mode and the copy
                ' flag are passed through, so lock handling depends on the caller's choice of "X"
                ' or " ".
                lTmpl = WADBackendTemplateServices.LoadTemplateBW(iTechName, iEnqueueMode, WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, iAsCopy)
                If lTmpl Is Nothing Then Return Nothing
            Case EnumLoadMode.FileImport
                lTmpl = WADBackendTemplateServices.ImportTemplateFromFile(iFileName, iTechName, WebTemplateFactory.DefInstance, True)
            Case Else
                Log.Debug.Assert(False, "No information provided", "")
        End Select

        If lTmpl Is Nothing Then Return Nothing

        lNewTemplate = lTmpl
        ' Copies get a distinct identity. Server loads append "_2" to the tech name and every copy
        ' appends " (2)" to the text, so "SALES"/"Sales" becomes "SALES_2"/"Sales (2)". File
        ' imports keep the name derived from the file.
        If iAsCopy Then
            With lNewTemplate
                If Not (iLoadMode = EnumLoadMode.FileImport) Then .TechName = .TechName & "_2"
                .TxtLG = .TxtLG & " (2)"
            End With
        End If
        If iAsCopy Then lNewTemplate.IsNew = True

        ' Categorization runs only when the loaded template has no type yet. An Undefined result
        ' is only logged, and loading continues with that type.
        If lNewTemplate.TemplateType = IWebTemplate.EnumTemplateType.Undefined Then WADConvert.Categorize(lNewTemplate)
        Select Case lNewTemplate.TemplateType
            Case IWebTemplate.EnumTemplateType.Undefined
                Log.Debug.Fail("Categorization failed ", "")
            Case IWebTemplate.EnumTemplateType.JSP
                ' Cancel or a failed conversion loads nothing; a server load gives its lock back.
                If WADConvert.OptionalConvertJSPtoBISP(lNewTemplate) = -1 Then
                    If iLoadMode = EnumLoadMode.BackendLoad Then WADBackendTemplateServices.ReleaseLocks(lNewTemplate)
                    Return Nothing
                End If
            Case IWebTemplate.EnumTemplateType.Application, IWebTemplate.EnumTemplateType.NewApplication
            Case IWebTemplate.EnumTemplateType.Library, IWebTemplate.EnumTemplateType.NewLibrary
            Case Else
                Log.Debug.Assert(False, "No information provided", "")
        End Select

        ' Forced raw editing puts the template into text mode before it is registered.
        If iForceRawEdit Then lNewTemplate.TextMode = True

        ' Registration comes first, then the modified flag is cleared and errors are refreshed.
        ' LastStoredXml takes the current best XML before the Loading snapshot becomes the first
        ' undo step.
        WebTemplateFactory.RegisterTemplateOrLibrary(lNewTemplate)
        lNewTemplate.IsModified = False
        WebTemplateFactory.ForceErrorsUpdate(lNewTemplate)
        lNewTemplate.LastStoredXml = lTmpl.CurrentBestXML
        CType(lNewTemplate, WebTemplate).StoreStep( _
            UDController.MakeNewSnapshot(CType(lNewTemplate, WebTemplate), SnaphotType.Loading, WADR3Text.WADText("U04", "Load from file/Load from server"), Nothing))
        ' Activation and the view and change events follow registration, so handlers see a
        ' registered, active template.
        WebTemplateFactory.ActivateTemplateIfNotCurrent(lNewTemplate)
        CType(lNewTemplate, WebTemplate).RaiseEventUpdateView(ViewUpdateHints.NEWTMPLLOADED)
        CType(lNewTemplate, WebTemplate).RaiseEventTemplateChanged()
        ' IsNew is set again and IsModified cleared again after the events, so a copy is returned
        ' marked new and every loaded template is returned unmodified.
        If iAsCopy Then lNewTemplate.IsNew = True
        lNewTemplate.IsModified = False
        Return lNewTemplate
    End Function

    ''' <summary>
    ''' Runs the conversion wizard and makes its template live. It is registered, snapshotted as a
    ''' load, activated, and tab 30020 of the template window is selected before the TMPLCONVERTED
    ''' view update and change event. A cancelled wizard returns Nothing and nothing happens.
    ''' </summary>
    Public Shared Sub DoOpen35ConversionWizard()
        Dim lTmpl As WebTemplate = WADConvert.Open35ConversionWizard()
        If lTmpl Is Nothing Then Return
        WebTemplateFactory.RegisterTemplateOrLibrary(lTmpl)
        lTmpl.StoreStep( _
            UDController.MakeNewSnapshot(lTmpl, SnaphotType.Loading, WADR3Text.WADText("U03", "Load file from Backend"), Nothing))
        WebTemplateFactory.ActivateTemplateIfNotCurrent(lTmpl)
        WADfrmTemplateMDIWindow.DefInstance.SelectTab(30020)
        lTmpl.RaiseEventUpdateView(ViewUpdateHints.TMPLCONVERTED)
        lTmpl.RaiseEventTemplateChanged()
    End Sub

    '-------------------------------------------------
    ' Handle Save Template
    Friend Shared Sub DoSaveTemplateAs()
        ' Save As runs only when logged on. The busy indicator is shown around the save, and
        ' DoEvents afterwards lets pending window messages run. The save result is not reported to
        ' the caller.
        If Not WADConnectionManager.AssureLoggedOn() Then Exit Sub

        BExSBMgr.StartBusy(BExTrace.APPPrefix)
        DoSaveTemplateInt(True)
        BExSBMgr.StopBusy(BExTrace.APPPrefix)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Public Shared Function DoSaveTemplate() As Boolean
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        Dim lSuccess As Boolean
        ' The current template is captured before the logon check, and this same object has its
        ' name and text refreshed after the save, whether or not the save succeeded.
        Dim lTempl As com.sap.bi.et.wad.pageobjects.WebTemplate = WebTemplateFactory.CurTemplate
        If Not WADConnectionManager.AssureLoggedOn() Then Return False
        If lTempl Is Nothing Then
            Return False
        End If

        BExSBMgr.StartBusy(BExTrace.APPPrefix)
        lSuccess = DoSaveTemplateInt(False)
        lTempl.UpdateTemplateTextAndName(lTempl.TechName, lTempl.TxtLG)
        BExSBMgr.StopBusy(BExTrace.APPPrefix)
        BExSBMgr.SetFocusOnSB()
        Return lSuccess
    End Function

    Friend Shared Sub DoDisplayDocumentation()
        If WebTemplateFactory.CurTemplate Is Nothing Then
            Log.Push("$Should not happen!")
            Return
        End If
        ' A template without a tech name has nothing to look up, so no documentation is launched.
        If Len(WebTemplateFactory.CurTemplate.TechName) = 0 Then
            Return
        End If
        WADBackendServices.LaunchDisplayDocumentation("BTMP", WebTemplateFactory.CurTemplate.TechName, False)
    End Sub

    ''' <summary>
    ''' Shared core of Save and Save As. Under the template's transaction lock it obtains a valid
    ''' XML state, arranges the template, and saves through WADBackendUIServices. On success the
    ''' open history records the template under its current name and text, which after Save As may
    ''' be new. Exceptions set a failure status message and give False.
    ''' </summary>
    Private Shared Function DoSaveTemplateInt(ByVal iSaveAs As Boolean) As Boolean
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        If WebTemplateFactory.CurTemplate Is Nothing Then
            Return False
        End If
        Try

            SyncLock WebTemplateFactory.CurTemplate.TransActionOperationLock
                ' As in DoExportTemplate: the view's text goes into the template first; text
                ' the parser refuses makes the user keep editing (nothing saved) or revert.
                If Not WebTemplateFactory.CurTemplate.ObtainValidAcceptedXMLState() Then
                    'Low-level error message in Obtain statefunction
                    Return False
                End If
                System.Windows.Forms.Application.DoEvents()
                ' Arranging happens after the XML state is accepted and before the backend save,
                ' so what gets saved is the arranged template.
                WebTemplateFactory.CurTemplate.ArrangeTemplate()
                Dim ltmp As Boolean = WADBackendUIServices.DoSaveTemplateInt(WebTemplateFactory.CurTemplate, iSaveAs, WADWindowController.MainForm)
                If ltmp Then
                    BExOH.BExOpenHistory.RecordDocumentOpen(WebTemplateFactory.CurTemplate.TechName, WebTemplateFactory.CurTemplate.TxtLG, BExObjects.BExObjectType.Template)
                End If
                Return ltmp
            End SyncLock
        Catch ex As Exception
            BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.Failure, "Failed " & ex.Message)
            Log.Debug.Exception("$ ", ex)
            Return False
        End Try

    End Function
    '-------------------------------------------------
    '-------------------------------------------------
    ' Handle Save Template
    Friend Shared Sub DoExportTemplate()
        ' Calls dialogue, exports template out to file
        Dim lFilename As String
        ' Writes the current template to a file under its transaction lock. The proposed file name
        ' is the tech name, and the format chosen becomes the new default format.
        SyncLock WebTemplateFactory.CurTemplate.TransActionOperationLock

            If Not WebTemplateFactory.CurTemplate.ObtainValidAcceptedXMLState() Then
                'Low-level error message in Obtain statefunction
                Return
            End If
            System.Windows.Forms.Application.DoEvents()
            lFilename = WebTemplateFactory.CurTemplate.TechName
            Dim lOldTechname As String = lFilename
            Dim lTitle As String
            lTitle = WADR3Text.R3Text("ID_WP_MNU_TMPL_EXPORT", "Export to file...")
            Dim lFormat As WADOutputFormat.EnumFormats = WADOutputFormat.DefaultOutputFormat
            If Not WADOSDialogues.GetTargetFilenameOutputFormat(lFilename, lFormat, lTitle, Nothing, Nothing, WADWindowController.MainForm) Then Return
            WADOutputFormat.DefaultOutputFormat = lFormat
            If Not WADBackendTemplateServices.ExportTemplateToFile(WebTemplateFactory.CurTemplate, lFilename, lFormat) Then
                'Error message has been displayed by low-level function
                Return
            End If

            ' A template the backend does not know takes its tech name from the exported file, so
            ' exporting to "D:\out\MyApp.html" sets the tech name to "MyApp". Server-known
            ' templates keep their name.
            If Not WebTemplateFactory.CurTemplate.BEKnown Then
                Log.Push("Setting TechName to filename " & lOldTechname & " -> " & lFilename)
                WebTemplateFactory.CurTemplate.TechName = BExFileServices.ExtractFileNameWithoutExtension(lFilename)
            End If

        End SyncLock
    End Sub
    '-------------------------------------------------
    '-------------------------------------------------
    ' Handle Save Template
    Friend Shared Sub DoExportJSPTemplate()
        ' Calls dialogue, exports template out to file
        Dim lTempl As WebTemplate = WebTemplateFactory.CurTemplate
        ' Converts the template to runtime format on the server and shows the result. The XML
        ' state must be valid and the template must have XML; otherwise the method logs and
        ' returns.
        If WebTemplateFactory.CurTemplate Is Nothing Then
            Log.Push("$Should not happen!")
            Return
        End If

        SyncLock WebTemplateFactory.CurTemplate.TransActionOperationLock

            If Not WebTemplateFactory.CurTemplate.ObtainValidAcceptedXMLState() Then
                'Low-level error message in Obtain statefunction
                Return
            End If
            If Not lTempl.TemplateState.XMLValid Then

                Log.Trace.Assert(False, "Should not happen")
                Log.Push("Abandoning DoExportJSPTemplateInt due to non-xml-format!")
                Return
            End If
            If lTempl.XML Is Nothing Then
                Log.Debug.Assert(False, "Empty Template?", "")
                Return
            End If
            If Not WADConnectionManager.AssureLoggedOn() Then Return
            Dim lXMLEscaped As String
            Dim lRTFM As String 'Base64
            Dim mXML As String
            ' Serialization happens between injectLargeData and extractLargeData, so the indented
            ' string is taken with the injected data and the template's XML is passed back to
            ' extractLargeData right after.
            WADsLargeData.injectLargeData(lTempl.XML)
            mXML = lTempl.XML.ToIndentString
            WADsLargeData.extractLargeData(lTempl.XML)
            ' The XML travels to the server as UTF-8 Base64, and the server answers in Base64 or
            ' with Nothing on failure.
            lXMLEscaped = EscapingServices.encodeUTF8Base64(mXML)
            lRTFM = WADBackendTemplateServices.RTFMConvertSource(lTempl.TechName, lXMLEscaped, True)
            If Not lRTFM Is Nothing Then
                Dim lFn As String
                ' Two temporary files are written: the raw Base64 answer, then the decoded text.
                ' Only the second is opened and named in the status message, where it replaces
                ' "&1".
                lFn = BExFileServices.GetTempFileNameFN() + ".txt"
                BExFileServices.StringToFileFN(lFn, lRTFM)    ' Write Base64
                lFn = BExFileServices.GetTempFileNameFN() + ".txt"
                lRTFM = EscapingServices.decodeUTF8Base64(lRTFM)
                BExFileServices.StringToFileFN(lFn, lRTFM)    ' Write JSP
                BExFileServices.ExecuteBatchFN("notepad", lFn, True, 5000)
                BExSBMgr.SetSBMessage(New BExSB.BExSBMsg(BExSBMsg.EnumBEXSBState.Success, WADR3Text.WADText("481", "JSP has been exported to &1", lFn)))
            Else
                Message.Error(WADR3Text.WADText("480", "Runtime Format Preview"), WADR3Text.WADText("X29", "Runtime Format Preview could not be started."))
            End If
        End SyncLock

    End Sub
    '-------------------------------------------------
    '-------------------------------------------------
    ' Handle Template Aktionen
    '-------------------------------------------------
    Friend Shared Function DoPublishTemplateIntoPCD() As Boolean
        ' Template Name holen

        ' Framework aufrufen

        If WebTemplateFactory.CurTemplate Is Nothing Then
            'Should not happen
            Log.Debug.Fail("$Should not happen!", "")
            Return False
        End If
        ' Publishes the current template into the portal content directory through the broadcaster
        ' wizard. A template still new is prompted in library mode. Cancel or ContinueEditing
        ' gives False, and after a save or discard a template that is still new cannot be
        ' published.
        Dim lTempl As WebTemplate = WebTemplateFactory.CurTemplate
        Dim lPromptResult As GlobalConst.PromptSaveTemplateResult

        Dim lLibraryMode As Boolean = False
        If lTempl.IsNew Then lLibraryMode = True
        lPromptResult = WADBackendUIServices.PromptSaveTemplateIfNecessary(lTempl, WADWindowController.MainForm, lLibraryMode)

        Select Case lPromptResult
            Case GlobalConst.PromptSaveTemplateResult.Cancel, GlobalConst.PromptSaveTemplateResult.ContinueEditing
                Return False
        End Select
        If (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveAllObjects) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.DiscardChanges) Then

            If lTempl.IsNew Then 'path is not controlled here , user needs to save book first / 1100254 q46
                Message.Error(ET.Communication.BExTextPool.R3Text("ID_WP_MNU_PUBL", "Publish"), WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."))
                Return False
            End If

            ' Call distributor
            Dim lErrorCode As Integer = 0
            Dim lErrorText As String = ""
            Dim lRFC_Messages As New ET.Communication.RSWAD.BICS_PROV_T_MESSAGE

            Dim lSuccess As Boolean = False
            Try
                Dim lMoreParams As String = "START_WIZARD=X&DISTRIBUTION_TYPE=PCD_EXPORT"
                Dim lException As Exception = Nothing
                ' The extra parameters START_WIZARD=X and DISTRIBUTION_TYPE=PCD_EXPORT are what
                ' set this call apart from DoPublishTempateToBroadcaster, which passes an empty
                ' string.
                lSuccess = ET.Communication.BExURLServices.LaunchBroadcasterForObjectInBrowser(BExObjects.BExObjectType.Template, lTempl.TechName, lMoreParams, lErrorCode, lErrorText, lRFC_Messages, lException)
                ' processRFCResult folds the returned messages into one error code, and
                ' ProcessRFCException does the same for a thrown exception. Any non-zero code or
                ' an unsuccessful launch gives False.
                lErrorCode = WADRFCMessageDisplay.processRFCResult(lRFC_Messages, lErrorCode, lErrorText, "RSWAD_URL_GET")
            Catch lRFCException As Exception
                lErrorCode = WADRFCMessageDisplay.ProcessRFCException(lRFCException, lErrorCode, "RSWAD_URL_GET")
            End Try

            If lErrorCode <> 0 Then Return False
            If lSuccess = False Then Return False
            Return True

        Else
            ' Prompt results other than the five handled above only log here, and the function
            ' then ends with the default False.
            Log.Debug.Fail("and what now?", "")
        End If
    End Function

    '-------------------------------------------------
    ' Handle Template Aktionen
    '-------------------------------------------------
    Friend Shared Function DoPublishTempateToBroadcaster() As Boolean
        ' Template Name holen

        ' Framework aufrufen

        If WebTemplateFactory.CurTemplate Is Nothing Then
            'Should not happen
            Log.Debug.Fail("$Should not happen!", "")
            Return False
        End If
        ' Same flow as DoPublishTemplateIntoPCD, but the broadcaster is opened with no extra
        ' parameters and the error title differs.
        Dim lTempl As WebTemplate = WebTemplateFactory.CurTemplate
        Dim lPromptResult As GlobalConst.PromptSaveTemplateResult

        Dim lLibraryMode As Boolean = False
        If lTempl.IsNew Then lLibraryMode = True
        lPromptResult = WADBackendUIServices.PromptSaveTemplateIfNecessary(lTempl, WADWindowController.MainForm, lLibraryMode)

        Select Case lPromptResult
            Case GlobalConst.PromptSaveTemplateResult.Cancel, GlobalConst.PromptSaveTemplateResult.ContinueEditing
                Return False
        End Select
        If (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveAllObjects) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.DiscardChanges) Then

            If lTempl.IsNew Then 'path is not controlled here , user needs to save book first / 1100254 q46
                Message.Error(WADR3Text.WADText("967", "BEx Broadcaster..."), WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."))
                Return False
            End If

            ' Call distributor
            Dim lErrorCode As Integer = 0
            Dim lErrorText As String = ""
            Dim lRFC_Messages As New ET.Communication.RSWAD.BICS_PROV_T_MESSAGE

            Dim lSuccess As Boolean = False
            Try
                Dim lException As Exception = Nothing
                lSuccess = ET.Communication.BExURLServices.LaunchBroadcasterForObjectInBrowser(BExObjects.BExObjectType.Template, lTempl.TechName, "", lErrorCode, lErrorText, lRFC_Messages, lException)
                lErrorCode = WADRFCMessageDisplay.processRFCResult(lRFC_Messages, lErrorCode, lErrorText, "RSWAD_URL_GET")
            Catch lRFCException As Exception
                lErrorCode = WADRFCMessageDisplay.ProcessRFCException(lRFCException, lErrorCode, "RSWAD_URL_GET")
            End Try

            If lErrorCode <> 0 Then Return False
            If lSuccess = False Then Return False
            Return True

        Else
            Log.Debug.Fail("and what now?", "")
        End If
    End Function

    '-------------------------------------------------
    Friend Shared Function DoPublishTemplateIntoRole() As Boolean
        If WebTemplateFactory.CurTemplate Is Nothing Then
            'Should not happen
            Log.Debug.Fail("$Should not happen!", "")
            Return False
        End If
        ' Publishes into a role through DoPublishObject after the save prompt. Answers and checks
        ' match the other publish methods, and the function's result is DoPublishObject's result.
        Dim lPromptResult As GlobalConst.PromptSaveTemplateResult
        Dim lLibraryMode As Boolean = False
        If WebTemplateFactory.CurTemplate.IsNew Then lLibraryMode = True
        lPromptResult = WADBackendUIServices.PromptSaveTemplateIfNecessary(WebTemplateFactory.CurTemplate, WADWindowController.MainForm, lLibraryMode)

        Select Case lPromptResult
            Case GlobalConst.PromptSaveTemplateResult.Cancel, GlobalConst.PromptSaveTemplateResult.ContinueEditing
                Return False
        End Select
        If (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveAllObjects) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.DiscardChanges) Then
            If WebTemplateFactory.CurTemplate.IsNew Then 'path is not controlled here , user needs to save book first / 1100254 q46
                Message.Error(ET.Communication.BExTextPool.R3Text("ID_WP_MNU_PUBL", "Publish"), WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."))
                Return False
            End If
            Return WADOSDialogues.DoPublishObject(BExObjects.BExObjectType.Template, WebTemplateFactory.CurTemplate.TechName, WebTemplateFactory.CurTemplate.TxtLG, WADWindowController.MainForm, String.Empty)
        Else
            Log.Debug.Fail("and what now?", "")
        End If
    End Function

    '-------------------------------------------------
    Friend Shared Function DoPublishTemplateIntoPortal() As Boolean
        ' Template Name holen

        ' Framework aufrufen

        If WebTemplateFactory.CurTemplate Is Nothing Then
            'Should not happen
            Log.Debug.Fail("$Should not happen!", "")
            Return False
        End If
        ' Uses the portal export call in place of the broadcaster launch. The GUID and portal
        ' return code it fills are not read; only the message list, success flag and error code
        ' decide the result.
        Dim lTempl As WebTemplate = WebTemplateFactory.CurTemplate
        Dim lPromptResult As GlobalConst.PromptSaveTemplateResult

        Dim lLibraryMode As Boolean = False
        If lTempl.IsNew Then lLibraryMode = True
        lPromptResult = WADBackendUIServices.PromptSaveTemplateIfNecessary(lTempl, WADWindowController.MainForm, lLibraryMode)

        Select Case lPromptResult
            Case GlobalConst.PromptSaveTemplateResult.Cancel, GlobalConst.PromptSaveTemplateResult.ContinueEditing
                Return False
        End Select
        If (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveAllObjects) _
               OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.DiscardChanges) Then

            If lTempl.IsNew Then 'path is not controlled here , user needs to save book first / 1100254 q46
                Message.Error(ET.Communication.BExTextPool.R3Text("ID_WP_MNU_PUBL", "Publish"), WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."))
                Return False
            End If

            ' Call distributor
            Dim lErrorCode As Integer = 0
            Dim lErrorText As String = ""
            Dim lRFC_Messages As New ET.Communication.RSWAD.BICS_PROV_T_MESSAGE

            Dim lSuccess As Boolean = False
            Try
                Dim lObjectGUID As Integer = 0
                Dim lPortalReturnCode As String = "", lErrorMsg As ET.Communication.RSWAD.BICS_PROV_T_MESSAGE = Nothing, lInternalMessages As Exception = Nothing
                lSuccess = ET.Communication.BExURLServices.ExportObjectIntoPortalContentDirectory(BExObjects.BExObjectType.Template, lTempl.TechName, String.Empty, lObjectGUID, lPortalReturnCode, lRFC_Messages, lInternalMessages)
                lErrorCode = WADRFCMessageDisplay.processRFCResult(lRFC_Messages, lErrorCode, lErrorText, "RSWAD_URL_GET")
            Catch lRFCException As Exception
                lErrorCode = WADRFCMessageDisplay.ProcessRFCException(lRFCException, lErrorCode, "RSWAD_URL_GET")
            End Try

            If lErrorCode <> 0 Then Return False
            If lSuccess = False Then Return False
            Return True

        Else
            Log.Debug.Fail("and what now?", "")
        End If
    End Function


    '-------------------------------------------------
    Friend Shared Function DoCallOpenDialogAndLaunchViewSaveWebDialogFor(ByVal iObjType As String) As Boolean
        ' Thin wrapper that supplies the main window as dialog owner.
        Dim res As Boolean

        res = WADBackendUIServices.CallOpenDialogAndLaunchViewSaveWebDialogFor(iObjType, WADWindowController.MainForm)

        Return res
    End Function
    ''' <summary>
    ''' Guards against opening a second copy of a template. An empty name or a name not yet open
    ''' passes. For an open one the user must confirm losing its changes; Yes closes that template's
    ''' window without a save prompt and returns True, and No returns False.
    ''' </summary>
    Private Shared Function CanLoadTemplateWithTechName(ByVal iTechName As String) As Boolean
        'Bug 4705
        If Len(iTechName) = 0 Then Return True
        Dim lTemplate As WebTemplate
        lTemplate = WebTemplateFactory.FindTemplateByTechName(iTechName)
        If Not lTemplate Is Nothing Then
            Dim lMsg As String
            lMsg = WADR3Text.R3Text("ID_WP_TMPL_ALREADY_OPEN", "Template &1 is already open.", lTemplate.TechName) & _
               vbNewLine & WADR3Text.R3Text("ID_WP_OVERWRITE_CHANGES", "If you continue, your changes will get lost. Do you want to continue?")
            If Message.MsgBox(lMsg, MsgBoxStyle.YesNo, GlobalConst.AppTitle) = MsgBoxResult.Yes Then
                ' Its window closes without any save prompt, as the message above warned, and
                ' closes the template.
                Dim lWindow As WADfrmTemplateMDIWindow = WADWindowController.MainForm.MdiChildren.OfType(Of WADfrmTemplateMDIWindow).First(Function(w) w.MyTemplate Is lTemplate)
                lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
                lWindow.Close()
            Else
                Return False
            End If
        End If
        Return True
    End Function
    '-------------------------------------------------
    Public Shared Sub DoDownloadTemplate()
        ' Downloads a server template to a local file. The authorization rules match
        ' DoLoadTemplateFromBW, except that when neither flag is set the method just exits with no
        ' message. The proposed file name is the tech name.
        System.Windows.Forms.Application.DoEvents() 'ok
        If Not WADConnectionManager.AssureLoggedOn() Then Exit Sub

        Dim lAuthMsg As String
        Dim lTechName, lDescription As String
        If Not WADOSDialogues.OpenSimpleObject(BExObjects.BExObjectType.Template, lTechName, lDescription, WADWindowController.MainForm) Then Exit Sub

        Dim lLocked As Boolean
        Dim lDepending As Boolean
        If Not WADBackendTemplateServices.CheckTemplateChangeAuth(lTechName, lLocked, lDepending) Then Exit Sub

        Dim lAuthorized As Boolean = False
        Dim lWithCopy As Boolean = False

        If lLocked Then
            lAuthorized = True
        ElseIf lDepending Then
            lAuthMsg = WADR3Text.R3Text("ID_WP_NO_TMPL_EDIT_AUTH", "You have no authorization to edit the Web template.") & vbNewLine & _
                              WADR3Text.R3Text("ID_WP_CREATE_COPY", "Do you want to create a copy?")
            Dim aaaa As MsgBoxResult = Message.MsgBox(lAuthMsg, MsgBoxStyle.YesNo, GlobalConst.AppTitle)
            If aaaa = MsgBoxResult.Yes Then
                'User wants to create a copy
                lAuthorized = True
                lWithCopy = True
            End If
        End If
        If Not lAuthorized Then Exit Sub

        Dim lFilename As String

        lFilename = lTechName

        Dim lTitle As String
        lTitle = WADR3Text.R3Text("ID_WP_MNU_TMPL_DOWNLOAD", "Download file from server ...")
        If Not WADOSDialogues.GetTargetFilename(lFilename, lTitle, "html", Nothing, Nothing, Nothing) Then Exit Sub

        ' The copy flag tells DownloadTemplate whether the user agreed to take a copy under
        ' dependent rights.
        WADBackendTemplateServices.DownloadTemplate(lTechName, lFilename, True, lWithCopy)

    End Sub

    ''' <summary>
    ''' Instance helper that is True only when the user answers Yes to saving the file as a new
    ''' template.
    ''' </summary>
    Private Function AskUploadAsNewTemplate() As Boolean
        Dim lMsg As String = WADR3Text.R3Text("ID_WP_UPLOAD_AS_NEW", "Do you want to save the file as a new template?")
        Return (Message.MsgBox(lMsg, MsgBoxStyle.YesNo, GlobalConst.AppTitle) = MsgBoxResult.Yes)
    End Function


    ''' <summary>
    ''' Returns whether closing may continue. A missing template always may. Otherwise the save
    ''' prompt runs with no owner form: a save or discard allows the close, Cancel or
    ''' ContinueEditing blocks it, and any other result falls through to the default False.
    ''' </summary>
    Public Shared Function PromptTemplateClose(ByVal iTemplate As IWebTemplate) As Boolean
        If iTemplate Is Nothing Then Return True
        Log.Trace.Assert(iTemplate Is WebTemplateFactory.CurTemplate, _
                         "The current template must be same as prompting template")
        Dim lPromptResult As GlobalConst.PromptSaveTemplateResult
        lPromptResult = WADBackendUIServices.PromptSaveTemplateIfNecessary(iTemplate, Nothing, False)
        Select Case lPromptResult
            Case GlobalConst.PromptSaveTemplateResult.SaveAllObjects, GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly
                Return True
            Case GlobalConst.PromptSaveTemplateResult.DiscardChanges
                Return True
            Case GlobalConst.PromptSaveTemplateResult.Cancel, GlobalConst.PromptSaveTemplateResult.ContinueEditing
                Return False
        End Select
    End Function

    ' Application close - is further prompting necessary?
    Public Shared Function PromptApplicationClose() As Boolean
        ' Calls dialog, creates new Template, all related work incl. visibility, history
        Dim lMsg1, lMsh2, lList As String
        ' Gathers every modified template in the main window's MDI children. With none, closing is
        ' allowed at once. Otherwise the user sees one tab-indented line per template text; for
        ' "Sales" and "Stock" the list is tab Sales, line break, tab Stock, line break. Only Yes
        ' allows closing.
        Dim lTmpl As IWebTemplate
        Dim lArr As ArrayList = New ArrayList
        For Each lForm As System.Windows.Forms.Form In WADWindowController.MainForm.MdiChildren
            If TypeOf lForm Is WADfrmTemplateMDIWindow Then
                If Not CType(lForm, WADfrmTemplateMDIWindow).MyTemplate Is Nothing AndAlso CType(lForm, WADfrmTemplateMDIWindow).MyTemplate.IsModified Then lArr.Add(CType(lForm, WADfrmTemplateMDIWindow).MyTemplate)
            End If
        Next

        If lArr.Count <= 0 Then
            Return True
        End If
        lMsg1 = WADR3Text.R3Text("ID_WP_UNSAVED_TEMPLATES", "The following Templates are not saved:")
        For Each lTmpl In lArr
            lList = lList & vbTab & lTmpl.TxtLG & vbCrLf
        Next
        lMsh2 = WADR3Text.R3Text("ID_WP_APPL_CLOSE_LOSE_CHANGES", "If you close the application now, all changes will be lost.")
        Dim msg As String = WADR3Text.R3Text("ID_WP_ASK_CLOSE_APPLICATION", "Do you want to close the application now?")
        msg = lMsg1 & vbCrLf & lList & vbCrLf & lMsh2 & vbCrLf & msg
        Return (Message.MsgBox(msg, MsgBoxStyle.YesNo, GlobalConst.AppTitle) = MsgBoxResult.Yes)
    End Function

    ''' <summary>
    ''' Shared constructor, run once before the class's shared members are first used. It subscribes
    ''' the history handlers to the factory's delete, open, close and rename events and the preview
    ''' handler to preview updates. The subscriptions therefore exist only once the class has been
    ''' touched.
    ''' </summary>
    Shared Sub New()

        '-------------------------------------------------
        ' History Control
        '-------------------------------------------------
        ' Bind to Template deletion event handler to register remove from history
        AddHandler WebTemplateFactory.BeforeTemplateDelete, _
            New WebTemplateFactory.BeforeTemplateDeleteEventHandler(AddressOf OnTemplateDeleted)

        ' Bind to Template opened event handler to register open history (incl. modification date and details)
        AddHandler WebTemplateFactory.TemplateOpened, _
                New WebTemplateFactory.TemplateOpenedEventHandler(AddressOf OnTemplateOpened)
        ' Bind to Template closed event handler to register close history (incl. modification date and details)
        AddHandler WebTemplateFactory.BeforeTemplateClose, _
                New WebTemplateFactory.BeforeTemplateCloseEventHandler(AddressOf OnTemplateClosed)
        ' Bind to Template renamed event handler to update history
        AddHandler WebTemplateFactory.TemplateRenamed, _
                New WebTemplateFactory.TemplateRenamedEventHandler(AddressOf OnTemplateRenamed)
        ' Bind preview code to preview update (own class for clarity reasons)
        AddHandler WebTemplatePreviewPusher.PreviewUpdate, _
                    New WebTemplatePreviewPusher.PreviewUpdateEventHandler(AddressOf OnPreviewPush)
        '-------------------------------------------------
    End Sub

    ' History Control -- Handle closing of template
    Private Shared Sub OnTemplateClosed(ByVal iTemp As WebTemplate)

        ' Only templates the backend knows are recorded, and the main window's initial template
        ' list is refreshed after each recorded change.
        If iTemp.BEKnown Then
            BExOH.BExOpenHistory.RecordDocumentClose(iTemp.TechName, BExObjects.BExObjectType.Template, iTemp.TxtLG)
            WADfrmMainWindow.RefreshInitialTemplateList()
        End If
    End Sub
    Private Shared Sub OnTemplateDeleted(ByVal iTemp As WebTemplate)
        If iTemp.BEKnown Then
            BExOH.BExOpenHistory.RecordDocumentDelete(iTemp.TechName, BExObjects.BExObjectType.Template)
            WADfrmMainWindow.RefreshInitialTemplateList()
        End If
    End Sub
    Private Shared Sub OnTemplateOpened(ByVal iTemp As WebTemplate)
        ' A template whose tech name is still new has no history identity yet, so its opening is
        ' not recorded.
        If iTemp.TechnameIsNew Then Return
        If iTemp.BEKnown Then
            BExOH.BExOpenHistory.RecordDocumentOpen(iTemp.TechName, iTemp.TxtLG, BExObjects.BExObjectType.Template)
            WADfrmMainWindow.RefreshInitialTemplateList()
        End If
    End Sub

    ' History functionality
    Private Shared Sub OnTemplateRenamed(ByVal iTemp As WebTemplate, ByVal iOldTechName As String)
        ' Rename handling has three cases. If the current name is still new, nothing happens. If
        ' the old name was new, the first real naming counts as an open, so a new template saved
        ' as "SALES" enters history as opened. Otherwise a server-known template's history entry
        ' is renamed.
        If iTemp.TechnameIsNew Then Return
        If iTemp.TechnameIsNew(iOldTechName) Then
            OnTemplateOpened(iTemp)
        ElseIf iTemp.BEKnown Then
            BExOH.BExOpenHistory.RecordDocumentRename(iOldTechName, iTemp.TechName, BExObjects.BExObjectType.Template, iTemp.TxtLG)
            WADfrmMainWindow.RefreshInitialTemplateList()
        End If
    End Sub

    '-------------------------------------------------
    ' Perview push - open Template in browser in currently opened Web Browser
    Private Shared Sub OnPreviewPush(ByVal iURL As String, ByVal iWebTemplate As WebTemplate)
        ' Previews go to the browser window already in use rather than a new one.
        ET.Communication.BExURLServices.LaunchWebBrowser(iURL, ET.Communication.BExURLServices.BExURLBrowserMode.ReUseWindow)
    End Sub
    ''' <summary>
    ''' Called by CloseTemplate after the backend close. It passes Nothing to forced activation
    ''' instead of picking another open template itself.
    ''' </summary>
    Private Shared Sub DetermineNextCurrentTemplateAfterClose()
        WebTemplateFactory.ActivateTemplateForced(Nothing)
    End Sub

    ''' <summary>
    ''' Delete current template (and all its content)
    ''' 
    ''' </summary>
    ''' <remarks>
    ''' - confirm delete
    ''' - close Tab windows
    ''' - save-off 
    ''' - delete (with Backend Save)
    ''' -> This implicitly triggers a switch to other Template
    ''' - manually set MDI focus though
    ''' </remarks>
    Friend Shared Sub DoDeleteTemplate()

        ' Backend deletion runs under the transaction lock, and a failed delete returns with the
        ' window still open. The tech name is read afterwards for the history record.
        If WebTemplateFactory.CurTemplate Is Nothing Then
            Log.Push("$Should not happen!")
            Return
        End If

        If Not WADBackendUIServices.PromptTemplateDelete(WebTemplateFactory.CurTemplate) Then Return

        Dim lTechName As String
        Dim lWindow As WADfrmTemplateMDIWindow

        ' Delete says: 
        ' 1. remove from backend system
        ' 2. fire options (removing come in as well)
        ' 3. remove out of cache, and out of disk, too [out of scope]

        SyncLock WebTemplateFactory.CurTemplate.TransActionOperationLock
            If Not WADBackendTemplateServices.DeleteTemplate(WebTemplateFactory.CurTemplate, True) Then Return
        End SyncLock

        lTechName = WebTemplateFactory.CurTemplate.TechName
        lWindow = WADWindowController.ActiveTemplateForm
        If lWindow Is Nothing Then Return
        lWindow.ClosingType = WADfrmTemplateMDIWindow.CLOSING_TYPE.FORCED_WO_QUESTION
        ' The window's static flag is set only for the duration of Close and reset right after, so
        ' only this close is treated as a close caused by deletion. History records the delete
        ' once the window is gone.
        WADfrmTemplateMDIWindow.lExplicitCloseonDelete = True
        lWindow.Close()
        WADfrmTemplateMDIWindow.lExplicitCloseonDelete = False
        BExOH.BExOpenHistory.RecordDocumentDelete(lTechName, BExObjects.BExObjectType.Template)
    End Sub

    ''' <summary>
    ''' Close current template (including child items like Layout etc.) (Close Tab windows)
    ''' </summary>
    ''' <remarks>
    ''' Handles the following suborder sections
    ''' - confirm close
    ''' </remarks>
    Friend Shared Sub mmmmDoCloseTemplate()

        ' confirm close
        ' close subordinate Editor windows

        ' Close Template.
        ' this will top-down close itscomponents
        ' and fire Top-down all update things when closing
        ' if close needs to propagate - window closes itself

        If WebTemplateFactory.CurTemplate Is Nothing Then
            Log.Push("Should not happen: DoClose on empty curtemplate")
        End If
        'Bug 4705
        If Not PromptTemplateClose(WebTemplateFactory.CurTemplate) Then Exit Sub
        SyncLock WebTemplateFactory.CurTemplate.TransActionOperationLock
            CloseTemplate(WebTemplateFactory.CurTemplate, True)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Closes on the backend, clears the busy state, then hands activation on. The status flag is
    ''' accepted but not used by the shown code.
    ''' </summary>
    Friend Shared Sub CloseTemplate(ByVal iTemplate As IWebTemplate, Optional ByVal iWithStatus As Boolean = True)
        WADBackendTemplateServices.CloseTemplate(iTemplate)
        BExSBMgr.SetBusyStateWAD("WAD", False, "")
        ' close all other child windows
        DetermineNextCurrentTemplateAfterClose()

    End Sub

    ''' <summary>
    ''' Locks are released before the backend delete, and the template leaves the factory last,
    ''' after the server copy is gone.
    ''' </summary>
    Private Shared Sub DeleteTemplate(ByVal iTemplate As IWebTemplate)
        'First release possible locks
        WADBackendTemplateServices.ReleaseLocks(iTemplate)

        WADBackendTemplateServices.DeleteTemplate(iTemplate, True)


        WebTemplateFactory.DeleteTemplate(iTemplate)

    End Sub


    '#############
    ' Read: Typically, ExportTemplateToFile would call Upload Dialogues
    ' Upload Dialogue is optional and should not interfere
    '#############

    Private Shared mSharedDummyValue As Integer = 0

    ''' <summary>
    ''' Publishes a given template with a given owner form. Only Cancel or ContinueEditing stop it;
    ''' unlike DoPublishTemplateIntoRole there is no check for a still-new template.
    ''' </summary>
    Public Shared Function PublishTemplateIntoRole(ByVal iTemplate As WebTemplate, ByVal iForm As System.Windows.Forms.Form) As Boolean
        Select Case WADBackendUIServices.PromptSaveTemplateIfNecessary(iTemplate, iForm, False)
            Case GlobalConst.PromptSaveTemplateResult.ContinueEditing, GlobalConst.PromptSaveTemplateResult.Cancel
                Return False
        End Select
        Return WADOSDialogues.DoPublishObject(BExObjects.BExObjectType.Template, iTemplate.TechName, iTemplate.TxtLG, iForm, String.Empty)
    End Function

    Public Shared Function DoCopyURL() As Boolean
        If WebTemplateFactory.CurTemplate Is Nothing Then
            Log.Push("$Should not happen!")
            Return False
        End If
        Return DoCopyURL(WebTemplateFactory.CurTemplate)
    End Function

    ''' <summary>
    ''' Both overloads end in WADBackendTemplateServices.CopyURL with the main window as owner; the
    ''' parameterless one uses the current template and returns False without one.
    ''' </summary>
    Public Shared Function DoCopyURL(ByVal iTemplate As IWebTemplate) As Boolean
        Return WADBackendTemplateServices.CopyURL(iTemplate, WADWindowController.MainForm)
    End Function

    '-------------------------------------------------
    ' Handle Template Aktionen
    '-------------------------------------------------
    Friend Shared Sub DoPublishIView()

    End Sub
    '-------------------------------------------------

    ''' <summary>
    ''' Execute runtime on server
    ''' (in the the web browser)
    ''' </summary>
    ''' <remarks>
    ''' - Check libary mode, but donot change
    ''' - Prompt save 
    ''' - deploy on server
    ''' - launch browser with run command
    ''' </remarks>
    Public Shared Sub DoExecuteTemplate()
        ' Runs the current template in a browser. Only Cancel aborts. After a save or discard, and
        ' also after ContinueEditing, a saved template is deployed and a new browser window opens
        ' on its URL with the DUMMY counter; a template still new gets an error. Exceptions,
        ' including a missing current template, are only logged.
        System.Windows.Forms.Application.DoEvents()

        Dim lPromptResult As GlobalConst.PromptSaveTemplateResult
        Dim lSaveAsLibrary As Boolean = False

        Dim lURL As String

        Try
            ' A template still new is prompted in library mode, the same rule the publish methods
            ' use.
            lSaveAsLibrary = WebTemplateFactory.CurTemplate.IsNew
            lPromptResult = WADBackendUIServices.PromptSaveTemplateIfNecessary(WebTemplateFactory.CurTemplate, WADWindowController.MainForm, lSaveAsLibrary)

            Select Case lPromptResult
                Case GlobalConst.PromptSaveTemplateResult.Cancel
                    Return
            End Select
            If (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveTemplateObjectsOnly) _
                    OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.SaveAllObjects) _
                    OrElse (lPromptResult = GlobalConst.PromptSaveTemplateResult.DiscardChanges) Then

                If WebTemplateFactory.CurTemplate.IsNew Then
                    Message.Error(WADR3Text.WADText("X27", "Execute"), WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."))
                Else
                    lURL = DoDeployTemplate()
                    If lURL Is Nothing Then Return
                    ET.Communication.BExURLServices.LaunchWebBrowser(lURL & "&DUMMY=" & mSharedDummyValue, ET.Communication.BExURLServices.BExURLBrowserMode.IgnoreAndCreateNew)
                    mSharedDummyValue = mSharedDummyValue + 1
                    If mSharedDummyValue > 100000000 Then mSharedDummyValue = 0
                End If
            ElseIf lPromptResult = GlobalConst.PromptSaveTemplateResult.ContinueEditing Then
                If WebTemplateFactory.CurTemplate.IsNew Then
                    Message.Error(WADR3Text.WADText("X27", "Execute"), WADR3Text.WADText("X28", "Web Template cannot be executed because it has not yet been saved."))
                Else
                    lURL = DoDeployTemplate()
                    If lURL Is Nothing Then Return
                    ET.Communication.BExURLServices.LaunchWebBrowser(lURL & "&DUMMY=" & mSharedDummyValue, ET.Communication.BExURLServices.BExURLBrowserMode.IgnoreAndCreateNew)
                    mSharedDummyValue = mSharedDummyValue + 1
                    If mSharedDummyValue > 100000000 Then mSharedDummyValue = 0
                End If
            End If
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Deploys the current template on the server and returns its run URL. It returns Nothing when
    ''' there is no current template or logon fails, and DoExecuteTemplate then opens no browser.
    ''' </summary>
    Private Shared Function DoDeployTemplate() As String
        Dim lTempl As WebTemplate
        Dim lTempName As String
        Dim lURL As String

        lTempl = WebTemplateFactory.CurTemplate
        If WebTemplateFactory.CurTemplate Is Nothing Then
            'Should not happen
            Log.Push("$Should not happen!")
            Return Nothing
        End If

        If Not WADConnectionManager.AssureLoggedOn Then Return Nothing
        lURL = WADBackendTemplateServices.DeployTemplate(lTempl.TechName, True)

        Return lURL
    End Function

End Class
