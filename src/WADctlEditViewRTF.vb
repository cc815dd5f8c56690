' Hosts a rich-text editor that shows a web template's XML as colored, indented text and turns the
' user's edits back into the template. setRTFfromTemplate renders the template into ocxRTFHTML and
' keeps the rendered string in oStringOrig as the baseline for diffs and reverts.
' RTFToUpdatedTemplate and GetATResult send the editor text through ParseRTFEdit and ParseItRTF,
' then reload the template from the parser's output, with undo snapshots and TemplateChanged
' events around the change. The mSetRTFTextByMe flag brackets every programmatic write to the
' editor, so the TextChanged handlers mark the template edited only when the user types.
' Context-menu, keyboard and global menu-echo events all lead into this same parse-and-reload
' path, or into help lookups.
Option Strict On
Imports System.Collections.ArrayList
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExFileServices
Imports com.sap.bi.et.common.BExGlobal
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.common.BExTextServices
Imports com.sap.bi.et.common.BExTrace
Imports com.sap.bi.et.wad.bispparse
Imports com.sap.bi.et.wad.bispparse.BISPParseMain
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.RTFIntellisense
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.wad.wadrtfservices
Imports com.sap.bi.et.wad.WADSnapShots

Public Class WADctlEditViewRTF
    Inherits WADctlBaseEditViewDelayed

    ''' <summary>
    ''' Shared by every instance: the shared constructor fills it once, and each instance hands it
    ''' to its own editor in ctlRTFEdit_Load.
    ''' </summary>
    Shared sDTSIntellisense As New dtsIS

#Region " Class intelligence "
    '-----------------------------------------------------------------------------
    '                                                                Constructor
    '-----------------------------------------------------------------------------
    Sub New()
        ' Init runs after InitializeComponent because it wraps ocxRTFHTML in the context menu and
        ' so needs the control to exist.
        MyBase.New()
        InitializeComponent()
        Init()
    End Sub
#End Region

#Region "Members"
    ''' <summary>
    ''' The indented XML text as setRTFfromTemplate last rendered it, in compact or full form to
    ''' match the display setting. The diff dialogs show it as the original, and RTFRevertToOrig
    ''' reloads the template from it.
    ''' </summary>
    Protected oStringOrig As String


    ''' <summary>
    ''' True only while this class writes to ocxRTFHTML itself. Both TextChanged handlers return
    ''' early while it is set, so loading or restoring text never flags the template as edited,
    ''' modified or XML-invalid.
    ''' </summary>
    Private mSetRTFTextByMe As Boolean = False

    'decided not to use this flag anymore as it introduces random bugs
    Protected mRefreshInProcess As Boolean = False
    'therefore introducing this simpler flag 
    Private mRestorePendingCount As Int32 = 0

    ''' <summary>
    ''' The text, parse result and parser output of the last GetATResult call that reloaded the
    ''' template; they are written only after the load has succeeded.
    ''' </summary>
    Private mLastRetrievedText As String
    Private mLastRetrievedParseResult As ParseResults
    Private mLastRetrievedParsedString As String

    ''' <summary>
    ''' Delegates for Control.Invoke: GetATResult reads the text and sets the status colors through
    ''' them, so that work runs on the control's thread. mDelegSetNice reuses the parameterless
    ''' DelegSetBad type.
    ''' </summary>
    Private mDelegGetText As New DelegGetText(AddressOf GetText)
    Private mDelegSetBad As New DelegSetBad(AddressOf SetBad)
    Private mDelegSetNice As New DelegSetBad(AddressOf SetNice)
#End Region

    '-----------------------------------------------------------------------------
    ' Definition of class variables
    '-----------------------------------------------------------------------------
    Private mInitialized As Boolean = False


#Region "Static Initialization"
    ''' <summary>
    ''' Reads the intellisense definitions once for the type, before any instance is created.
    ''' </summary>
    Shared Sub New()
        Try
            ' A ConstraintException from ReadXml gets a blocking critical message box. Any other
            ' exception is only written to the debug log.
            sDTSIntellisense.ReadXml(ResolveFilename(wadconst.Resources.DTSIS))
        Catch cEX As System.Data.ConstraintException
            Log.Debug.Exception("$Constraint failed in File (CHECK ID Exhaustion! fix in Metadatageneration) " + ResolveFilename(wadconst.Resources.DTSIS), cEX)
            Message.MsgBox("FATAL 679: A Fatal Constraint violation occurred when attempting to read the ISDTS, " + _
            "likely cause is: ID Space exhausted. " + vbCrLf + _
            "Presumably you have been defining/altering custom Items and Parameters." + vbCrLf + _
            " Please contact SAP and supply the contents of the file " + ResolveFilename(wadconst.Resources.DTSIS) + vbCrLf + _
            " As a temporary workaround, you have to remove some parameters/items" _
           , MsgBoxStyle.Critical, "Fatal 679")
        Catch ex As Exception
            Log.Debug.Exception("Corrupted RTFIntellisenseFile " & ResolveFilename(wadconst.Resources.DTSIS), ex)
        End Try
        ' This flag is set after the Try block, whether or not the file was read.
        bi.et.wad.wiz.WADsRTFF4Services.starter = True
    End Sub
#End Region

#Region "proprietary functions"
    '-----------------------------------------------------------------------------
    Protected Overrides Sub RefreshViewForced()

        ' Nothing happens when there is no template or while a refresh is already running. Each
        ' count left by view_OnRestoreStep absorbs one call here; for example, after two restores
        ' in a row the next two calls only decrement the count, from 2 to 1 and then to 0.
        If oMyTemplate Is Nothing Then
        ElseIf Me.mRefreshInProcess Then
        ElseIf mRestorePendingCount > 0 Then
            mRestorePendingCount = mRestorePendingCount - 1
            'Msg: refresh ignored
        Else
            ' Setting the flag around the body sends a reentrant call into the second branch,
            ' which does nothing.
            mRefreshInProcess = True
            Log.Push("ctlEditViewRTF:RefreshViewForced : " + _
            "Would RefreshTemplate ")

            mRefreshInProcess = False

        End If

    End Sub

    Protected Overrides Function ObtainRepresentationAT(ByVal iObtainValidAcceptedXML As Boolean) As Boolean

        ' With True the caller needs a valid template at once: the user sees a status message, and
        ' the editor text is converted synchronously with an undo snapshot. With False the
        ' Invoke-based GetATResult path is used and no snapshot is taken.
        If iObtainValidAcceptedXML Then
            Dim warn As String = Communication.BExTextPool.BWText("ID_NEEDVALIDXML", "Need valid state to Perform Operation ...")
            BExSBMgr.SetStatusBarWAD(BExSBMsg.EnumBEXSBState.esMessage, warn, BExSBMsg.EnumBEXSBFocusBehaviour.esIgnoring)
            Return RTFToUpdatedTemplateNow(iObtainValidAcceptedXML)

        Else
            Return GetATResult()
        End If
    End Function

    Private Function GetATResult() As Boolean

        ' Close sets mClosed before anything else, so a call that arrives after closing stops here
        ' before it touches the control.
        If mClosed Then
            Return False
        End If

        ' Control.Invoke runs GetText on the control's thread and blocks until the text comes
        ' back.
        Dim txt As String = CType(MyBase.Invoke(mDelegGetText), String)
        Dim parseresultstring As String = ""
        Dim tmplname As String
        Dim parseresult As ParseResults

        If oMyTemplate Is Nothing Then
            Return False
        End If

        tmplname = oMyTemplate.TechName
        parseresult = ParseAndAnalyseSAT(tmplname, txt, parseresultstring, True)

        ' Only cparsefail_abort is stopped here. Any other result goes on to the load attempt with
        ' whatever text the parser returned.
        Select Case parseresult
            Case ParseResults.cparsefail_abort
                'SetBad instead of reverting
                MyBase.Invoke(mDelegSetBad)
                Return False
        End Select

        Dim foldername As String = GetUniqueTraceDir("RTFEdit")

        ' True marks the load as coming from another thread; in that case
        ' LoadTemplateFromParsedString passes no keyword-correction delegate.
        If Not LoadTemplateFromParsedString(parseresultstring, foldername, True) Then
            Return False
        End If

        ' A view without a parent form reports failure even though the template has already been
        ' reloaded.
        If Me.ParentForm Is Nothing Then
            Log.Debug.Fail("EXIT?")
            Return False
        End If

        'make sure that in any case AT-GUI is updated after having processed on application server
        MyBase.Invoke(mDelegSetNice)

        ' These caches are written only on the success path, after the status has been reset
        ' through SetNice.
        mLastRetrievedText = txt
        mLastRetrievedParseResult = parseresult
        mLastRetrievedParsedString = parseresultstring

        Return True

    End Function

    Public Delegate Sub DelegSetBad()
    ''' <summary>
    ''' Shows the blinking correction-needed status and paints the control red. SetNice below clears
    ''' the status and restores the system control color; every parse-and-reload path ends in one of
    ''' the two.
    ''' </summary>
    Private Sub SetBad()
        BExSbMgr.SetStatusBarWAD(BExSBMsg.EnumBEXSBState.esError, WADR3Text.WADText("176", "Text needs manual correction"), BExSBMsg.EnumBEXSBFocusBehaviour.esBlinking)
        Me.BackColor = Drawing.Color.Red
    End Sub

    Private Sub SetNice()
        BExSbMgr.SetStatusBarWAD(BExSBMsg.EnumBEXSBState.esIn, "", BExSBMsg.EnumBEXSBFocusBehaviour.esIgnoring)
        Me.BackColor = System.Drawing.SystemColors.Control
    End Sub

    Public Delegate Function DelegGetText() As String
    Private Function GetText() As String
        ' Locks on the editor object, so reads made through the delegate are serialized with any
        ' other code that locks the same control.
        SyncLock ocxRTFHTML
            Return ocxRTFHTML.Text
        End SyncLock
    End Function


    ''' <summary>
    ''' Puts the caret at the row and column named by a GotoLine event of this view's template.
    ''' </summary>
    Sub Template_GotoLine(ByVal e As wad.pageobjects.WebTemplate, _
    ByVal args As wad.pageobjects.WebTemplate.GotoLineEventArgs) Handles oMyTemplate.GotoLine

        ' Events that this view raised itself, with oTemplateChangedEventCausedByMe set, are
        ' ignored so the caret is not moved by its own change.
        If oTemplateChangedEventCausedByMe Then
            ' In RTFEditMode its a little bit strange to say "Line x,y"
            ' I my opinion best to display just RTF-Edit view
            Return
        End If

        If e IsNot MyTemplate Then
            Return
        End If

        ' When the event carries no text, the status bar is left unchanged.
        If args.str <> String.Empty Then
            BExSbMgr.SetStatusBarWAD(BExSBMsg.EnumBEXSBState.esLineNo, args.str, BExSBMsg.EnumBEXSBFocusBehaviour.esBlinking)
        End If

        Dim str As String = ocxRTFHTML.Text

        ' CalcIndexFromLinePos turns the row and column into a character index. A negative index,
        ' or one equal to the text length, is not used; instead the caret is placed on the tag
        ' that args.Key names.
        Dim pos As Int32 = CalcIndexFromLinePos(ocxRTFHTML.Text, args.Row, args.Col)
        If (pos < 0 OrElse pos = ocxRTFHTML.Text.Length) Then
            wadrtfservices.WADTagLocator.PositionCursorOnTag(args.Key.KeyString, ocxRTFHTML)
            ocxRTFHTML.HideSelection = False
            ocxRTFHTML.Focus()
        Else
            ocxRTFHTML.HideSelection = False
            ocxRTFHTML.Focus()
            ' The index is written back into args.CPos, so the code that raised the event can see
            ' where the caret went.
            args.CPos = pos
            ocxRTFHTML.Select(args.CPos, 0)
            ocxRTFHTML.ScrollToCaret()
        End If
    End Sub


    '-----------------------------------------------------------------------------
    ' Initializes the Control (is calles (automatically) within every
    ' start-routine of the control.
    '-----------------------------------------------------------------------------
    Overrides Sub Init()
        ' The constructor calls Init, and later calls may come from the base class. The flag makes
        ' them no-ops, so the menu handlers and the context menu are created only once.
        If mInitialized Then Return

        RegisterMenuEchoEvents()

        Log.Push("Executing init of ctlEditViewRTF " + Me.Handle.ToInt32.ToString)

        ' The context menu works on the editor's text. Its HTML, item, parameter and new-command
        ' requests come back to the mWADRTFCtxtMenu_ handlers below.
        Me.mWADRTFCtxtMenu = New bi.et.wad.wadrtfservices.WADTLContextMenu(Me.ocxRTFHTML)
        mInitialized = True

    End Sub

    Private WithEvents mWADRTFCtxtMenu As wadrtfservices.WADTLContextMenu

    Private Sub ctlRTFEdit_Load( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles MyBase.Load
        BExGlobal.InitDialog(Me, Nothing, True, True, False, False)
        ' Every instance gets the same shared data set that the shared constructor read.
        ocxRTFHTML.InitDTSIntellisense(sDTSIntellisense)

    End Sub

    ''' <summary>
    ''' Adds this view's editor state to a snapshot being taken of its own template; snapshots of
    ''' other templates are ignored.
    ''' </summary>
    Sub view_OnSerializeStep(ByVal esender As Object, ByVal eargs As WADSnapShots.UDSerializeStepEventArgs) Handles oMyTemplate.SerializeStep
        If esender IsNot oMyTemplate Then Return
        Dim myDat As Object
        If Not ocxRTFHTML Is Nothing Then
            myDat = New RTFSerializationData(ocxRTFHTML)
        End If

        ' If the editor is Nothing, myDat stays Nothing. view_OnRestoreStep then finds no context
        ' and returns without doing anything.
        eargs.AddContext(Me, myDat)

    End Sub

    ''' <summary>
    ''' Holds a copy of the editor's RTF markup and its selection, taken when the object is built.
    ''' view_OnRestoreStep puts all three values back.
    ''' </summary>
    Private Class RTFSerializationData
        Friend fRTF As String
        Friend fSelectionStart As Int32
        Friend fSelectionLength As Int32
        Friend Sub New(ByVal iRTF As System.Windows.Forms.RichTextBox)
            fRTF = iRTF.Rtf
            fSelectionStart = iRTF.SelectionStart
            fSelectionLength = iRTF.SelectionLength
        End Sub
    End Class

    ''' <summary>
    ''' Puts back the editor state that view_OnSerializeStep stored for this view. A snapshot
    ''' without such a context is skipped.
    ''' </summary>
    Public Sub view_OnRestoreStep(ByVal esender As Object, ByVal iArgs As WADSnapShots.UDDeSerializeStepEventArgs) Handles oMyTemplate.RestoreStep
        Dim myDat As Object = iArgs.GetMyContext(Me)

        If myDat Is Nothing Then Return

        Dim myRTFContext As RTFSerializationData = DirectCast(myDat, RTFSerializationData)

        ' The template comes from the snapshot's primary object, so after an undo or redo this
        ' view points at the restored template instance.
        oMyTemplate = DirectCast(iArgs.PrimaryObject, pageobjects.WebTemplate)

        mSetRTFTextByMe = True
        ocxRTFHTML.Rtf = myRTFContext.fRTF
        ocxRTFHTML.SelectionStart = myRTFContext.fSelectionStart
        ocxRTFHTML.SelectionLength = myRTFContext.fSelectionLength
        mSetRTFTextByMe = False

        ' The count makes RefreshViewForced skip its next call, once for each restore.
        mRestorePendingCount = mRestorePendingCount + 1

    End Sub

    ''' <summary>
    ''' Parses the editor text and reports the outcome, but does not load the text into the
    ''' template. Busy state is started here and stopped at the end.
    ''' </summary>
    Friend Sub RTFEditVerify()
        BExSBMgr.StartBusy("WAD")

        Dim s As String
        Dim res As ParseResults = ParseAndAnalyseSAT(oMyTemplate.TechName, ocxRTFHTML.Text, s)

        If (res <> ParseResults.csuccess) Then
            ' Refreshes the template's error display from the error document that ParseRTFEdit has
            ' just stored for this template.
            oMyTemplate.ForceErrorsUpdate()

            ' set verify temp result to orig to enforce diff call
            If mCheckDIffFirst_checked Then
                ' The diff dialog receives the typed text, the parser's output and the last
                ' rendered original. Only the Plus result replaces the editor text with the
                ' parser's output and clears the red state; any other result leaves the text and
                ' colors as they were.
                Dim oDlg As New WADdlgDiff
                oDlg.sEdit = ocxRTFHTML.Text
                oDlg.sParse = s
                oDlg.sOrig = oStringOrig
                Dim r As wadconst.WADDialogStarter.DialogResultPlusLess = wadconst.WADDialogStarter.ShowDialog(oDlg, Me, Nothing, Nothing)

                If (r = wadconst.WADDialogStarter.DialogResultPlusLess.dlgsPlus) Then

                    mSetRTFTextByMe = True
                    ocxRTFHTML.Text = s
                    mSetRTFTextByMe = False

                    SetNice()
                End If
            Else
                ' Without the diff option the user only sees the red correction state.
                SetBad()
            End If
        Else
            oMyTemplate.ForceErrorsUpdate()
            SetNice()
        End If

        BExSBMgr.StopBusy("WAD")
    End Sub
    '-----------------------------------------------------------------------------
    ' This one takes what the user typed in the RTF-Editor and brings it to
    ' the template. Returns True if successful and False if the string contains
    ' some errors.
    'iMakeSnapshot indicates new state over and above parsing round trip
    '-----------------------------------------------------------------------------
    Private Function RTFToUpdatedTemplateNow(ByVal iMakeSnapshot As Boolean) As Boolean
        ' Repeats the conversion until it succeeds or the user decides. On the first failure (i =
        ' 0), RTFEditVerify runs and may let the user accept the parser's corrected text, and
        ' warnings are switched off for the retry. On the second failure (i = 1), the user is
        ' asked Yes or No: Yes returns False and keeps the text for manual correction, No reloads
        ' oStringOrig and returns True.
        Dim i As Int32 = 0
        Dim fShowWarnings As Boolean = True

        ' The message about the bi:bisp frame can appear only on the first attempt, because
        ' fShowWarnings is False from the first retry on.
        Do Until RTFToUpdatedTemplate(iMakeSnapshot, False, fShowWarnings)

            If i = 0 Then
                'first failiure -  Edit will call parse
                RTFEditVerify()
                fShowWarnings = False
            ElseIf i = 1 Then
                'second failure - 
                Dim msg As String = WADR3Text.WADText("V10", _
                    "The xHtml representation of the Web Template does not contain valid XML at the moment.")
                msg += vbNewLine + WADR3Text.WADText("V11", _
                "If the XML is not corrected, the Web Template can not be processed or saved.")
                msg += vbNewLine

                msg += vbNewLine + WADR3Text.WADText("X24", _
                "For keeping your changes and correcting the XML representation manually press 'Yes'")
                msg += vbNewLine + WADR3Text.WADText("X25", _
                "For discarding your changes and reverting this the source to the original XML press 'No'")

                ' The question box has only Yes and No, so the Case Else branch is logged as an
                ' unexpected result.
                Dim r As MsgBoxResult = Message.QuestionYesNo("", msg)

                Select Case r
                    Case MsgBoxResult.Yes
                        Return False
                    Case MsgBoxResult.No
                        ' The return value of the revert is ignored; the method reports success
                        ' after the revert either way.
                        RTFRevertToOrig()
                        Return True
                    Case Else
                        Log.Debug.Fail("not xpected")
                        Return False
                End Select

            Else
                'No Way
                Return False
            End If
            i = i + 1
        Loop

        Return True
    End Function

    Friend Function RTFToUpdatedTemplate(ByVal iMakeSnapshot As Boolean, _
                                        ByVal iInRectify As Boolean, _
                                        Optional ByVal iShowWarnings As Boolean = True) As Boolean


        '-----------------------------------------------------------------------------
        ' This one takes what the user typed in the RTF-Editor and brings it to
        ' the template. Returns True if successful and False if the string contains
        ' some errors.
        'iMakeSnapshot indicates new state over and above parsing round trip
        '-----------------------------------------------------------------------------

        Dim s As String
        Dim res As ParseResults
        Dim tmplname As String

        ' Each call gets its own trace folder name for the files that the load writes.
        Dim foldername As String = GetUniqueTraceDir("RTFEdit")

        ' The frame check works on a trimmed lower-case copy, so case and surrounding whitespace
        ' do not matter; the parser still gets the original text. The search for '<bi:' starts at
        ' index 4 to skip the opening tag's own '<bi:'. For example,
        ' '<bi:bisp><html><bi:item/></bi:bisp>' passes because the next '<bi:' comes after
        ' '<html', while '<bi:bisp><bi:x/><html></bi:bisp>' fails because '<bi:x' sits at index 9,
        ' before '<html' at index 16.
        Dim tName As String = ocxRTFHTML.Text.Trim.ToLower


        'EnsureRTFEditOverwrite
        If tName.StartsWith("<bi:bisp") And tName.EndsWith("</bi:bisp>") AndAlso (tName.IndexOf("<bi:", 4) <= -1 OrElse tName.IndexOf("<bi:", 4) >= tName.IndexOf("<html", 4)) Then


        Else
            ' With the warning switched off, a bad frame still returns False, but silently.
            If iShowWarnings Then
                Message.MsgBox( _
            WADR3Text.WADText("954", "Web Template has to begin with '<bi:bisp' and end with '</bi:bisp>' tags.") & _
            " " & Chr(13) & Chr(10) & _
            WADR3Text.WADText("955", "Web Template cannot contain any other BI-Tags between '<bi:bisp' tag and '<html' tag.") & _
            " " & Chr(13) & Chr(10) & _
            WADR3Text.WADText("956", "Please correct it before switching.") _
            )
            End If
            Return False
        End If
        tmplname = oMyTemplate.TechName

        ' ParseAndAnalyseSAT also stores the parser's error document for this template, so the
        ' error views match this text.
        res = ParseAndAnalyseSAT(tmplname, ocxRTFHTML.Text, s)


        ' Only an aborted parse stops here. Results with fewer problems go on to the diff check
        ' and the load.
        If res = ParseResults.cparsefail_abort Then
            SetBad()
            Return False
        End If

        ' When the diff option is on, any dialog result other than Plus cancels the conversion and
        ' leaves the template unchanged.
        If mCheckDIffFirst_checked Then
            Dim oDlg As New WADdlgDiff
            oDlg.sEdit = ocxRTFHTML.Text
            oDlg.sParse = s
            oDlg.sOrig = oStringOrig
            Dim r As wadconst.WADDialogStarter.DialogResultPlusLess = wadconst.WADDialogStarter.ShowDialog(oDlg, Me, Nothing, Nothing)

            If (r <> wadconst.WADDialogStarter.DialogResultPlusLess.dlgsPlus) Then
                Return False
            End If
        End If

        ' Passing False for the thread argument means WADTemplateManipulator.CorrectAllKeyWords is
        ' given as the preprocessing delegate.
        If LoadTemplateFromParsedString(s, foldername, False) Then
            ' The snapshot is taken after the load, so it captures the template as built from the
            ' edited text.
            If iMakeSnapshot Then
                oMyTemplate.StoreStep( _
                                    UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                    wadconst.WADUndoCodes.eUDPRE, _
                                    wadconst.WADR3Text.WADText("U14", "Leaving xml/text view (#1)")))
            End If

            ' Standard alignments are applied to the freshly loaded XML whether or not a snapshot
            ' is made, so a rectify run gets them too.
            bi.et.wad.WADServices.WADcBIxDocMetadataAwareServices.StandardAlignments(MyTemplate.XML)

            If iMakeSnapshot Then
                ' TemplateChanged is raised only for snapshot runs. The flag around it lets this
                ' view's own handlers, such as Template_GotoLine, recognise the echo of their own
                ' change.
                oTemplateChangedEventCausedByMe = True
                MyTemplate.RaiseEventTemplateChanged()
                oTemplateChangedEventCausedByMe = False

            End If
            ' The navigator is pointed at the new XML document, because the load has replaced the
            ' previous one.
            ctlNavigator.SetDocument(MyTemplate.XML)
            SetNice()
            Return True
        Else
            'Message Shown in LoadTemmplateFromParseString
            Return False
        End If
    End Function

    ''' <summary>
    ''' The same-thread path passes WADTemplateManipulator.CorrectAllKeyWords as the XML
    ''' preprocessing delegate; the other-thread path passes Nothing, so no correction step is run
    ''' there.
    ''' </summary>
    Private Function LoadTemplateFromParsedString(ByVal iParsedSTring As String, ByVal iFoldername As String, ByVal iDifferentThread As Boolean) As Boolean
        Dim correctiondel As bi.et.wad.pageobjects.WebTemplate.DelegXMLPreprocess = AddressOf WADTemplateManipulator.CorrectAllKeyWords
        If Not iDifferentThread Then

            Return MyTemplate.TryLoadTemplateString(False, bi.et.wad.wadconst.PubSettings.AppSettings.CompactDisplay, iParsedSTring, iDifferentThread, iFoldername, correctiondel)

        Else
            Return MyTemplate.TryLoadTemplateString(False, bi.et.wad.wadconst.PubSettings.AppSettings.CompactDisplay, iParsedSTring, iDifferentThread, iFoldername, Nothing)
        End If
    End Function


    ''' <summary>
    ''' Reloads the template from oStringOrig, the text as last rendered, and then re-renders the
    ''' editor from it.
    ''' </summary>
    Private Function RTFRevertToOrig() As Boolean
        Dim parsedString As String
        Dim foldername As String = GetUniqueTraceDir("RTFEdit")

        Try
            ' oStringOrig is used as it is when it loads as XML. Only when it does not is it sent
            ' through the parser, and an aborted parse writes the input to the trace folder and
            ' returns False.
            Dim myxml As New BExXMLServices.BExXMLDoc
            myxml.LoadXml(oStringOrig)
            parsedString = oStringOrig
        Catch cEx As Exception
            Dim res As ParseResults = ParseAndAnalyseSAT(oMyTemplate.TechName, oStringOrig, parsedString)
            If res = ParseResults.cparsefail_abort Then
                SetBad()
                BExFileServices.StringToFile(foldername + "_FATAL_PARSE_ERROR_INPUT.html", oStringOrig)
                Log.Debug.Fail("$Orig STring corrpupted")
                Return False
            End If
        End Try

        If LoadTemplateFromParsedString(parsedString, foldername, False) Then
            ' The revert is stored as its own undo step, and the template change is then announced
            ' with the same self-caused flag that RTFToUpdatedTemplate uses.
            oMyTemplate.StoreStep( _
                                 UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                 wadconst.WADUndoCodes.eUDPRE, _
                                 wadconst.WADR3Text.WADText("U13", "RTF To Updated Template Revert")) _
                                 )
            oTemplateChangedEventCausedByMe = True
            MyTemplate.RaiseEventTemplateChanged()
            oTemplateChangedEventCausedByMe = False
            SetNice()
            ' Re-rendering also resets oStringOrig and RevertHTML and clears IsEdited.
            setRTFfromTemplate()
            Return True
        Else
            'Message Shown in LoadTemmplateFromParseString
            Return False
        End If
    End Function
    ''' <summary>
    ''' The indented XML text, with characters passed through UCChars2UCEntities, as
    ''' setRTFfromTemplate or SetRTFfromTemplate2xxx last set it.
    ''' </summary>
    Public Property RevertHTML() As String
        Get
            Return oRevertHTML
        End Get
        Set(ByVal Value As String)
            oRevertHTML = Value
        End Set
    End Property

    Protected oRevertHTML As String
    Friend Sub setRTFfromTemplate()

        '-----------------------------------------------------------------------------
        ' This one takes the template this view is registered with and updates the
        ' representation in the view with all the recent changes acomplished in any
        ' of the other views.
        '-----------------------------------------------------------------------------
        Log.Push("ctlRTFEdit: Update")
        Log.Push("$ : Set Navigator ...")
        ' The navigator always gets the full template XML, even when the editor shows the compact
        ' representation.
        ctlNavigator.SetDocument(oMyTemplate.XML)

        Log.Push("$ : DeCompact ...")
        Dim oXMLHTML As bi.et.common.BExXMLServices.BExXMLDoc
        Dim xString As String
        ' we need this string to get it compared to the result
        ' of the RTF-Retransformation of the xml. They should be identical!
        If bi.et.wad.wadconst.PubSettings.AppSettings.CompactDisplay Then
            ' With CompactDisplay on, the editor and oStringOrig both use the compact
            ' representation; otherwise both use the template's own XML. The two always stay in
            ' step.
            oXMLHTML = oMyTemplate.CompactRepresentation
            oStringOrig = oXMLHTML.ToIndentString
        Else
            oStringOrig = oMyTemplate.XML.ToIndentString
            oXMLHTML = oMyTemplate.XML
        End If
        Log.Push("$ : Set ColoredText ...")

        ' The guard keeps this load from marking the template edited or invalid through the
        ' TextChanged handlers.
        mSetRTFTextByMe = True
        ocxRTFHTML.SetXMLDocColoredText(oXMLHTML)
        mSetRTFTextByMe = False

        Dim foldername As String = GetUniqueTraceDir("SetRTFEdit")
        Log.Push("UCChars 2UC for Revert ...")
        ' RevertHTML holds the same document as indented text, with characters converted by
        ' UCChars2UCEntities.
        RevertHTML = wadconst.WADHTMLEntities.UCChars2UCEntities(oXMLHTML.ToIndentString)

        ' The fallback runs only when RevertHTML is not empty, the template is not new, and
        ' AssureRTFTextEquivalent reports a mismatch. It then writes both texts to the trace
        ' folder and replaces the colored text with the plain indented XML.
        If RevertHTML IsNot Nothing AndAlso RevertHTML.Length > 0 AndAlso _
                                       Not AssureRTFTextEquivalent(ocxRTFHTML.Text, RevertHTML, foldername) AndAlso Not oMyTemplate.IsNew Then
            Log.Push("$setRTF Failed!")
            'Template fault
            BExTrace.StringToFile(foldername + "actual.txt", RevertHTML)
            BExTrace.StringToFile(foldername + "inctrl.txt", ocxRTFHTML.Text)

            Log.Trace.Fail("RTF text load failed ! (Trace in " + foldername + " ) ,you may continue by pressing IGNORE ")

            mSetRTFTextByMe = True
            ocxRTFHTML.Text = oMyTemplate.XML.ToIndentString
            mSetRTFTextByMe = False
        End If
        ' After a fresh render the editor matches the template, so any edited flag set earlier is
        ' cleared.
        oMyTemplate.IsEdited = False
        Log.Push("SetRTFfromTemplate end")
    End Sub

    ''' <summary>
    ''' A second way to render: the XML is transformed by the Template2RTF rule into RTF markup and
    ''' assigned as Rtf, and each stage is written to a trace folder. Like setRTFfromTemplate, it
    ''' falls back to plain indented XML when the comparison fails.
    ''' </summary>
    Friend Sub SetRTFfromTemplate2xxx()

        '-----------------------------------------------------------------------------
        ' This one takes the template this view is registered with and updates the
        ' representation in the view with all the recent changes acomplished in any
        ' of the other views.
        '-----------------------------------------------------------------------------
        Log.Push("ctlRTFEdit: Update")
        ctlNavigator.SetDocument(oMyTemplate.XML)
        Dim oXMLHTML As bi.et.common.BExXMLServices.BExXMLDoc
        Dim xString As String

        ' we need this string to get it compared to the result
        ' of the RTF-Retransformation of the xml. They should be identical!
        If bi.et.wad.wadconst.PubSettings.AppSettings.CompactDisplay Then

            oXMLHTML = oMyTemplate.CompactRepresentation
            oStringOrig = oXMLHTML.ToIndentString
        Else
            oStringOrig = oMyTemplate.XML.ToIndentString
            oXMLHTML = oMyTemplate.XML

        End If

        xString = oXMLHTML.TransformByRuleNONXML(wadconst.rules.Template2RTF).ToString
        xString = wadconst.WADHTMLEntities.UCChars2UCEntities(xString)

        Dim foldername As String = GetUniqueTraceDir("SetRTFEdit")
        BExTrace.StringToFile(foldername + "actual.rtf", xString)

        ' Null characters are removed from the markup before it is given to the control as Rtf.
        AssureNonNull(xString, foldername, "RTF String")
        mSetRTFTextByMe = True
        ocxRTFHTML.Rtf = xString

        mSetRTFTextByMe = False
        ' save visually correct transformed (org) RTF Rep

        BExTrace.StringToFile(foldername + "inctrl.rtf", ocxRTFHTML.Rtf)

        RevertHTML = oXMLHTML.ToIndentString
        RevertHTML = wadconst.WADHTMLEntities.UCChars2UCEntities(RevertHTML)

        BExTrace.StringToFile(foldername + "actual.txt", RevertHTML)

        BExTrace.StringToFile(foldername + "inctrl.txt", ocxRTFHTML.Text)


        If RevertHTML IsNot Nothing AndAlso RevertHTML.Length > 0 AndAlso _
                    Not AssureRTFTextEquivalent(ocxRTFHTML.Text, RevertHTML, foldername) Then
            ' WITHOUT tab must be eq
            'Template fault
            Log.Debug.Fail("RTF text load failed ! (Trace in " + foldername + " ) ,you may continue by pressing IGNORE ")

            mSetRTFTextByMe = True
            ocxRTFHTML.Text = oMyTemplate.XML.ToIndentString
            mSetRTFTextByMe = False
        End If
        oMyTemplate.IsEdited = False
    End Sub

    Private Shared Function AssureRTFTextEquivalent(ByVal iStr1 As String, _
    ByVal iStr2 As String, _
    Optional ByVal iTracefolder As String = "none") As Boolean

        If Not BExTrace.TrcApp.TraceVerbose Then Return True

        Return True

    End Function

    ''' <summary>
    ''' Compares two texts after every run of whitespace has been deleted. For example, '&lt;a&gt;'
    ''' + newline + '  &lt;b/&gt;' and '&lt;a&gt;&lt;b/&gt;' both become '&lt;a&gt;&lt;b/&gt;' and
    ''' count as equal. Both stripped strings are written to the trace folder first.
    ''' </summary>
    Private Function AssureTextEquivalentButWhitespace(ByVal iStr1 As String, _
    ByVal iStr2 As String, _
    Optional ByVal iTracefolder As String = "none") As Boolean

        iStr1 = System.Text.RegularExpressions.Regex.Replace(iStr1, "\s+", "")
        iStr2 = System.Text.RegularExpressions.Regex.Replace(iStr2, "\s+", "")

        BExTrace.StringToFile(iTracefolder + "inctrlshort.txt", iStr1)
        BExTrace.StringToFile(iTracefolder + "actualshort.txt", iStr2)


        If iStr1 <> iStr2 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Removes null characters from cString in place, through ByRef, and logs a debug failure that
    ''' names iComment and the trace folder if any were found.
    ''' </summary>
    Public Shared Sub AssureNonNull(ByRef cString As String, _
    ByVal iTraceFolder As String, _
    ByVal iComment As String)

        Dim i As Int32 = cString.Length - 1
        Dim j As Int32 = -1

        ' Walks from the end toward the start, so removing a character does not shift the
        ' positions still to be checked. j keeps the last removal position, and -1 means nothing
        ' was removed.
        Do While i > 0
            If cString.Chars(i) = Chr(0) Then
                cString = cString.Remove(i, 1)
                j = i
            End If
            i = i - 1
        Loop

        If j <> -1 Then
            Log.Debug.Fail("In " + iComment + " String contains at least one bad ( 0 ) character, see " + (iTraceFolder))
        End If
    End Sub

    Private Sub ocxRTFEdit_TextChanged( _
    ByVal e As System.Object, _
    ByVal args As System.EventArgs) _
    Handles ocxRTFHTML.TextChanged
        '-----------------------------------------------------------------------------
        ' On selecting the text in the TextBox change the navigator accordingly
        ' This behaviour is implemented by the TextBefore change event. 
        '-----------------------------------------------------------------------------
        If mSetRTFTextByMe Then
            Return
        End If
        ' User edits mark the template's XML state invalid and the template edited.
        ' ocxRTF_TextChange handles the same event and also sets IsModified.
        If Not Me.oMyTemplate Is Nothing Then
            Me.oMyTemplate.SetTemplateStateXMLInvalid()
            oMyTemplate.IsEdited = True
        End If
    End Sub

    '-----------------------------------------------------------------------------
    ' Edits a special context (e.g. an instruction or a genericAction ...)
    ' in this virtual machine.
    '-----------------------------------------------------------------------------
    Private Sub ocxRTFEdit_DoubleClick( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles ocxRTFHTML.DoubleClick

        ' A double click runs the same check as the Verify menu entry.
        Me.RTFEditVerify()
    End Sub

    ''' <summary>
    ''' Mono's RichTextBox can leave its caret past the end of its line (after a click right at
    ''' the end of a line's text, or Up or Down onto it); Return, a typed character or a paste there
    ''' throws inside the control and ends the program. Put anew from its character index, such a caret
    ''' lands in a later line past that line's start: it goes back to the end of its own line,
    ''' where it is shown. A caret within its line stays at its place.
    ''' </summary>
    Private Sub KeepCaretInItsLine()
        ' Selections are left unchanged; only a bare caret is moved.
        If ocxRTFHTML.SelectionLength > 0 Then Return
        Dim lLineStart As Int32 = ocxRTFHTML.GetFirstCharIndexOfCurrentLine()
        Dim lAt As Int32 = ocxRTFHTML.SelectionStart
        ocxRTFHTML.Select(lAt, 0)
        Dim lLaterLineStart As Int32 = ocxRTFHTML.GetFirstCharIndexOfCurrentLine()
        If lLaterLineStart > lLineStart AndAlso lLaterLineStart < lAt Then
            ' The end of its line: before its line break.
            If ocxRTFHTML.Text.Chars(lLaterLineStart - 1) = vbLf Then lLaterLineStart -= 1
            ocxRTFHTML.Select(lLaterLineStart, 0)
        End If
    End Sub

    Private Sub ctlRTFEdit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ocxRTFHTML.KeyPress
        ' Only printable characters need the caret fix. Return and paste are handled in KeyDown
        ' before the control acts on them.
        If Not Char.IsControl(eventArgs.KeyChar) Then KeepCaretInItsLine()
    End Sub

    Private Sub ctlRTFEdit_KeyDown( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.Windows.Forms.KeyEventArgs) _
    Handles ocxRTFHTML.KeyDown

        ' Return, Ctrl+V and Shift+Insert move the caret back into its line before the control
        ' inserts anything.
        If eventArgs.KeyCode = Keys.Return OrElse eventArgs.KeyData = (Keys.Control Or Keys.V) OrElse eventArgs.KeyData = (Keys.Shift Or Keys.Insert) Then KeepCaretInItsLine()

        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then

            ' The topic identifier is passed to the help service as it is.
            wadbackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
            eventArgs.Handled = True

        ElseIf GlobalConst.KeyShortCuts.cRedo.isKey(eventArgs) Then

            If ocxRTFHTML.CanRedo Then
                ' The shortcut is marked handled even when there is nothing to redo, so the key
                ' never reaches the control.
                ocxRTFHTML.Redo()
            End If
            eventArgs.Handled = True

        ElseIf GlobalConst.KeyShortCuts.cUndo.isKey(eventArgs) Then

            If ocxRTFHTML.CanUndo Then
                ocxRTFHTML.Undo()
            End If
            eventArgs.Handled = True

        Else
            ' The context under the cursor is tried as an HTML tag first and then as a metadata
            ' parameter. Whichever matches decides which documentation type is opened; if neither
            ' matches, the status bar says the token was not recognised.
            If GlobalConst.KeyShortCuts.cHelpBIParameters.isKey(eventArgs) Then

                If Me.mWADRTFCtxtMenu.IdentifyContext(True, wadrtfservices.WADTLContextMenu.EnumContextType.eHTML) Then
                    wadbackend.WADBackendServices.LaunchBIDocu(mWADRTFCtxtMenu.currentHTML.DetailedTagName, WADBackendServices.EnumHelpServiceType.hst3xhtml)
                ElseIf mWADRTFCtxtMenu.IdentifyContext(True, wadrtfservices.WADTLContextMenu.EnumContextType.eMDParam) Then
                    wadbackend.WADBackendServices.LaunchBIDocu(mWADRTFCtxtMenu.currentMDParam.DetailedTagName, WADBackendServices.EnumHelpServiceType.hstMDPARAM)
                Else
                    BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.esMessage, WADR3Text.WADText("307", "Token under cursor not recognized"))
                End If
                eventArgs.Handled = True
            End If
            ' The next and previous item shortcuts are checked on their own, after the
            ' parameter-help check, and move the navigator.
            If GlobalConst.KeyShortCuts.cNextItem.isKey(eventArgs) Then
                ctlNavigator.GoNext()
                eventArgs.Handled = True
            End If
            If GlobalConst.KeyShortCuts.cPreviousItem.isKey(eventArgs) Then
                ctlNavigator.GoPrev()
                eventArgs.Handled = True
            End If

        End If

    End Sub

    Private Sub ocxRTF_TextChange( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) _
    Handles ocxRTFHTML.TextChanged

        If mSetRTFTextByMe Then Return
        ' The template is marked both modified and edited for each user change; programmatic
        ' writes are skipped through mSetRTFTextByMe.
        MyTemplate.IsModified = True
        MyTemplate.IsEdited = True
    End Sub

    Private Sub ocxRTFHtml_MouseMoveEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ocxRTFHTML.MouseMove
    End Sub

    Private Sub ctlNavigator_NavigateTo(ByVal sender As Object, _
    ByVal iTagLocation As wadrtfservices.WADMDItemTextNavigator.WADMDItemTextNavigatorEventArgs) _
    Handles ctlNavigator.NavigateTo
        Dim result As wadrtfservices.WADTLSimpleParseToken = _
        wadrtfservices.WADTagLocator.PositionCursorOnTag(iTagLocation.TagLocation, ocxRTFHTML)
        iTagLocation.Found = Not result Is Nothing
        ocxRTFHTML.HideSelection = False

    End Sub


    Private Sub ocxRTFHtml_DragEnter( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles ocxRTFHTML.DragOver
        ' Both drag-enter and drag-over report Copy, so the editor shows that it accepts the drop.
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub ocxRTFHtml_DragOver( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles ocxRTFHTML.DragEnter

        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub ocxRTFHtml_DragDrop( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles ocxRTFHTML.DragDrop

        ' The drop handler only sets the effect on the event arguments.
        e.Effect = DragDropEffects.All
    End Sub
    Private Sub ActivateMe()
        Log.Push("Active Window: " + MyTemplate.TxtLG())
    End Sub
    ''' <summary>
    ''' Wraps ParseRTFEdit and discards its error document, which ParseRTFEdit has already stored
    ''' for the template through WebTemplateFactory. iAlternateThread is accepted but not passed on.
    ''' </summary>
    Private Function ParseAndAnalyseSAT( _
    ByVal iTemplateName As String, _
    ByVal iString As String, _
    ByRef eParsedString As String, _
    Optional ByVal iAlternateThread As Boolean = False) As ParseResults
        Dim r As ParseResults
        Dim dummy As bi.et.common.BExXMLServices.BExXMLDoc
        Dim parsed As String
        r = CType(ParseRTFEdit(iString, parsed, iTemplateName, dummy), ParseResults)
        eParsedString = parsed
        Return r

    End Function


    Public Shared Function ParseRTFEdit(ByVal iInputForParser As String, _
    ByRef eParsedString As String, ByVal iTemplateName As String, _
    ByRef eErrorsHTML As BExXMLServices.BExXMLDoc) As Int32

        ' The caller always receives a new document object; ParseItRTF fills this same object when
        ' parsing runs.
        eErrorsHTML = New BExXMLServices.BExXMLDoc

        ' The bip:, bii: and bic: tag prefixes are folded into bi: before parsing, so '<bip:param'
        ' becomes '<bi:param' and '</bic:x' becomes '</bi:x'.
        iInputForParser = iInputForParser.Replace("<bip:", "<bi:")
        iInputForParser = iInputForParser.Replace("</bip:", "</bi:")

        iInputForParser = iInputForParser.Replace("<bii:", "<bi:")
        iInputForParser = iInputForParser.Replace("</bii:", "</bi:")

        iInputForParser = iInputForParser.Replace("<bic:", "<bi:")
        iInputForParser = iInputForParser.Replace("</bic:", "</bi:")

        Dim parseresult As ParseResults
        Dim errxml As BExXMLServices.BExXMLDoc = eErrorsHTML
        Dim parsedString As String = ""
        Dim foldername As String = GetUniqueTraceDir("RTFEdit")

        If bi.et.common.BExTrace.TrcApp.TraceVerbose Then
            BExFileServices.StringToFile(foldername + "inputHTML.html", iInputForParser)
        End If
        'ToString will not concat empty, it seems.
        If iInputForParser = String.Empty Then
            ' Empty input aborts without calling the parser and records the '<noerr/>' document as
            ' the error result.
            parseresult = ParseResults.cparsefail_abort
            errxml = New BExXMLServices.BExXMLDoc
            errxml.LoadXml("<noerr/>")
        Else
            parseresult = ParseItRTF(iTemplateName, iInputForParser, parsedString, errxml)
        End If

        If bi.et.common.BExTrace.TrcApp.TraceVerbose Then
            errxml.ToFile(foldername + "Errors.xml", True)
        End If

        ' The error document is stored for the template whatever the result, so the error views
        ' always reflect this parse.
        pageobjects.WebTemplateFactory.SetParseResultForTemplateAT(iTemplateName, errxml)

        ' Parsed text is handed back only for results up to cparsefail_noktx in enum order; worse
        ' results leave eParsedString empty.
        eParsedString = ""
        If parseresult <= ParseResults.cparsefail_noktx Then

            eParsedString = parsedString

            If bi.et.common.BExTrace.TrcApp.TraceVerbose Then
                BExFileServices.StringToFile(foldername + "output.xhtml", eParsedString)
            End If

            If bi.et.common.BExTrace.TrcApp.TraceVerbose Then
                'Parsed STring oK (at least >1), try loading ist
                Dim testx As New BExXMLServices.BExXMLDoc
                Try
                    pageobjects.WebTemplate.LoadXMLForcingNamespaces(testx, eParsedString, pageobjects.WebNamespaces.Namespaces)
                    Log.Push("$ctlParseErrors.vb:ParseAndAnalyse:233$ Trial Parsing of RTFEditResult successfull")
                Catch cex As Exception
                    parseresult = ParseResults.cparsefail_abort
                    Log.Push("$ctlParseErrors.vb:ParseAndAnalyse:235$ Parsing String Failed")
                    Log.Debug.Exception("$Error loading parsed string:", cex)

                    BExFileServices.StringToFile(foldername + "FailedXML_ParseInput.txt", iInputForParser)
                    BExFileServices.StringToFile(foldername + "FailedNonXMLOutput.xml", eParsedString)
                    BExFileServices.StringToFile(foldername + "xmlloadexception.txt", cex.Message)

                    If BExTrace.TrcApp.TraceVerbose Then
                        BExTrace.Write("--------------------------" + vbLf)
                        BExTrace.WriteLineNumber(eParsedString, TraceLevel.Info)
                        BExTrace.Write("--------------------------" + vbLf)
                        BExTrace.Write("STring is: >>" + vbLf)
                        BExTrace.Write(eParsedString + vbLf + "<< Parsed STring" + vbLf)
                    End If
                    If (BExTrace.TrcApp.TraceVerbose) Then Log.Debug.Exception(cex, "$Error")
                    ' Under batch info tracing the exception is thrown on to the caller instead of
                    ' being absorbed.
                    If (BExTrace.TrcBatch.TraceInfo) Then Throw (cex)

                End Try

                BExFileServices.StringToFile(foldername + "xmlloadexception.txtres", eParsedString)
            End If

        End If

        Return parseresult

    End Function

    ''' <summary>
    ''' Given to the parser configuration as its text lookup, so parser messages come from the BW
    ''' message pool with the supplied default text.
    ''' </summary>
    Public Shared Function textService(ByVal iMsgClass As String, _
                                         ByVal iKey As String, _
                                         ByVal iDefault As String) As String

        Return Communication.BExTextPool.BWMessage(iMsgClass, iKey, iDefault)

    End Function

    Private Shared Function ParseItRTF(ByVal templatename As String, _
                                    ByVal iInput As String, _
                                    ByRef iOutput As String, _
                                    ByVal errxml As BExXMLServices.BExXMLDoc) As ParseResults

        ' A new parser and a new configuration are built for each call, so no settings carry over
        ' between parses.
        Dim myparser As New BISPParseMain
        Dim myConfig As New bispparse.Config
        myConfig.mDelegGetText = AddressOf textService


        myConfig.RetainAttributeCasing = True
        myConfig.RetainTagCasing = True
        myConfig.KeepAttributeCasing = True     'Is not needed/effective here , since the tags ARE recognized
        myConfig.KeepTagCasing = True           '  " (atm);
        myConfig.FixKnownAttributeCasing = True 'HTML 4.0
        myConfig.FixKnownTagCasing = True       'HTML 4.0
        ' will maintain tag casing, known as ...

        myConfig.TidyMark = False
        myConfig.xHTML = True
        myConfig.ImgNotInline = True

        myConfig.SpaceGTIndicatesEmpty = False

        ' The Next two don't work but are not mandatory, since we switch back to the SAP header/Doctype
        myConfig.SAPDiscardDocTypeNodes = True

        'the error/warning xml's are defined and their formats are set up in the config file AND in bisp.dtd
        'Since no / invalid ?! suppress warning makes no sense.
        'therefore, we better iformat the user that the uoptimized pages are not optimizally parsed
        myConfig.SuppressKnownCustomTagWarning = True

        myConfig.CheckPrefixTags = True

        ' Tags with these prefixes are registered as custom tags of the empty type. Together with
        ' SuppressKnownCustomTagWarning, they are then known custom tags for the parser.
        myConfig.CustomTags.Add(New Config.CustomTag(TagTypes.empty, "B:*"))
        myConfig.CustomTags.Add(New Config.CustomTag(TagTypes.empty, "bi:*"))
        myConfig.CustomTags.Add(New Config.CustomTag(TagTypes.empty, "jsp:*"))
        myConfig.CustomTags.Add(New Config.CustomTag(TagTypes.empty, "cc:*"))
        myConfig.CustomTags.Add(New Config.CustomTag(TagTypes.empty, "cm:*"))

        ' The input is cleaned before parsing, and the output is later cleaned with the matching
        ' CleanseParseOutput.
        iInput = wadconst.WADHTMLEntities.CleanseParseInputRTF(iInput)

        Dim myInput As IO.TextReader = New IO.StringReader(iInput)

        Dim myOutput As IO.TextWriter = New IO.StringWriter
        ' every call of Main resets config, therefore load config file inside Main
        Dim erlist As IO.TextWriter
        Dim result As Int32
        Try
            result = myparser.Main(templatename, _
                        myInput, myOutput, _
                        erlist, myConfig)
            ' The writer is a StringWriter, so after Main returns its builder holds the complete
            ' output.
            iOutput = CType(myOutput, IO.StringWriter).GetStringBuilder.ToString
            iOutput = wadconst.WADHTMLEntities.CleanseParseOutput(iOutput)
            Dim xerr As Xml.XmlTextWriter = New Xml.XmlTextWriter(New IO.StringWriter)

            ' errxml is the caller's document object; reloading its content from the
            ' configuration's error XML is how the errors reach ParseRTFEdit.
            errxml.LoadXml(myConfig.errxml.InnerXml)
        Catch cex As Exception
            Log.Push(Log.Level.error, "Parser Exception, probably due to wrong XML input -> reporting Error", Nothing)

            ' After an exception the result is set to 2, and iOutput and errxml keep whatever they
            ' held before.
            result = 2
        End Try
        Return CType(result, ParseResults)

    End Function
#End Region

#Region "Accellerators / MenuEchos"
    '-----------------------------------------------------------------------------v
    Private Sub mWADRTFCtxtMenu_HTMLRequest(ByVal sender As Object, ByVal e As WADTLContextMenu.WADTLContextMenuClickedEventArgs) Handles mWADRTFCtxtMenu.HTMLRequested
        ' The 'where' request opens the HTML documentation for the tag the context menu
        ' identified; a failed launch shows a warning in the status bar.
        Select Case e.EventType
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.ewhat
                Log.Trace.Fail("NIY")
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.ewhere
                If Not wadbackend.WADBackendServices.LaunchBIDocu(mWADRTFCtxtMenu.currentHTML.DetailedTagName, WADBackendServices.EnumHelpServiceType.hst3xhtml) Then
                    BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.esWarning, WADR3Text.WADText("308", "HTML-Documentation not configured "))
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Handles requests for a metadata item: its documentation, or editing it in a dialog and
    ''' writing the result back into the text.
    ''' </summary>
    Private Sub mWADRTFCtxtMenu_ItemRequest(ByVal sender As Object, ByVal e As WADTLContextMenu.WADTLContextMenuClickedEventArgs) Handles mWADRTFCtxtMenu.ItemRequested
        Select Case e.EventType
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.ewhat
                Log.Trace.Fail("NIY")
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.ewhere
                If Not wadbackend.WADBackendServices.LaunchBIDocu(mWADRTFCtxtMenu.currentMDItem.DetailedTagName, WADBackendServices.EnumHelpServiceType.hstMDITEM) Then
                    BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.esWarning, WADR3Text.WADText("309", "BI-Offline-Documentation not configured"))
                End If
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.eedit
                ' The dialog result is checked against the markers '%NP%' and '%NV%' before it is
                ' used as item text.
                Dim newMDItemString As String = wad.man.WADsTextualMDItemEditing.EditMItem(MyTemplate, mWADRTFCtxtMenu.currentMDItemString)
                If newMDItemString = "%NP%" Then
                    BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.esWarning, WADR3Text.WADText("927", "Cannot edit object in dialog because content is not well-formed."))
                    Return
                End If
                If newMDItemString = "%NV%" Then
                    'not valid anymore
                    Return
                End If
                ' A string starting with "<" replaces the item's text. An empty string deletes
                ' it. The text is snapshotted before and after the edit, and RTFRectify then
                ' reparses and pretty-prints it.
                If newMDItemString.StartsWith("<") OrElse newMDItemString = String.Empty Then
                    ' we need to know if we are dealing with a parameter or an instruction
                    MyTemplate.StoreStep( _
                                    UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                    wadconst.WADUndoCodes.eUDChange, _
                                    wadconst.WADR3Text.WADText("U12", "Pre Edit via CtxtMenu &1 ", mWADRTFCtxtMenu.currentMDItem.DetailedTagName)) _
                                    )
                    ' The item's range as the menu found it in the text: Mono's SelectionLength
                    ' counts each line break in it twice.
                    Dim selStart As Int32 = mWADRTFCtxtMenu.currentMDItem.Start
                    ' The removal uses the length of the item text as the menu captured it, not
                    ' the control's selection length.
                    ocxRTFHTML.TextManip.Remove(selStart, mWADRTFCtxtMenu.currentMDItemString.Length)
                    If newMDItemString <> String.Empty Then
                        ocxRTFHTML.TextManip.Insert(selStart, newMDItemString)
                    End If
                    MyTemplate.StoreStep( _
                                    UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                    wadconst.WADUndoCodes.eUDChange, _
                                    wadconst.WADR3Text.WADText("U11", "Post Edit via CtxtMenu &1", mWADRTFCtxtMenu.currentMDItem.DetailedTagName)) _
                                    )
                    ' Rectify reparses the edited text, reloads the template and re-renders it, so
                    ' the replacement is checked and reformatted at once.
                    RTFRectify()
                End If
        End Select
    End Sub
    Private Sub mWADRTFCtxtMenu_InsertCommandRequest(ByVal sender As Object, ByVal e As WADTLContextMenu.WADTLContextMenuClickedEventArgs) Handles mWADRTFCtxtMenu.NewCommandRequested
        ' An empty result means the user cancelled, so nothing changes.
        Dim newMDItemString As String = wad.man.WADsTextualMDItemEditing.EditNewCommand(MyTemplate, WADWindowController.MainForm)

        If newMDItemString = String.Empty Then
            'User Cancelled
            Return
        End If

        If newMDItemString = "%NP%" Then
            BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.esWarning, WADR3Text.WADText("312", "Cannot edit object in dialog, as content is not well-formed."))
            Return
        End If
        If newMDItemString = "%NV%" Then
            'not valid anymore, user cancelled ?
            Return
        End If
        ' Only a result starting with '<' is inserted; anything else is dropped without a message.
        If newMDItemString.StartsWith("<") Then
            MyTemplate.StoreStep( _
                                         UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                         wadconst.WADUndoCodes.eUDChange, _
                                         wadconst.WADR3Text.WADText("U10", "Pre insert Command via CtxtMenu &1 ", newMDItemString.Substring(0, Math.Min(newMDItemString.Length, 30)))) _
                                         )
            Dim selStart As Int32 = ocxRTFHTML.SelectionStart
            Log.Trace.Assert(ocxRTFHTML.Text.Substring(ocxRTFHTML.SelectionStart).ToLower.StartsWith("<bi:instruction") OrElse _
            ocxRTFHTML.Text.Substring(ocxRTFHTML.SelectionStart).ToLower.StartsWith("<bi:param"))
            ' we need to know if we are dealing with a parameter or an instruction
            If ocxRTFHTML.Text.Substring(ocxRTFHTML.SelectionStart).ToLower.StartsWith("<bi:param") Then
                ' The command goes right after the '>' that closes the opening tag at the caret.
                ' For example, with '<bi:param name="X">' starting at 100, the '>' is at 118 and
                ' the insert happens at 119.
                Dim tagend As Int32 = ocxRTFHTML.Text.IndexOf(">", ocxRTFHTML.SelectionStart)
                Dim insertPos As Int32 = tagend + 1
                ocxRTFHTML.TextManip.Insert(insertPos, newMDItemString)

            ElseIf ocxRTFHTML.Text.Substring(ocxRTFHTML.SelectionStart).ToLower.StartsWith("<bi:instruction") Then
                Dim tagend As Int32 = ocxRTFHTML.Text.IndexOf(">", ocxRTFHTML.SelectionStart)
                Dim insertPos As Int32 = tagend + 1
                ocxRTFHTML.TextManip.Insert(insertPos, newMDItemString)
            Else
                ' When the caret is on neither tag, the command is inserted at the caret and a
                ' trace failure is logged.
                Log.Trace.Fail("not expected. inserting on selection start.")
                ocxRTFHTML.TextManip.Insert(selStart, newMDItemString)
            End If

            ' Unlike the item edit, no post-insert snapshot is taken; RTFRectify stores its own
            ' snapshot before reparsing.
            RTFRectify()
        End If
    End Sub
    Private Sub mWADRTFCtxtMenu_ParamRequest(ByVal sender As Object, ByVal e As WADTLContextMenu.WADTLContextMenuClickedEventArgs) Handles mWADRTFCtxtMenu.ParamRequested
        Select Case e.EventType
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.ewhat
                Log.Trace.Fail("NIY")
            Case WADTLContextMenu.WADTLContextMenuClickedEventArgs.EnumEventType.ewhere
                ' Opens the parameter documentation for the parameter under the context menu; a
                ' failed launch shows a warning in the status bar.
                If Not wadbackend.WADBackendServices.LaunchBIDocu(mWADRTFCtxtMenu.currentMDParam.DetailedTagName, WADBackendServices.EnumHelpServiceType.hstMDPARAM) Then
                    BExSBMgr.SetStatusBar(BExSBMsg.EnumBEXSBState.esWarning, WADR3Text.WADText("309", "BI-Offline-Documentation not configured"))
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Replaces the selection, or inserts at the caret, with the given text, then selects what was
    ''' inserted. Undo snapshots are taken before and after.
    ''' </summary>
    Friend Sub insertAtCursor(ByVal iInsertion As wadconst.WADTextInsertion)


        MyTemplate.StoreStep( _
                                        UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                        wadconst.WADUndoCodes.eUDChange, _
                                        wadconst.WADR3Text.WADText("U09", "Pre Insertion of &1", iInsertion.InsertionString)) _
                                        )

        ' The start is read before the removal, because removing the selection moves the caret to
        ' that start anyway.
        Dim oldCursorposition As Int32 = ocxRTFHTML.SelectionStart
        If ocxRTFHTML.SelectionLength > 0 Then
            ocxRTFHTML.TextManip.Remove(ocxRTFHTML.SelectionStart, ocxRTFHTML.SelectionLength)
        End If
        ocxRTFHTML.TextManip.Insert(oldCursorposition, iInsertion.InsertionString)

        'Caution: SelectionLength may be altered during manipulation, so always reread it
        ' Therefore, we read off end, then set start, then set length
        Dim newcursorposition As Int32 = ocxRTFHTML.SelectionStart

        ' The start is set first and the length afterwards, because setting SelectionStart can
        ' change SelectionLength.
        ocxRTFHTML.SelectionStart = oldCursorposition
        ' Capital note: The selectionlength must be adjusted for lineBreaks

        ocxRTFHTML.SelectionLength = (newcursorposition - oldCursorposition) _
            - (iInsertion.InsertionString.Split(Chr(13)).Length - 1)

        ' The post-insertion snapshot captures the template after the inserted text and its
        ' selection are in place.
        MyTemplate.StoreStep( _
                                        UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                        wadconst.WADUndoCodes.eUDChange, _
                                        wadconst.WADR3Text.WADText("U08", "Post Insertion &1", iInsertion.InsertionString)) _
                                        )
    End Sub

    '-----------------------------------------------------------------------------

    Friend mCheckDIffFirst_checked As Boolean = False

#End Region

#Region "editing delegations to Menu"

    ''' <summary>
    ''' Guards against adding the shared menu handlers twice. Close removes them again.
    ''' </summary>
    Private mMenuEventsRegistered As Boolean = False

    ''' <summary>
    ''' The menu echo events are raised for every open view, so each handler first checks
    ''' IAmEventTarget to act only in the active one.
    ''' </summary>
    Private Sub RegisterMenuEchoEvents()
        If mMenuEventsRegistered Then
            Return
        End If
        mMenuEventsRegistered = True


        AddHandler WADEchoKeyBoardMenu.Copy, AddressOf Me.OnMenuEvents_Copy
        AddHandler WADEchoKeyBoardMenu.Cut, AddressOf Me.OnMenuEvents_Cut
        AddHandler WADEchoKeyBoardMenu.Delete, AddressOf Me.OnMenuEvents_Delete
        AddHandler WADEchoKeyBoardMenu.Paste, AddressOf Me.OnMenuEvents_Paste
        AddHandler WADEchoKeyBoardMenu.Undo, AddressOf Me.OnMenuEvents_Undo
        AddHandler WADEchoKeyBoardMenu.Redo, AddressOf Me.OnMenuEvents_Redo

        AddHandler WADEchoKeyBoardMenu.RTFVerify, AddressOf Me.OnMenuEvents_RTFVerify
        AddHandler WADEchoKeyBoardMenu.RTFRectifyPrettyPrint, AddressOf Me.OnMenuEvents_RTFRectifyPrettyPrint
    End Sub

    Private mClosed As Boolean = False

    Public Overrides Sub Close()
        ' Set before anything else, so GetATResult returns False from the moment closing starts.
        mClosed = True

        MyBase.Close()

        RemoveHandler WADEchoKeyBoardMenu.Copy, AddressOf Me.OnMenuEvents_Copy
        RemoveHandler WADEchoKeyBoardMenu.Cut, AddressOf Me.OnMenuEvents_Cut
        RemoveHandler WADEchoKeyBoardMenu.Delete, AddressOf Me.OnMenuEvents_Delete
        RemoveHandler WADEchoKeyBoardMenu.Paste, AddressOf Me.OnMenuEvents_Paste
        RemoveHandler WADEchoKeyBoardMenu.Undo, AddressOf Me.OnMenuEvents_Undo
        RemoveHandler WADEchoKeyBoardMenu.Redo, AddressOf Me.OnMenuEvents_Redo

        RemoveHandler WADEchoKeyBoardMenu.RTFVerify, AddressOf Me.OnMenuEvents_RTFVerify
        RemoveHandler WADEchoKeyBoardMenu.RTFRectifyPrettyPrint, AddressOf Me.OnMenuEvents_RTFRectifyPrettyPrint
    End Sub

    ''' <summary>
    ''' Also requires that the event's template is this view's template, for the template-specific
    ''' Verify and Rectify events.
    ''' </summary>
    Private Function IAmEventTarget(ByVal iTMPL As pageobjects.WebTemplate) As Boolean


        If (IAmEventTarget() AndAlso (MyTemplate Is iTMPL)) Then Return True

        Return False

    End Function

    ''' <summary>
    ''' True only when this view's form is the active MDI child of its container, the container's
    ''' active control has the same name as that form, and the editor is visible.
    ''' </summary>
    Private Function IAmEventTarget() As Boolean

        If Me.ParentForm Is Nothing Then Return False
        If Me.ParentForm.ParentForm Is Nothing Then Return False
        If (ParentForm.ParentForm.ActiveControl Is Nothing OrElse ParentForm.ParentForm.ActiveControl.Name <> ParentForm.Name) Then Return False
        If (ParentForm.ParentForm.ActiveMdiChild IsNot ParentForm) Then Return False
        Log.Debug.Assert(ocxRTFHTML IsNot Nothing, "No information provided")
        If (ocxRTFHTML.Visible) Then Return True

        Return False

    End Function

    Private Sub OnMenuEvents_Cut()
        If Not IAmEventTarget() Then Return
        ocxRTFHTML.ExecuteCut()
    End Sub

    Private Sub OnMenuEvents_Copy()
        If Not IAmEventTarget() Then Return
        ocxRTFHTML.ExecuteCopy()
    End Sub

    Private Sub OnMenuEvents_Paste()
        If Not IAmEventTarget() Then Return
        ' A menu paste gets the same caret fix as Ctrl+V in KeyDown.
        KeepCaretInItsLine()
        ocxRTFHTML.ExecutePaste()
    End Sub

    Private Sub OnMenuEvents_Delete()
        If Not IAmEventTarget() Then Return
        ocxRTFHTML.ExecuteDelete()
    End Sub

    Private Sub OnMenuEvents_Redo(ByVal ex As System.Windows.Forms.KeyPressEventArgs)
        If Not IAmEventTarget() Then Return
        If ocxRTFHTML.CanRedo Then
            ocxRTFHTML.Redo()
            ' Handled is set only when a redo was actually done; the undo handler below does the
            ' same.
            ex.Handled = True
        End If
    End Sub

    Private Sub OnMenuEvents_Undo(ByVal ex As System.Windows.Forms.KeyPressEventArgs)
        If Not IAmEventTarget() Then Return
        If ocxRTFHTML.CanUndo Then
            ocxRTFHTML.Undo()
            ex.Handled = True
        End If
    End Sub

    Private Sub OnMenuEvents_RTFRectifyPrettyPrint(ByVal iTmpl As WebTemplate)
        If Not IAmEventTarget(iTmpl) Then Return
        RTFRectify()
    End Sub

    Private Sub OnMenuEvents_RTFVerify(ByVal iTmpl As WebTemplate)
        If Not IAmEventTarget(iTmpl) Then Return
        RTFEditVerify()
    End Sub

    ''' <summary>
    ''' Reparses and pretty-prints the editor text through the template. A snapshot of the
    ''' unrectified text is stored first, so the reformat can be undone.
    ''' </summary>
    Private Function RTFRectify() As Boolean
        Try

            BExSBMgr.StartBusy("WAD")

            oMyTemplate.StoreStep( _
                                    UDController.MakeNewSnapshot(Me.oMyTemplate, _
                                    8, _
                                    wadconst.WADR3Text.WADText("U15", "Text Prior Rectification")))


            ' No snapshot is requested for the conversion itself, and the frame warnings are
            ' shown. On success the editor is re-rendered from the template; on failure the text
            ' stays as typed.
            If RTFToUpdatedTemplate(False, True) Then
                setRTFfromTemplate()
            End If

            BExSBMgr.StopBusy("WAD")
        Catch ex As Exception
            Log.Trace.Exception(ex)
            BExSBMgr.StopBusy("WAD")
        End Try
    End Function

#End Region


End Class
