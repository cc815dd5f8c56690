' Hosts a text editor, ocxTXTHTML, that shows the current WebTemplate's XML as indented text and
' writes edited text back into that template. SetTXTfromTemplate fills the editor and records the
' revert text. The Check buttons and a double-click call ParseAndAnalyse, which only tests whether
' the text loads as XML. Rectify calls TXTToUpdatedTemplate, which loads the text into the
' template, stores an undo snapshot and raises TemplateChanged. The flag
' oTemplateChangedEventCausedByMe lets this control's template handlers ignore that raise, while
' changes raised elsewhere reload the editor.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.VisualBasic

Imports com.sap.bi.et.wad.bispparse
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst

'''<background>
''' Converts HTML from TXT to Template.
'''</background>
Partial Public Class WADCtlEditViewTXT

#Region "Dialog Initialization"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Init has an empty body, so construction only builds the designer controls.
        Init()
    End Sub

#End Region


#Region "Interna: Template and functionality"
    ''' <summary>Lokales Cache des jeweils aktuellen Template</summary>
    Protected WithEvents oMyTemplate As WebTemplate
    ''' <summary>
    ''' Gets or sets the template this editor shows. oMyTemplate is declared WithEvents, so
    ''' assigning it moves the TemplateChanged and GotoLine subscriptions to the new template.
    ''' </summary>
    Public Property MyTemplate() As WebTemplate
        Get
            Return (oMyTemplate)
        End Get
        Set(ByVal Value As WebTemplate)
            oMyTemplate = Value
            ' A Nothing value leaves oStringOrig at its previous text. Otherwise the template's
            ' ValidDocumentText becomes the text shown as the original in the diff dialog.
            If Not oMyTemplate Is Nothing Then
                'This String is used for per-Validdocument Raised events. 
                oStringOrig = oMyTemplate.ValidDocumentText
            End If
        End Set
    End Property
    ''' <summary>
    ''' Passed to WADdlgDiff as sOrig by TXTEditVerify and TXTToUpdatedTemplate. Only the MyTemplate
    ''' setter sets it; assigning oMyTemplate directly does not.
    ''' </summary>
    Protected oStringOrig As String

    ''' <summary>
    ''' Set to True only around RaiseEventTemplateChanged in TXTToUpdatedTemplate, so
    ''' Template_Changed and Template_GotoLine return early for that raise.
    ''' </summary>
    Private oTemplateChangedEventCausedByMe As Boolean 'used for event-handler to know whose changes they are catching.

#End Region

#Region "Interna: Init"

    Private mInitialized As Boolean

    Public Sub Init()
    End Sub

#End Region

#Region "UI Event-Handler"

#Region "Binary stays Untouched"

#End Region
#End Region

#Region "Xref-Event-Handler"

    '''<background>
    ''' Event Handler for <see cref="WADPageobjects.WebTemplate">WebTemplate</see> 
    ''' TemplateChanged-Event.
    '''</background>
    Public Sub Template_Changed(ByVal e As pageobjects.WebTemplate, ByVal iArgs As pageobjects.WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged
        ' Changes raised by TXTToUpdatedTemplate are skipped because that method reloads the
        ' editor itself afterwards.
        If Me.oTemplateChangedEventCausedByMe Then
            Exit Sub
        End If
        ' Events from any template other than the one currently shown are ignored.
        If e IsNot Me.MyTemplate Then
            Exit Sub
        End If
        Call SetTXTfromTemplate()
    End Sub

#Region "Goto Line (for Parse in Textfile)"

    ''' <summary>
    ''' Converts a 1-based row plus a column offset into a character index by counting LF
    ''' characters. Example: for "ab\ncd\nef" with row 3 and col 1, row becomes 2, the LFs at 2 and
    ''' 5 move pos to 3 and then 6, and the result is 7. If the text has fewer rows than requested,
    ''' or row is 0 or less, row and currow never match, and the text length is returned, which puts
    ''' the caret at the end.
    ''' </summary>
    Private Function CalcPositionFromHTML(ByVal str As String, ByVal row As Integer, ByVal col As Integer) As Integer
        Dim pos As Integer = 0
        Dim currow As Integer = 0
        Dim idxNew As Integer = 0

        row = row - 1
        ' Only LF ends a row; the loop stops once enough rows have been passed or no further LF
        ' exists.
        While (currow < row And Not idxNew = -1)
            idxNew = str.IndexOf(vbLf, pos)
            If Not idxNew = -1 Then
                currow = currow + 1
                pos = idxNew + 1
            End If
        End While

        If row = currow Then
            Return pos + col
        End If

        Return str.Length
    End Function

    ''' <summary>
    ''' Shows the event's message in the status label, moves the caret to the event's row and
    ''' column, and stores the computed index in args.CPos.
    ''' </summary>
    Public Sub Template_GotoLine(ByVal e As pageobjects.WebTemplate, ByVal args As pageobjects.WebTemplate.GotoLineEventArgs) Handles oMyTemplate.GotoLine
        If Me.oTemplateChangedEventCausedByMe Then
            Exit Sub
        End If
        If e IsNot Me.MyTemplate Then
            Exit Sub
        End If
        Me.lblStatus.Text = args.str

        Dim tmp As String
        Dim CPos As Integer
        tmp = Me.ocxTXTHTML.Text
        CPos = CalcPositionFromHTML(Me.ocxTXTHTML.Text, args.Row, args.Col)


        ' Focus comes first so the zero-length selection shows as a caret and ScrollToCaret brings
        ' that row into view.
        Me.ocxTXTHTML.Focus()
        args.CPos = CPos
        Me.ocxTXTHTML.Select(args.CPos, 0)
        Me.ocxTXTHTML.ScrollToCaret()
    End Sub
#End Region

#End Region

#Region "Utilities: Init etc"
    ''' <summary>
    ''' Runs the shared dialog setup and sets the button captions from the text pool, passing an
    ''' English default text with each id.
    ''' </summary>
    Private Sub ctlRTFEdit_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        'Init for dialog-start.
        BExGlobal.InitDialog(Me, Nothing, True, True, False, False)


        Me.btnCheckEdits.Text = Communication.BExTextPool.R3Text("ID_WP_CMD_CHECK", "Check")
        Me.btnRevertEdits.Text = Communication.BExTextPool.R3Text("ID_WP_CMD_REVERT", "Revert")
    End Sub

    Private Sub OnActivate(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        'Nicht sicher solcher sachen, darum nicht in INIT!!!
    End Sub


    ''' <summary>
    ''' Checks whether the editor text loads as XML and reports the outcome in the status label
    ''' without changing the template. If the check fails and chkDiffFirst is set, the diff dialog
    ''' opens; confirming it puts sParse into the editor, which raises TextChanged and marks the
    ''' template edited.
    ''' </summary>
    Private Sub TXTEditVerify()
        '''1.2 Parse HTML
        Dim pErr As BISPParseMain.ParseResults
        Dim sParse As String
        pErr = Me.ParseAndAnalyse(Me.MyTemplate, Me.ocxTXTHTML.Text, sParse)

        ' Any nonzero result counts as a failure here, while TXTToUpdatedTemplate stops only on
        ' the value 2.
        If Not pErr = 0 Then
            If Me.chkDiffFirst.Checked Then
                Dim pDDiff As New WADdlgDiff
                pDDiff.sEdit = Me.ocxTXTHTML.Text
                pDDiff.sParse = sParse
                pDDiff.sOrig = oStringOrig
                If WADDialogStarter.ShowDialog(pDDiff, Me) = WADDialogStarter.DialogResultPlusLess.dlgsPlus Then
                    Me.ocxTXTHTML.Text = sParse
                    Me.lblStatus.Text = "Please Fix Tidy Errors or Revert!"
                    Me.lblStatus.BackColor = Color.Coral
                End If
            Else
                Me.lblStatus.Text = "Please Fix Tidy Errors or Revert!"
                Me.lblStatus.BackColor = Color.Coral
            End If
        Else
            Me.lblStatus.Text = "nice"
            Me.lblStatus.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Tries to convert (text)file to editor template.
    ''' </summary>
    ''' <returns>True if conversion was successful</returns>
    ''' <remarks>
    ''' The algorithm is as follows:
    ''' 1. Parse the Edit Result (=html data), and get the parsed html data (sParse).
    ''' 2. User can optionally revert (and in this case exit).
    ''' 3. If everything is fine, add the parsed html data to the template, which null impact on the user then. 
    '''    User is not bothered by the fact, that the Template temporarily has a non-well-formed xml.
    ''' </remarks>
    Friend Function TXTToUpdatedTemplate() As Boolean
        Dim sParse As String
        ' One trace folder is created per call; LoadTemplateFromParsedString uses it for its
        ' failure dump.
        Dim foldername As String = BExFileServices.GetUniqueTraceDir("TXTEdit")

        'Step 1.
        If Me.ParseAndAnalyse(Me.MyTemplate, Me.ocxTXTHTML.Text, sParse) = 2 Then
            ' Reached only when the parse result equals 2. Any other result goes on to the diff
            ' check.
            Me.lblStatus.Text = "Please Fix Parse Errors or Revert!"
            Me.lblStatus.BackColor = Color.Coral
            Return False
        End If
        ' When chkDiffFirst is set, the user must confirm the diff dialog with dlgsPlus. Any other
        ' result abandons the update and leaves the template untouched.
        If Me.chkDiffFirst.Checked Then
            Dim pDDiff As New WADdlgDiff
            pDDiff.sEdit = Me.ocxTXTHTML.Text
            pDDiff.sParse = sParse
            pDDiff.sOrig = oStringOrig
            If WADDialogStarter.ShowDialog(pDDiff, Me) <> WADDialogStarter.DialogResultPlusLess.dlgsPlus Then
                Return (False)
            End If
        End If
        'Step 2.
        If Me.LoadTemplateFromParsedString(sParse, foldername) Then
            'Step 3.1:
            Me.oMyTemplate.StoreStep(WADSnapShots.UDController.MakeNewSnapshot(Me.oMyTemplate, 2, _
             WADR3Text.WADText("U07", "RTF To Updated Template #2"), Nothing))
            'Step 3.2 & 3.3 (combined)
            Me.oTemplateChangedEventCausedByMe = True
            ' The flag makes this control's own handlers return early, so only other listeners
            ' react. This editor is reloaded explicitly below.
            Me.MyTemplate.RaiseEventTemplateChanged()
            Me.oTemplateChangedEventCausedByMe = False
            'Step 3.4
            Me.lblStatus.Text = "nice"
            Me.lblStatus.BackColor = Color.White
            ' Reloading serializes the template again as indented XML, which replaces the user's
            ' formatting. It also clears IsEdited and keeps IsModified.
            Call Me.SetTXTfromTemplate()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads the text into a separate XML document first, as a well-formedness check, and passes it
    ''' to the template's TrySetXML only if that succeeds. On any exception it logs, writes the
    ''' message to xmlloadexception.txt in the trace folder, dumps the text with line numbers when
    ''' verbose tracing is on, and returns False.
    ''' </summary>
    Private Function LoadTemplateFromParsedString(ByVal iParsedSTring As String, ByVal foldername As String) As Boolean
        Dim pDoc As BExXMLServices.BExXMLDoc
        pDoc = New BExXMLServices.BExXMLDoc

        Try
            pDoc.LoadXml(iParsedSTring)

            appl.Log.Push("$ctlEditViewRTF.vb:LoadTemplateFromParsedString:363$ Parsing of RTFEditResult successfull")
            ' Reached only after LoadXml did not throw.
            Me.MyTemplate.TrySetXML(iParsedSTring, False)
            Return True
        Catch e As Exception
            appl.Log.Push("$ctlEditViewRTF.vb:LoadTemplateFromParsedString:368$  XMLLoad of RTFEditResult Failed")
            appl.Log.Debug.Exception("Error:", e)

            ' The file name is appended directly to foldername, with no separator added.
            BExFileServices.StringToFile(foldername & "xmlloadexception.txt", e.Message)
            If BExTrace.TrcApp.TraceVerbose Then
                BExTrace.Write("--------------------------" & CStr(ChrW(10)))
                BExTrace.WriteLineNumber(iParsedSTring, TraceLevel.Info)
                BExTrace.Write("--------------------------" & CStr(ChrW(10)))
                BExTrace.Write("STring is: >>" & ChrW(10))
                BExTrace.Write(iParsedSTring & ChrW(10) & "<< Parsed STring" & ChrW(10))
            End If
            appl.Log.Trace.Exception(e, "$ctlEditViewRTF.vb:LoadTemplateFromParsedString:378$ ")
        End Try
        Return False
    End Function


    ''' <summary>
    ''' Refreshed from the template's ValidDocumentText each time SetTXTfromTemplate runs.
    ''' </summary>
    Public Property RevertHTML() As String
        Get
            Return Me.oRevertHTML
        End Get
        Set(ByVal Value As String)
            Me.oRevertHTML = Value
        End Set
    End Property
    Protected oRevertHTML As String

    ''' <summary>
    ''' Fills the editor from the template's indented XML and resets the edit state. IsEdited ends
    ''' False, IsModified keeps the value it had before, and the Revert, Check and Rectify buttons
    ''' are enabled. Copies of the editor RTF, the template text and the editor text are written to
    ''' a new trace folder.
    ''' </summary>
    Friend Sub SetTXTfromTemplate()
        appl.Log.Push("ctlTXTEdit: Update")
        Dim foldername As String = BExFileServices.GetUniqueTraceDir("TXTEdit")
        Dim cResult As String

        cResult = Me.MyTemplate.XML.ToIndentString

        ' Assigning Text raises TextChanged, which sets IsEdited (and IsModified) on the
        ' template. IsEdited is therefore reset, and IsModified restored, only after this assignment.
        Dim bWasModified As Boolean = Me.MyTemplate.IsModified
        Me.ocxTXTHTML.Text = cResult
        BExTrace.StringToFile(foldername & "inctrl.rtf", Me.ocxTXTHTML.Rtf)

        Me.RevertHTML = Me.MyTemplate.ValidDocumentText
        BExTrace.StringToFile(foldername & "actual.txt", Me.RevertHTML)
        BExTrace.StringToFile(foldername & "inctrl.txt", Me.ocxTXTHTML.Text)

        Me.MyTemplate.IsEdited = False
        Me.MyTemplate.IsModified = bWasModified
        Me.btnRevertEdits.Enabled = True
        Me.btnCheckEdits.Enabled = True
        Me.btnRectify.Enabled = True
    End Sub
#End Region

#Region "Utilities: String"
    ''' <summary>
    ''' On a tie b is returned, which equals a anyway; Min below behaves the same.
    ''' </summary>
    Public Function Max(ByVal a As Integer, ByVal b As Integer) As Integer
        If a > b Then
            Return (a)
        Else
            Return (b)
        End If
    End Function

    Public Function Min(ByVal a As Integer, ByVal b As Integer) As Integer
        If a < b Then
            Return (a)
        Else
            Return (b)
        End If
    End Function

    'Dummy (workaround) function, should never happen.
    Private Function AssureTextEquivalentButWhitespace(ByVal iStr1 As String, ByVal iStr2 As String, _
                                                       Optional ByVal iTracefolder As String = "none") As Boolean
        'remove whitespace.
        iStr1 = System.Text.RegularExpressions.Regex.Replace(iStr1, "\s+", "")
        iStr2 = System.Text.RegularExpressions.Regex.Replace(iStr2, "\s+", "")

        ' The stripped forms are written to the trace folder before comparing. With the default
        ' "none", that word is simply prefixed to the file names.
        BExTrace.StringToFile(iTracefolder & "inctrlshort.txt", iStr1)
        BExTrace.StringToFile(iTracefolder & "actualshort.txt", iStr2)
        ' Compares after deleting every whitespace run. For example, "<a> b</a>" and "<a>b </a>"
        ' both become "<a>b</a>" and match.
        If Not iStr1 = iStr2 Then
            Return (False)
        End If
        Return (True)

    End Function

    ''' <summary>
    ''' Removes NUL characters from the caller's string in place, since it is passed ByRef, and logs
    ''' one debug failure if any were removed. Scanning from the end means a removal never shifts a
    ''' character still to be visited. An empty string gives iPos -1, so the loop is skipped.
    ''' </summary>
    Private Shared Sub AssureNonNull(ByRef cString As String, ByVal iTraceFolder As String, ByVal iComment As String)
        Dim iPos As Integer
        iPos = cString.Length - 1
        Dim iLastNonZero As Integer = -1

        While iPos > 0
            If cString.Chars(iPos) = Chr(0) Then
                cString = cString.Remove(iPos, 1)
                iLastNonZero = iPos
            End If
            iPos = iPos - 1
        End While

        ' iLastNonZero serves only as a marker that at least one character was removed.
        If Not iLastNonZero = -1 Then
            appl.Log.Debug.Fail("In " + iComment + " String contains at least one bad ( 0 ) character, see " + iTraceFolder, "")
        End If
    End Sub

#End Region
#Region "UI Control Events"
    ''' <summary>
    ''' Any edit enables all three action buttons and marks the template edited.
    ''' </summary>
    Private Sub ocxTXTEdit_TextChanged(ByVal e As Object, ByVal args As System.EventArgs) Handles ocxTXTHTML.TextChanged
        Me.btnCheckEdits.Enabled = True
        Me.btnRectify.Enabled = True
        Me.btnRevertEdits.Enabled = True
        Me.MyTemplate.IsEdited = True
    End Sub

    Private Sub ocxRTFEdit_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ocxTXTHTML.DoubleClick
        ' A double-click runs the same XML check as the Check buttons.
        Call TXTEditVerify()
    End Sub

    Private Sub btnCheckEdits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckEdits.Click
        Me.TXTEditVerify()
    End Sub

    Private Sub btnRectify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRectify.Click
        ' The Boolean result is not used; the method updates the status label and the editor
        ' itself.
        Me.TXTToUpdatedTemplate()
    End Sub

    Private Sub btnRevertEdits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevertEdits.Click
        ' Discards the editor's edits by reloading from the template, then makes this template the
        ' active one if it is not already.
        Call Me.SetTXTfromTemplate()
        ' 6.2 Restore
        Call WebTemplateFactory.ActivateTemplateIfNotCurrent(Me.MyTemplate)
    End Sub

    Private Sub btnCheckDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckDiff.Click
        Me.TXTEditVerify()
    End Sub

    Private Sub ctlRTFEdit_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = CInt(eventArgs.KeyCode)
        Dim Shift As Integer = (CInt(eventArgs.KeyData) \ &H10000)

        ' HELP
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            ' Only the global help shortcut is acted on; it opens the help display for a fixed
            ' topic id.
            WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
            KeyCode = 0
        End If

    End Sub

    ''' <summary>
    ''' This second TextChanged handler runs for the same event as ocxTXTEdit_TextChanged and also
    ''' sets IsModified. That is why SetTXTfromTemplate saves and restores IsModified around its own
    ''' text assignment.
    ''' </summary>
    Private Sub ocxtxthtml_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ocxTXTHTML.TextChanged
        Me.btnRevertEdits.Enabled = True
        Me.MyTemplate.IsModified = True
        Me.MyTemplate.IsEdited = True
        Me.btnRevertEdits.Enabled = True
    End Sub

#End Region


    Private Sub ActivateMe()
        ' Only writes the template's TxtLG to the log; no state changes.
        appl.Log.Push("Active Window: " + Me.MyTemplate.TxtLG)
    End Sub

#Region "Parse"


    ''' <summary>
    ''' Analyses a parse result for errors.
    ''' iString in cases where iTemplate is Different from MyTemplate we call it preview
    ''' </summary>
    ''' <param name="iTemplate">Template used for parse check</param>
    ''' <param name="iString">String which is parsed</param>
    ''' <returns><see cref="BISPParseMain.ParseResults">ParseResults</see></returns>
    Public Function ParseAndAnalyse(ByVal iTemplate As WebTemplate, ByVal iString As String, ByRef eParsedString As String) As BISPParseMain.ParseResults
        ' Assigning the WithEvents field directly moves the event subscriptions but skips the
        ' MyTemplate setter, so oStringOrig is not refreshed. The shown callers pass MyTemplate
        ' itself.
        oMyTemplate = iTemplate


        ' The output string is the input unchanged, so the diff dialog's parsed text equals the
        ' edited text.
        eParsedString = iString

        Dim pDoc As BExXMLServices.BExXMLDoc
        pDoc = New BExXMLServices.BExXMLDoc

        Try
            ' Success means only that the text is well-formed XML. Ok is returned, any exception
            ' gives FailOther, and iTemplate is not consulted.
            pDoc.LoadXml(iString)
            appl.Log.Push("$ Trial Parsing of RTFEditResult successfull")
            Return (BISPParseMain.ParseResults.Ok)
        Catch e As Exception
            appl.Log.Push("$ctlParseErrors.vb:ParseAndAnalyse:235$ Parsing String Failed")
            appl.Log.Debug.Exception("$Error loading parsed string:", e)
            If BExTrace.TrcApp.TraceVerbose Then
                BExTrace.Write("--------------------------" & CStr(ChrW(10)))
                BExTrace.WriteLineNumber(eParsedString, TraceLevel.Info)
                BExTrace.Write("--------------------------" & CStr(ChrW(10)))
                BExTrace.Write("STring is: >>" & ChrW(10))
                BExTrace.Write(eParsedString & ChrW(10) & "<< Parsed STring" & ChrW(10))
            End If

            Return (BISPParseMain.ParseResults.FailOther)
        End Try


    End Function


#End Region
End Class
