' A settings dialog that loads the values in PubSettings.AppSettings into its controls, lets the
' user edit them, and writes them back when OK is pressed. UpdateFromSettings fills the controls;
' the Load handler only sets captions and layout and never calls it. cmdOK_Click runs
' UpdateToSettings, which restores trailing backslashes on paths, applies trace levels, clamps the
' error wait time and writes to the registry if Save settings is checked. OK, Cancel and a
' cancelled close all hide the form rather than dispose it, so the shared default instance and its
' control values survive between showings. The technical-name check box is the exception: it
' changes the setting the moment it is clicked.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Windows.Forms
Imports com.sap.bi.et.common.BExControls
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst

Friend Class WADdlgSettings

    Inherits com.sap.bi.et.wad.ui.Forms.Form
#Region "Upgrade Support "
	''' <summary>
	''' Shared default instance returned by DefInstance. It is created lazily and reused until it is
	''' disposed, so every caller that goes through DefInstance gets the same dialog.
	''' </summary>
	Private Shared m_vb6FormDefInstance As WADdlgSettings
	''' <summary>
	''' True only while the DefInstance getter is running New, so the constructor knows to register
	''' itself as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	Public Shared Property DefInstance() As WADdlgSettings
		Get
			' A disposed form cannot be shown again, so a fresh one is built in place of it.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New WADdlgSettings()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As WADdlgSettings)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	Public Sub New()
		MyBase.New()
		' A new form becomes the default only if no default exists yet. It must also either be
		' built by DefInstance or be the type that declares the assembly's entry point.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' EntryPoint is Nothing for an assembly without one, such as a library, so reading
				' DeclaringType throws; the empty Catch just skips the registration.
				Try
					' For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' Result flag read by the caller after the dialog hides: True only after cmdOK_Click, False
	''' after cancel or a cancelled close.
	''' </summary>
	Public OK As Boolean
	''' <summary>
	''' Tab index selected each time the form loads.
	''' </summary>
	Private Const gcTabGeneral As Short = 0
	Private Const gcTabDirs As Short = 1
	
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
        ' Only the stylesheet text is reset from the settings here; the other controls keep their
        ' edits until UpdateFromSettings runs again.
        edtStylesheet.Text = wadconst.PubSettings.AppSettings.DefStyleSheet
		OK = False
		Me.Hide()
		
		
	End Sub
	
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' UpdateToSettings logs and swallows its own exceptions, so OK still becomes True if
		' writing some settings fails.
		UpdateToSettings()
        OK = True
        Me.Hide()

	End Sub
	
	Public Sub UpdateFromSettings()
		
		Try
			With wadconst.PubSettings.AppSettings
				
				' The trailing backslash is stripped only for display and added back in
				' UpdateToSettings; "C:\Templates\" shows as "C:\Templates". An empty path stays
				' empty because Right returns "".
				If Microsoft.VisualBasic.Right(.TemplateFilePath, 1) = "\" Then
					edtTmplFilePath.Text = Microsoft.VisualBasic.Left(.TemplateFilePath, Len(.TemplateFilePath) - 1)
				Else
					edtTmplFilePath.Text = .TemplateFilePath
				End If
				txtMimeMountPoint.Text = .MimeSyncSettings.MimeMountPoint
				If txtMimeMountPoint.Text.EndsWith("\") Then
					txtMimeMountPoint.Text = txtMimeMountPoint.Text.Substring(0, txtMimeMountPoint.Text.Length - 1)
				End If
				edtBrowserPath.Text = .BrowserPath
				edtHTMLEditorPath.Text = .HTMLEditorPath
				edtStylesheet.Text = .DefStyleSheet
				' IIf returns an Object, and Option Strict Off lets 1 or 0 convert to
				' CheckState.Checked or Unchecked.
				chkShowHiddenTagsMsg.CheckState = IIf(.ShowHiddenTagsMsg, 1, 0)
				chkShortNameProposals.Checked = .ShortNameProposals
				chkShowInitialLayoutSelection.Checked = .ShowInitialLayoutSelection
                chkCollectionsStableIndex.Checked = .CollectionsStableIndex
                chkArrangeDocument.Checked = .ArrangeDocument
                chkCorrectKeyWords.Checked = .CorrectKeyWords
                txtErrorUpdateWaitTime.Text = .ErrorUpdateWaitTime.ToString
				' Display only: the metadata directory is resolved from its URN on every load and
				' is never written back.
				txtWADMDDir.Text = BExFileServices.ResolveBWURN(wadconst.WADDirectories.WADMDLANG)
				
				chkExpertExpert.Checked = .ExpertMode
				chkExpertDebug.Checked = .DebugMode

                ' The flag makes chkTechMode_CheckedChanged only refresh the label and not toggle
                ' the setting. The box is checked for any of the three ShowTechness modes.
                mDisplayModeSetByMe = True
                chkTechMode.Checked = (.TechNameMode = BExTextServices.EnumDisplayKeyValueMode.ShowTechness Or .TechNameMode = BExTextServices.EnumDisplayKeyValueMode.ShowTechnessHideExternalNames Or .TechNameMode = BExTextServices.EnumDisplayKeyValueMode.ShowTechnessShowExternalNames)
                mDisplayModeSetByMe = False


                chkNewTemplateSkipNewDialog.Checked = .NewTemplateSkipNewDialog
                txtNewTemplateDefaultStyle.Text = .NewTemplateTypeName

                txtMDHelpPrefix.Text = .MDHelpPrefix

                cmbHTMLHelpPattern.Text = .HTMLHelpPattern

                chkThemedDisplay.Checked = .ThemedDisplay
                cmbVisualSTyle.SelectedKey = .VisualStyle
                chkFewerTooltips.Checked = .FewerTooltips
                cmbRTLPreferenceHTML.SelectedKey = .RTLPReferenceHTML
                cmbRTLPreferenceUI.SelectedKey = .RTLPreferenceUI
                txtMetadataVersion.Text = .MetaDataVersion
                ' Shows the live level of the trace object rather than a stored setting;
                ' UpdateToSettings compares against this same live value.
                cmbTrace.SelectedKey = BExTrace.TrcApp.Level
            
                ' The tooltip uses the stripped text, matching what the box shows.
                ToolTip1.SetToolTip(edtTmplFilePath, edtTmplFilePath.Text)
                ToolTip1.SetToolTip(edtBrowserPath, .BrowserPath)
                ToolTip1.SetToolTip(edtHTMLEditorPath, .HTMLEditorPath)
                ToolTip1.SetToolTip(edtStylesheet, .DefStyleSheet)
            End With

		Catch ex As Exception
			' Any exception stops filling the remaining controls, which then keep their previous
			' contents.
			Log.Trace.Exception(ex, Nothing)
		End Try
		
		
	End Sub
	
    Private Sub UpdateToSettings() 

        Try

            ' The trace is only touched when the selection differs from the current level, so an
            ' unchanged combo never reopens it.
            If CInt(cmbTrace.SelectedKey) <> BExTrace.TrcApp.Level Then
                If BExTrace.TrcApp.Level = TraceLevel.Off Then
                    ' If BI level Trace is off we must open it before modifying trace level because
                    ' opening the trace has a side effect of changing the trace level if it is off
                    BExTrace.OpenTrace("WAD", CInt(cmbTrace.SelectedKey), "0")
                End If
                ' Applied after any OpenTrace so that the selected level is the one left in
                ' effect.
                BExTrace.SetTraceLevel(CInt(cmbTrace.SelectedKey))
            End If

		    With PubSettings.AppSettings
		
			    ' A non-empty path gets its backslash back, and the text box itself is updated;
			    ' "C:\T" becomes "C:\T\". An empty box stays empty.
			    If Len(edtTmplFilePath.Text) > 0 Then
				    If Microsoft.VisualBasic.Right(edtTmplFilePath.Text, 1) <> "\" Then
					    edtTmplFilePath.Text = edtTmplFilePath.Text & "\"
				    End If
			    End If
			    .MimeSyncSettings.MimeMountPoint = txtMimeMountPoint.Text
				' Unlike the template path, the mount point gets the backslash even when empty, so
				' an empty box is stored as "\".
				If Not .MimeSyncSettings.MimeMountPoint.EndsWith("\") Then
					.MimeSyncSettings.MimeMountPoint = .MimeSyncSettings.MimeMountPoint & "\"
				End If
			    .TemplateFilePath = edtTmplFilePath.Text
			    .BrowserPath = edtBrowserPath.Text
			    .HTMLEditorPath = edtHTMLEditorPath.Text
			    .DefStyleSheet = edtStylesheet.Text
			    ' Compared against CheckState.Checked, so an Indeterminate box counts as False.
			    .ShowHiddenTagsMsg = (chkShowHiddenTagsMsg.CheckState = System.Windows.Forms.CheckState.Checked)
			    .ShortNameProposals = chkShortNameProposals.Checked
			    .ShowInitialLayoutSelection = chkShowInitialLayoutSelection.Checked
			    .CollectionsStableIndex = chkCollectionsStableIndex.Checked
			    .ArrangeDocument = chkArrangeDocument.Checked
			    .CorrectKeyWords = chkCorrectKeyWords.Checked
			
			    .ExpertMode = chkExpertExpert.Checked
			    .DebugMode = chkExpertDebug.Checked
                .NewTemplateSkipNewDialog = chkNewTemplateSkipNewDialog.Checked
				.NewTemplateTypeName = txtNewTemplateDefaultStyle.Text

                .HTMLHelpPattern = cmbHTMLHelpPattern.Text

                .MDHelpPrefix = txtMDHelpPrefix.Text

                .ThemedDisplay = chkThemedDisplay.Checked
                ' SelectedKey is assigned directly; Option Strict Off lets the late-bound value
                ' convert to the property type.
                .VisualStyle = cmbVisualSTyle.SelectedKey
                .FewerTooltips = chkFewerTooltips.Checked
                .RTLPreferenceUI = cmbRTLPreferenceUI.SelectedKey
                .RTLPReferenceHTML = cmbRTLPreferenceHTML.SelectedKey

                .MetaDataVersion = txtMetadataVersion.Text


                ' The key's string form must be a level name. With "Warning",
                ' AppSettings.TraceLevel becomes 2 and the log level becomes Log.Level.Warning.
                Dim lTraceLevelStr As String = cmbTrace.SelectedKey.ToString()
                .TraceLevel = ConvertTraveLevelToInteger(lTraceLevelStr)

                SetLogTraceLevel(lTraceLevelStr)

                ' Clamps and stores the wait time into the same AppSettings object, then rewrites
                ' the text box with the stored value.
                UpdateErrorWaitTime(PubSettings.AppSettings)

			    ' Without the check, the values are only assigned to AppSettings and
			    ' WriteSettingsToRegistry is not called.
			    If chbPathSave.CheckState = System.Windows.Forms.CheckState.Checked Then
				    .WriteSettingsToRegistry()
			    End If
            End With
            
        Catch ex As Exception
            ' An exception leaves every assignment made before it in place and skips the rest.
            Log.Trace.Exception(ex, Nothing)
        End Try

    End Sub


    ''' <summary>Sets the log's level after the trace level's name (the start does so for the stored level).</summary>
    Friend Shared Sub SetLogTraceLevel(ByVal lTraceLevelStr As String)
        ' Matching ignores case; an unknown name leaves Log.TraceLevel unchanged.
        Select Case lTraceLevelStr.ToLower()
            Case "verbose"
                Log.TraceLevel = Log.Level.All
            Case "error"
                Log.TraceLevel = Log.Level.Error
            Case "warning"
                Log.TraceLevel = Log.Level.Warning
            Case "info"
                Log.TraceLevel = Log.Level.Information
            Case "off"
                Log.TraceLevel = Log.Level.Off
            Case Else
                Log.Debug.Fail("not a level", "")
        End Select
    End Sub

    ''' <summary>
    ''' Maps trace level names to their TraceLevel values, 4 (Verbose) down to 0 (Off), which the start
    ''' sets again. An unmatched name only raises Fail,
    ''' and the function then returns the Integer default 0.
    ''' </summary>
    Private Function ConvertTraveLevelToInteger(ByVal lTraceLevelStr As String) As Integer
        ' Comparison is case-sensitive, unlike SetLogTraceLevel, so "verbose" falls through to the
        ' Fail branch and yields 0.
        If lTraceLevelStr = "Verbose" Then
            ConvertTraveLevelToInteger = 4
        ElseIf lTraceLevelStr = "Error" Then
            ConvertTraveLevelToInteger = 1
        ElseIf lTraceLevelStr = "Warning" Then
            ConvertTraveLevelToInteger = 2
        ElseIf lTraceLevelStr = "Info" Then
            ConvertTraveLevelToInteger = 3
        ElseIf lTraceLevelStr = "Off" Then
            ConvertTraveLevelToInteger = 0
        Else
            Log.Trace.Fail("no way", "")
        End If
    End Function


    Private Sub cmdStylesheet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStylesheet.Click
        Dim sFileName As String
        ' The picker's OK flag is read from its shared instance, so a cancelled pick leaves the
        ' stylesheet box unchanged.
        sFileName = WADdlgPickStylesheet.DefInstance.Run("Stylesheets", False)
        If WADdlgPickStylesheet.DefInstance.OK Then
            edtStylesheet.Text = sFileName
        End If
    End Sub

    Private Sub cmdBrowserPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBrowserPath.Click
        Dim iDlgTitle As String
        Dim iPath As String

        ' Localized dialog title, falling back to "Open".
        iDlgTitle = WADR3Text.R3Text("ID_LOG_LOAD", "Open")
        iPath = edtBrowserPath.Text
        ' The chosen file is read back from iPath; a False result or an empty path leaves the text
        ' box and its tooltip untouched.
        If Not WADBackend.WADOSDialogues.GetSourceFilename(iPath, iDlgTitle, "exe", Nothing, Nothing) Then Exit Sub

        If Len(iPath) = 0 Then Exit Sub

        edtBrowserPath.Text = iPath
        ToolTip1.SetToolTip(edtBrowserPath, iPath)

    End Sub

    Private Sub cmdHTMLEditorPath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHTMLEditorPath.Click

        Dim iDlgTitle As String
        Dim iPath As String

        ' Same flow as cmdBrowserPath_Click, for the HTML editor box.
        iDlgTitle = WADR3Text.R3Text("ID_LOG_LOAD", "Open")
        iPath = edtHTMLEditorPath.Text

        If Not WADBackend.WADOSDialogues.GetSourceFilename(iPath, iDlgTitle, "exe", Nothing, Nothing) Then Exit Sub

        If Len(iPath) = 0 Then Exit Sub

        edtHTMLEditorPath.Text = iPath
        ToolTip1.SetToolTip(edtHTMLEditorPath, iPath)

    End Sub

    Private Sub cmdFilePath_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilePath.Click
        Dim strNewPath As String

        strNewPath = edtTmplFilePath.Text
        ' The directory dialog starts from the current text; strNewPath is read back only when
        ' DoIt returns True. The trailing backslash is added later, on OK.
        If SelDirDlg.DefInstance.DoIt(strNewPath) Then
            edtTmplFilePath.Text = strNewPath
            ToolTip1.SetToolTip(edtTmplFilePath, strNewPath)
        End If

    End Sub

    Private Sub btnMimeMountPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMimeMountPoint.Click
		Dim strNewPath As String
		

		strNewPath = Me.txtMimeMountPoint.Text
		' Same directory-picking flow as for the template path; the backslash is added in
		' UpdateToSettings.
		If SelDirDlg.DefInstance.DoIt(strNewPath) Then
			Me.txtMimeMountPoint.Text = strNewPath
			ToolTip1.SetToolTip(txtMimeMountPoint, strNewPath)
		End If
	End Sub
    
    Private Sub PubSettingsForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        BExGlobal.InitDialog(Me, Nothing, True, True, False, False)

        Call InitTexts()

        ' The debug check box and trace combo appear only when error tracing is on; otherwise they
        ' keep their designer visibility.
        If BExTrace.TrcApp.TraceError Then
            chkExpertDebug.Visible = True
            cmbTrace.Visible = True
        End If

        ' *** vvv Exchange Site *** vvv
        tbcTab.SelectedIndex = gcTabGeneral
        ' *** ^^^ Exchange Site *** ^^^
        ' If the registry value "ShowFullOptions" is set, the window is made larger
        If BExRegistryServices.RegistryGetBool("WAD", "ShowFullOptions", False) Then
            ' The tab control lies at y=335, below the 290-pixel client area, so it is shown
            ' only in the enlarged window.
            Me.Height = 910
            tbcTab.Visible = True
        End If
        ' The OK button holds focus when the dialog opens.
        cmdOK.Focus()
    End Sub

    Private Sub PubSettingsForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The global help shortcut opens this dialog's help topic.
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
    End Sub

    ''' <summary>
    ''' Each caption is looked up by text ID, with the second argument as the fallback text.
    ''' </summary>
    Private Sub InitTexts()
		
        ' *** vvv Exchange Site *** vvv
        Me.Text = WADR3Text.R3Text("ID_WP_SETTINGS", "Settings")
        ' *** ^^^ Exchange Site *** ^^^

        Me.lblMetaData.Text = WADR3Text.WADText("095", "Metadata Directory")

        ' *** vvv Exchange Site *** vvv
        lblTmplFilePath.Text = WADR3Text.R3Text("ID_WP_TMPL_FILES", "Web template files")
        lblBrowserPath.Text = WADR3Text.R3Text("ID_WP_WEB_BROWSER", "Web browser")
        lblHTMLEditorPath.Text = WADR3Text.R3Text("ID_WP_HTML_EDITOR", "HTML editor")
        lblStylesheet.Text = WADR3Text.R3Text("ID_WP_DEFAULT_STYLESHEET", "Default stylesheet")
        chbPathSave.Text = WADR3Text.R3Text("ID_WP_SAVE_SETTINGS", "Save settings")

        ' All four change buttons share one text ID and fallback for their tooltip.
        ToolTip1.SetToolTip(cmdFilePath, WADR3Text.R3Text("ID_WP_TTT_CHANGE_SETTING", "Einstellung ändern"))
        ToolTip1.SetToolTip(cmdBrowserPath, WADR3Text.R3Text("ID_WP_TTT_CHANGE_SETTING", "Einstellung ändern"))
        ToolTip1.SetToolTip(cmdHTMLEditorPath, WADR3Text.R3Text("ID_WP_TTT_CHANGE_SETTING", "Einstellung ändern"))
        ToolTip1.SetToolTip(cmdStylesheet, WADR3Text.R3Text("ID_WP_TTT_CHANGE_SETTING", "Einstellung ändern"))
        ' *** ^^^ Exchange Site *** ^^^

        ' *** vvv Exchange Site *** vvv
        cmdOK.Text = WADR3Text.R3Text("ID_CMD_OK", "OK")
        cmdCancel.Text = WADR3Text.R3Text("ID_CMD_CANCEL", "Cancel")

        tpgExpert.Text = WADR3Text.WADText("185", "Tuning")

        tpgDirs.Text = WADR3Text.R3Text("ID_WP_DIRECTORIES", "Directories")
        tpgMetaDataVersion.Text = WADR3Text.WADText("178", "Metadata")
        tpgDocBehaviour.Text = WADR3Text.WADText("179", "Document defaults")
        tpgToolsOptions.Text = WADR3Text.WADText("177", "Tools Options")
        lblApplicationTune.Text = WADR3Text.WADText("184", "ErrorWaitTime (seconds)")
        cmdCancel.Text = WADR3Text.R3Text("ID_CMD_CANCEL", "Cancel")

        chkCollectionsStableIndex.Text = WADR3Text.WADText("180", "Stable index for collections")
        chkArrangeDocument.Text = WADR3Text.WADText("181", "Arrange document nesting errors")
        chkCorrectKeyWords.Text = WADR3Text.WADText("182", "Correct Keywords")
        chkShortNameProposals.Text = WADR3Text.WADText("220", "Short Name Proposals")
        chkShowInitialLayoutSelection.Text = WADR3Text.WADText("221", "Show Initial Layout Selection")
        btnDownloadMD.Text = WADR3Text.WADText("186", "Refresh Metadata")
        lblMDHelpPrefix.Text = WADR3Text.WADText("301", "BI-Doc Prefix")
        ToolTip1.SetToolTip(lblMDHelpPrefix, WADR3Text.WADText("302", "Prefix to BI-Documentation, terminate with '\'"))

        ' The HTML documentation label uses IDs 303 and 304 but the same fallback texts as 301 and
        ' 302.
        lblHTMLDoc.Text = WADR3Text.WADText("303", "BI-Doc Prefix")
        ToolTip1.SetToolTip(lblHTMLDoc, WADR3Text.WADText("304", "Prefix to BI-Documentation, terminate with '\'"))

        chkFewerTooltips.Text = WADR3Text.WADText("183", "Display fewer tooltips")
        Label1.Text = WADR3Text.WADText("198", "Default new template")
        lblRTLPerefenceHTML.Text = WADR3Text.WADText("199", "Dir preference")
        chkExpertDebug.Text = WADR3Text.WADText("196", "Enable Debug features")
        lblTraceLevel.Text = WADR3Text.WADText("197", "Trace Level")
        chkExpertExpert.Text = WADR3Text.WADText("194", "Enable Expert Features")
        chkThemedDisplay.Text = WADR3Text.WADText("195", "Themed Display")
        chkTechMode.Text = WADR3Text.WADText("189", "Technical Names Display Mode")
        ' Group Box
        grpDirectories.Text = WADR3Text.R3Text("ID_WP_DIRECTORIES", "Directories")
        grpMetadata.Text = WADR3Text.WADText("178", "Metadata")
        grpDocumentation.Text = WADR3Text.WADText("179", "Document defaults")
        grpMessages.Text = WADR3Text.WADText("177", "Tools Options")


		
	End Sub
	
	''' <summary>
	''' In WinForms, closing a modal dialog from the title bar sets DialogResult to Cancel. That
	''' case runs the cancel logic and stops the close, so the form is hidden instead of disposed
	''' and DefInstance keeps it.
	''' </summary>
	Private Sub PubSettingsForm_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Option Strict Off stores the Boolean as a Short, with False as 0 and True as -1; -1
		' converts back to True.
		Dim Cancel As Short = eventArgs.Cancel
		
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            cmdCancel_Click(cmdCancel, New System.EventArgs())
			Cancel = -1
		End If
			
		eventArgs.Cancel = Cancel

    End Sub

    Private Sub chkShowHiddenTagsMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowHiddenTagsMsg.CheckedChanged

    End Sub

    Private Sub txtErrorUpdateWaitTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtErrorUpdateWaitTime.TextChanged

    End Sub

    ''' <summary>
    ''' Input that fails Int32.Parse (empty, non-numeric or overflowing) keeps the stored value, and
    ''' the result is clamped to 1..200. "0" becomes 1, "500" becomes 200, and "abc" with a stored
    ''' 30 stays 30.
    ''' </summary>
    Private Sub UpdateErrorWaitTime(ByVal iSettings As PubSettings)
        Dim lResult As Integer
        Try
            lResult = Int32.Parse(txtErrorUpdateWaitTime.Text)
        Catch ex As Exception
            lResult = iSettings.ErrorUpdateWaitTime
        End Try
        If lResult <= 0 Then
            lResult = 1
        End If
        If lResult >= 200 Then
            lResult = 200
        End If
        iSettings.ErrorUpdateWaitTime = lResult
        ' The box is rewritten so it shows the clamped value actually stored.
        txtErrorUpdateWaitTime.Text = iSettings.ErrorUpdateWaitTime.ToString
    End Sub

    Private Sub btnDownloadMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadMD.Click
        Try
            ' File.Delete does not throw for a missing file, so the restart message also appears
            ' when no time stamp file exists. Any other failure shows the path so it can be
            ' deleted by hand.
            File.Delete(BExFileServices.ResolveFilename(Resources.TimeStampFile))
            Message.MsgBox(WADR3Text.WADText("405", "You need to restart the application to reload the new metadata! "), MsgBoxStyle.Information, Nothing)
        Catch exFileDelete As Exception
            Message.MsgBox("Please manually delete file : " & BExFileServices.ResolveFilename(Resources.TimeStampFile) & " " & exFileDelete.Message, MsgBoxStyle.Critical, Nothing)
        End Try

    End Sub

    Private Sub chkExpertExpert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkExpertExpert.CheckedChanged

    End Sub

    Private Sub cmb_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHTMLHelpPattern.SelectedIndexChanged

    End Sub
    Private Sub tbcTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcTab.SelectedIndexChanged

    End Sub

    Private Sub chkThemed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThemedDisplay.CheckedChanged

    End Sub

    Private Sub cmbTrace_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTrace.SelectedIndexChanged

    End Sub
    Private Sub chkFewerTooltips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFewerTooltips.CheckedChanged

    End Sub
    ''' <summary>
    ''' Set while code changes chkTechMode, so its CheckedChanged handler only refreshes the display
    ''' text.
    ''' </summary>
    Private mDisplayModeSetByMe As Boolean = False


    ''' <summary>
    ''' A user click toggles the technical-name mode in AppSettings right away, outside
    ''' UpdateToSettings, so Cancel does not undo it.
    ''' </summary>
    Private Sub chkTechMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTechMode.CheckedChanged
        If mDisplayModeSetByMe Then
            txtTechNameKeyDisplayMode.Text = BExTextServices.DisplayText(WADR3Text.WADText("187", "Key"), WADR3Text.WADText("188", "Text"))
        Else
            PubSettings.AppSettings.ToggleTechNameMode()
            txtTechNameKeyDisplayMode.Text = BExTextServices.DisplayText(WADR3Text.WADText("187", "Key"), WADR3Text.WADText("188", "Text"))

            ' Re-syncs the box with the resulting display mode: unchecked only for ShowValueOnly.
            ' The flag makes the re-entrant CheckedChanged refresh the label instead of toggling
            ' again.
            mDisplayModeSetByMe = True
            If BExTextServices.DisplayKeyValueMode = BExTextServices.EnumDisplayKeyValueMode.ShowValueOnly Then
                chkTechMode.Checked = False
            Else
                chkTechMode.Checked = True
            End If
            mDisplayModeSetByMe = False
        End If
    End Sub

End Class
