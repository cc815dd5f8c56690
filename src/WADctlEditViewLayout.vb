' Hosts an HTML layout editor for a web template and keeps the template XML and the editor's HTML
' in step. TemplateXML2HTMLEdit splits the template XML through mWADST, loads the HTML into
' ocxDHTMLEdit, waits for the document, renders item placeholders and reloads.
' HTMLEdit2TemplateXML goes the other way: ParseHTMLEdit tidies the HTML, normalises namespaces,
' loads it as XML and writes it back into the template. While doing that it sets
' oTemplateChangedEventCausedByMe, so that this control's own change handlers ignore the change.
' Refreshes are driven by visibility and template changes, guarded by oViewValid and a 200 ms
' timer. Browser selection, drop and paste events become item insertions, data-provider moves or
' item highlights.
Option Explicit On 

Imports EFW = com.sap.bi.et.wad.wadhtmlediting
Imports Timer = com.sap.bi.et.wad.ui.Forms.Timer
Imports System.Timers
Imports System.Text.RegularExpressions
Imports Com.Sap.Bi.Et.Wad.AxSAPWADMXHTML
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst


''' <summary>
''' The view's shared state is mWADST (the split template and the live editor document), oViewValid
''' with the refresh timer, and the mHTMLSet and mLoadingHTML flags. These flags order loading
''' against conversion back.
''' </summary>
Public Class WADctlEditViewLayout
    Implements com.sap.bi.et.wad.pageobjects.IWADctlView

    ''' <summary>
    ''' Created once and reused for every conversion in both directions. It is also handed to the
    ''' template as its WebTemplateRepresentation and exposed through WATR, so the template and this
    ''' view work on the same instance.
    ''' </summary>
    Protected mWADST As com.sap.bi.et.wad.pageobjects.WADSplitTemplate

    ''' <summary>
    ''' The refresh timer starts disabled; only StartTimer, called when the view turns visible, arms
    ''' it. The menu echo handlers and the two document-level handlers are attached once per
    ''' instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        mDelegRefreshViewIfNecessary = New DelegRefreshViewIfNecessary(AddressOf RefreshViewIfNecessary)
        ' This is a System.Timers.Timer, so Elapsed runs on a thread-pool thread; mTimer_Elapsed
        ' therefore marshals the refresh back to the UI thread with Invoke.
        mTimer = New System.Timers.Timer(200)
        mTimer.Enabled = False
        mWADST = New com.sap.bi.et.wad.pageobjects.WADSplitTemplate
        RegisterMenuEchoEvents()
        AddHandler ocxDHTMLEdit.DocOnMouseUp, AddressOf WADBrowserControl_HandlesDocOnMouseUp
        AddHandler ocxDHTMLEdit.DocOnDrop, AddressOf WADBrowserControl_HandlesOnDrop
    End Sub

    ''' <summary>
    ''' Runs once per type, before the first instance is built, and sets the starter flag on two
    ''' service classes.
    ''' </summary>
    Shared Sub New()
        com.sap.bi.et.wad.wiz.WADsRTFF4Services.starter = True
        com.sap.bi.et.wad.WADStyleSheetServices.WADMimeServer.starter = True
    End Sub

    Protected WithEvents oMyTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate
    ''' <summary>
    ''' Assigning a different template instance runs OnTemplateSet, which invalidates the view and
    ''' refreshes it if visible. Assigning the same instance again skips that and only pushes it to
    ''' ctlViewDPList again.
    ''' </summary>
    Public Property MyTemplate() As com.sap.bi.et.wad.pageobjects.WebTemplate Implements com.sap.bi.et.wad.pageobjects.IWADctlView.MyTemplate

        Get
            Return oMyTemplate
        End Get
        Set(ByVal Value As com.sap.bi.et.wad.pageobjects.WebTemplate)

            'do nothing if value is same , raise event if value is new
            If Value IsNot oMyTemplate Then
                oMyTemplate = Value
                OnTemplateSet(Value)
            End If

            oMyTemplate = Value
            Me.ctlViewDPList.MyTemplate = Value
        End Set
    End Property

    ''' <summary>
    ''' Only Init sets this flag.
    ''' </summary>
    Protected oInitialized As Boolean = False

    Public Overridable Sub Init() Implements com.sap.bi.et.wad.pageobjects.IWADctlView.Init

        oInitialized = True
    End Sub

  
    ''' <summary>
    ''' Returns the same split template instance that TemplateXML2HTMLEdit registers on the template
    ''' as its representation.
    ''' </summary>
    Public ReadOnly Property WATR() As com.sap.bi.et.wad.pageobjects.IWADAlternativeTemplateRepresentation Implements com.sap.bi.et.wad.pageobjects.IWADctlView.WATR
        Get
            Return mWADST

        End Get
    End Property

#Region "RefreshViews"
    'we need a mechanism to ensure that a view is refreshed only once and only if necessary

    'for that we need a flag oTemplateChangedEventCausedByMe
    'which is set while we call e.g. UpdateTemplateinfo


    'if we receive a template changedEvent, we need to set the flag that the view is invalid
    'view updates occur
    '1. on tab change
    '2. on visible(ness) change


    Protected oTemplateChangedEventCausedByMe As Boolean

    ''' <summary>
    ''' Re-entry guard for RefreshViewForced: a nested call while one is running does nothing.
    ''' </summary>
    Private mRefreshing As Boolean = False
    ''' <summary>
    ''' Logs the forced refresh inside the mRefreshing guard; callers mark the view valid
    ''' afterwards.
    ''' </summary>
    Protected Sub RefreshViewForced()
        If mRefreshing Then
            'may happen
        Else
            mRefreshing = True

            Log.Push("ctlEditViewLayout: " & Me.Name & "/" & Me.GetType.Name & " Would Refresh Forced ")
            mRefreshing = False
        End If

    End Sub

    Private Sub me_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' The modifier bits of KeyData start at &H10000, so integer division drops the key code
        ' and leaves the modifiers. For example, Ctrl+F1 is &H20000 + &H70, which gives 2.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' The help shortcut opens the fixed help topic through F1Help.
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            'call global F1 function
            F1Help()
            KeyCode = 0
        End If
    End Sub

    Protected Sub F1Help()
        Call WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
    End Sub

    ''' <summary>
    ''' Only reacts to the template this view shows, and not while HTMLEdit2TemplateXML is raising
    ''' the event itself. Without that flag, the view would reload the HTML the user has just
    ''' edited.
    ''' </summary>
    Public Sub Template_Changed(ByVal iWebTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate, ByVal iArgs As com.sap.bi.et.wad.pageobjects.WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged

        If iWebTemplate Is Me.oMyTemplate And Not Me.oTemplateChangedEventCausedByMe Then
            If iArgs.ChangeType = com.sap.bi.et.wad.pageobjects.WebTemplate.TemplateChangedEventArgs.EnumTemplateChangedEventType.Geometry Then
            End If

            Me.OnTemplateChanged()
        End If
    End Sub

    ''' <summary>
    ''' Marks the view stale before OnTemplateChanged runs, so a visible view refreshes at once and
    ''' a hidden one waits for VisibleChanged.
    ''' </summary>
    Protected Sub OnTemplateSet(ByVal iNewTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate)

        oViewValid = False
        Me.ctlViewDPList.MyTemplate = iNewTemplate
        Me.OnTemplateChanged()
    End Sub

    ''' <summary>
    ''' If the view is visible and stale, it refreshes immediately. In every other case it only
    ''' marks itself stale. So a change arriving while the view is visible and valid is left to the
    ''' next timer tick or visibility change.
    ''' </summary>
    Protected Sub OnTemplateChanged()
        If Me.Visible And Not Me.oViewValid Then
            Log.Push("OnTemplateChanged on  " & Me.Name & "/" & Me.GetType.Name)
            RefreshViewIfNecessaryByTemplateChanged()
        Else
            oViewValid = False
        End If
        Exit Sub
    End Sub

    Protected Sub RefreshView()
        Log.Debug.Assert(False, "Never called !", "")
        RefreshViewIfNecessary()
    End Sub

    ''' <summary>
    ''' Only becoming visible matters; hiding is handled through
    ''' RefreshViewIfNecessaryByVisibleChanged only when Visible is True here.
    ''' </summary>
    Private Sub Control_VisibleChanged(ByVal sender As Object, _
            ByVal iArgs As System.EventArgs) _
        Handles Me.VisibleChanged
        If Me.Visible Then
            Log.Push("VisibleChanged to True " & Me.Name & "/" & Me.GetType.Name)
            RefreshViewIfNecessaryByVisibleChanged()
        Else
        End If
    End Sub
#End Region

    ''' <summary>
    ''' False until a refresh has run. RefreshViewIfNecessary and
    ''' RefreshViewIfNecessaryByTemplateChanged set it to True; template changes and template
    ''' replacement set it back to False.
    ''' </summary>
    Protected oViewValid As Boolean = False

#Region "Timer"
    ''' <summary>
    ''' One-shot delay between becoming visible and refreshing; it is stopped on expiry, on hiding
    ''' and when a template change refreshes directly.
    ''' </summary>
    Private WithEvents mTimer As Timers.Timer
    Private mDelegRefreshViewIfNecessary As DelegRefreshViewIfNecessary

    ''' <summary>
    ''' Stops itself under the same lock used by StartTimer, StopTimer and mRefreshPending, so each
    ''' Start gives at most one refresh. Invoke runs the refresh on the control's UI thread. Any
    ''' exception, for example when the control's handle no longer exists, is logged and dropped.
    ''' </summary>
    Private Sub mTimer_Elapsed(ByVal e As Object, ByVal iargs As ElapsedEventArgs) Handles mTimer.Elapsed
        SyncLock Me.mTimer
            Me.mTimer.Stop()
            Me.mTimer.Enabled = False
        End SyncLock

        Log.Push("Force Via Timer " & Me.Name & "/" & Me.GetType.Name)

        Try
            Me.Invoke(mDelegRefreshViewIfNecessary)
        Catch ex As Exception
            'quick and dirty, application shall not stop working due to SVC
            Log.Debug.Exception(ex, Nothing)
        End Try
    End Sub

    'virtual internal protected ?
    Protected Sub RefreshViewIfNecessary()
        ' Refreshes only a visible, stale view and then marks it valid, so repeated timer ticks or
        ' calls do no work twice.
        If Me.Visible And Not oViewValid Then
            Log.Push("TemplateChanged(ifness) on " & Me.Name)
            RefreshViewForced()
            oViewValid = True
        End If
    End Sub

    ''' <summary>
    ''' A template change refreshes at once and cancels any timer-driven refresh still pending, so
    ''' the view is not rebuilt twice. When hidden, it only cancels the timer and marks the view
    ''' stale.
    ''' </summary>
    Private Sub RefreshViewIfNecessaryByTemplateChanged()
        If Me.Visible() Then
            Log.Push("RefreshViewIfNess " & Me.Name & "/" & Me.GetType.Name)
            StopTimer()
            RefreshViewForced()
            oViewValid = True

        Else
            StopTimer()
            oViewValid = False

        End If
    End Sub

    ''' <summary>
    ''' Hiding cancels a pending refresh. Showing starts the 200 ms timer unless one is already
    ''' running, in which case the running timer is left as it is.
    ''' </summary>
    Private Sub RefreshViewIfNecessaryByVisibleChanged()
        If Not Me.Visible() Then
            StopTimer()
        Else

            If Me.mRefreshPending Then
                'not shown ;_)
            Else
                StartTimer()
            End If
        End If

    End Sub
    ''' <summary>
    ''' A refresh counts as pending while the timer is enabled; this is read under the lock shared
    ''' with the Elapsed handler.
    ''' </summary>
    Private ReadOnly Property mRefreshPending() As Boolean
        Get
            SyncLock mTimer
                Return mTimer.Enabled
            End SyncLock
        End Get
    End Property
    ''' <summary>
    ''' Locks on mTimer because the Elapsed handler stops the same timer from a pool thread.
    ''' </summary>
    Private Sub StopTimer()

        SyncLock mTimer
            If mTimer.Enabled Then
                mTimer.Stop()
            End If
        End SyncLock
    End Sub

    Private Sub StartTimer()
        SyncLock mTimer
            mTimer.Start()
        End SyncLock
    End Sub
#End Region

    Protected oDisplayOnly As Boolean = False
    ''' <summary>
    ''' A single delegate instance is kept so that DeActivateBlockingView can check by reference
    ''' that the callback on the template is this view's own.
    ''' </summary>
    Private mORCB As IWebTemplate.DelegObtainRepresentationCallback = New IWebTemplate.DelegObtainRepresentationCallback(AddressOf DoObtainRepresentationCallback)
    ''' <summary>
    ''' True while SetDocumentHTML is loading. It blocks nested loads and makes
    ''' ocxDHTMLEdit_DisplayChanged ignore display changes caused by loading.
    ''' </summary>
    Private mLoadingHTML As Boolean = False
    ''' <summary>
    ''' Set once TemplateXML2HTMLEdit has loaded a template. Until then, conversion back to XML is
    ''' refused.
    ''' </summary>
    Private mHTMLSet As Boolean = False
    Private gWhileBusy As Boolean
    Private gWhileReplace As Boolean
    Private gWhileAddDOMItem As Boolean

#Region "BrowserBusy"
    ''' <summary>
    ''' Taken from ocxDHTMLEdit in the Load handler, so its SelectionChanged events reach this class
    ''' only after Load.
    ''' </summary>
    Public WithEvents mAxCWADMXBrowser As AxSAPWADMXHTML.AxCWADMXBrowser2
    Private mBusy As Boolean = False
    ''' <summary>
    ''' Started for 50 ms on each mouse-up; its tick only stops it again.
    ''' </summary>
    Private WithEvents ocxTimer As Timer = New Timer()
    ''' <summary>
    ''' Local mirror of the border display state, flipped on each command that does not throw; it is
    ''' never read back from the browser.
    ''' </summary>
    Private mZeroBorderState As Boolean = False
    ''' <summary>
    ''' Parse cache passed ByRef to ParseHTMLEdit. Identical HTML input reuses the last parse result
    ''' instead of running the parser again.
    ''' </summary>
    Private mLastHTMLParseInput As String
    Private mLastHTMLParseOutput As String
    Private mBIImg As mshtml.IHTMLImgElement

#End Region

    ''' <summary>
    ''' Only numbers the selection-change log lines.
    ''' </summary>
    Private mCnt As Integer = 0
    Private mMenuEventsRegistered As Boolean = False
    ''' <summary>
    ''' Set from the editor's HTMLControlActivated event; IAmEventTarget requires it before menu
    ''' commands reach this editor.
    ''' </summary>
    Private mActivated As Boolean

    ''' <summary>
    ''' Registers this view's callback so the template can pull the editor's current HTML into its
    ''' XML on demand. Nothing is registered once the editor control is disposed. The result is
    ''' never assigned, so it is always 0.
    ''' </summary>
    Public Function ActivateBlockingView() As Integer
        If ocxDHTMLEdit.OCXDisposed Then
        Else
            Log.Debug.Assert(MyTemplate IsNot Nothing, "No information provided", "")
            Log.Push("$ActivateBlockingView " & Me.Name & "/" & Me.GetType.Name)
            MyTemplate.ObtainRepresentationCallBackAT = mORCB
        End If
    End Function

    ''' <summary>
    ''' Removes the callback registered by ActivateBlockingView, and asserts first that no other
    ''' view's callback is being cleared.
    ''' </summary>
    Public Function DeActivateBlockingView() As Integer
        If MyTemplate IsNot Nothing Then
            Log.Debug.Assert(MyTemplate.ObtainRepresentationCallBackAT Is mORCB, "SHALL NOT HAPPEN: Clearing Foreign ORCB", "")
            Log.Push("$DeActivateBlockingView " & Me.Name & "/" & Me.GetType.Name)
            MyTemplate.ObtainRepresentationCallBackAT = Nothing
        End If
    End Function

    ''' <summary>
    ''' Before any HTML has been loaded it logs and returns False. Otherwise it converts the editor
    ''' HTML back to XML and returns True. The flag is passed on as iRecordStep, so True also stores
    ''' an undo step and raises TemplateChanged.
    ''' </summary>
    Protected Function ObtainRepresentationAT(ByVal iObtainValidAcceptedXML As Boolean) As Boolean
        If Not mHTMLSet Then
            Log.Debug.Fail(" ObtainRepr prior Set ", "")
            Log.Push("$ ObtainRepr prior Set !?")
        Else
            HTMLEdit2TemplateXML(iObtainValidAcceptedXML)
            ObtainRepresentationAT = True
        End If
    End Function

    Public Function DoObtainRepresentationCallback(ByVal iObtainAcceptedValidXML As Boolean) As Boolean
        Return ObtainRepresentationAT(iObtainAcceptedValidXML)
    End Function

    Private Sub CtlHTMLEdit_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        BExGlobal.InitDialog(Me, Nothing, True, True, False, False)
        mAxCWADMXBrowser = ocxDHTMLEdit.AxCWADMXBrowser21
    End Sub

    Private Sub CtlHTMLEdit_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
            KeyCode = 0
        End If
    End Sub

    ''' <summary>
    ''' mBusy stops re-entry while the conversion raises its own events. Display changes during HTML
    ''' loading are not user edits and are skipped. So are changes while the application state is
    ''' blocked. Everything else is written back as a recorded step.
    ''' </summary>
    Private Sub ocxDHTMLEdit_DisplayChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If mBusy Then
        Else
            mBusy = True
            If mLoadingHTML Then
                mBusy = False
                Exit Sub
            End If
            If State.isBlocked(False) Then
                Log.Push("Events locked. Exit...")
            Else
                HTMLEdit2TemplateXML(True)
            End If
            mBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Each mouse-up re-arms the 50 ms ocxTimer.
    ''' </summary>
    Private Sub ocxDHTMLEdit_onmouseup(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ocxDHTMLEdit.MouseUp
        ocxTimer.Interval = 50
        ocxTimer.Enabled = True
        ocxTimer.Start()
    End Sub

    ''' <summary>
    ''' Any key release in the editor flags the template as modified, without converting the HTML.
    ''' </summary>
    Private Sub ocxDHTMLEdit_onkeyup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        MyTemplate.IsModified = True
    End Sub

    Private Sub ocxTimer_Timer(ByVal Sender As Object, ByVal e As System.EventArgs) Handles ocxTimer.Tick
        ocxTimer.Enabled = False
        ocxTimer.Stop()
    End Sub

    ''' <summary>
    ''' Loads the template into the editor, clears the edited flag that the load may have raised,
    ''' then updates the menu and toolbar for the given tab.
    ''' </summary>
    Private Sub UpdateViewjjjeeeee(ByVal iTab As Short)
        Log.Push("CtlHTMLEdit: UpdateView()")
        TemplateXML2HTMLEdit()
        MyTemplate.IsEdited = False
        WADWindowController.MainForm.UpdateMenuToolbarAccordingToTab(iTab, ocxDHTMLEdit)
    End Sub

    ''' <summary>
    ''' Converts the template XML into editor HTML and waits for the browser to finish loading.
    ''' Every wait re-checks OCXDisposed, because DoEvents and Sleep let the editor be closed in
    ''' between.
    ''' </summary>
    Public Sub TemplateXML2HTMLEdit()
        Dim lCnt As Integer
        Dim lFileHTML As String
        Dim lUrl As String
        Dim lHTML As String
        Dim lFileName As String
        ' Skipped while this view is itself writing HTML back into the template, so the user's
        ' edit is not reloaded over itself.
        If oTemplateChangedEventCausedByMe Then
        Else
            If MyTemplate Is Nothing Then
                ocxDHTMLEdit.Navigate("about:blank", False)
            Else
                ' The split template is rebuilt from the current XML and registered on the
                ' template before mHTMLSet allows conversion back.
                mWADST.XMLToSplitTemplate(oMyTemplate.XML)
                oMyTemplate.WebTemplateRepresentation = mWADST
                mHTMLSet = True
                lHTML = mWADST.HTMLText
                ' Line breaks and spaces between tags are removed before loading.
                lHTML = WADHTMLEntities.RemoveLineBreaks(lHTML)
                lHTML = WADHTMLEntities.RemoveSpacesBetweenBrackets(lHTML)
                lFileName = ""
                ' SetDocumentHTML returns the file the editor loaded from; the URL check below
                ' compares against it.
                lFileName = SetDocumentHTML(lHTML)
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(500)
                If ocxDHTMLEdit.OCXDisposed Then
                    Exit Sub
                End If
                lCnt = 0
                ' If no document exists yet, the HTML is set again up to three times, 500 ms
                ' apart, before giving up.
                Do Until ocxDHTMLEdit.Document IsNot Nothing OrElse lCnt >= 3
                    System.Threading.Thread.Sleep(500)
                    If ocxDHTMLEdit.OCXDisposed Then
                        Exit Sub
                    End If
                    SetDocumentHTML(lHTML)
                    lCnt = lCnt + 1
                Loop
                If ocxDHTMLEdit.Document Is Nothing Then
                    Log.Trace.Fail("Setting Document failed. Switsch to XHTML and back before editing", "")
                    Exit Sub
                End If
                lCnt = 0
                lUrl = CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument2).url
                lUrl = lUrl.Substring("file://".Length)
                Do Until lUrl.Replace("/", "\").ToLower() = lFileName.Replace("/", "\").ToLower() OrElse lCnt >= 10
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(500)
                    lUrl = CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument2).url
                    lUrl = lUrl.Substring("file://".Length)
                    lCnt = lCnt + 1
                Loop
                Log.Debug.Assert(lUrl.Replace("/", "\").ToLower() = lFileName.Replace("/", "\").ToLower(), "Layout not up-to-date", "")
                ' Renders layout images for item placeholders in the loaded document, then reloads
                ' the editor from the file's current content, with the same three-try wait.
                LoopAtChildDivItems(ocxDHTMLEdit.Document)
                lFileHTML = BExFileServices.FileToStringFN(lFileName)
                SetDocumentHTML(lFileHTML)
                If ocxDHTMLEdit.OCXDisposed Then
                    Exit Sub
                End If
                lCnt = 0
                Do Until ocxDHTMLEdit.Document IsNot Nothing OrElse lCnt >= 3
                    System.Threading.Thread.Sleep(500)
                    If ocxDHTMLEdit.OCXDisposed Then
                        Exit Sub
                    End If
                    SetDocumentHTML(lFileHTML)
                    lCnt = lCnt + 1
                Loop
                If ocxDHTMLEdit.Document Is Nothing Then
                    Log.Trace.Fail("Setting Document failed. Switsch to XHTML and back before editing", "")
                End If
                ' The layout list and mWADST's document are updated only after the final load, so
                ' selection handling sees the reloaded DOM.
                ctlViewDPList.FillLayouts(mWADST.Extracts)
                mWADST.HTMLDocument = CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument2)
                Log.Push(Log.Level.Info, "Parsing : " & ocxDHTMLEdit.Document.ToString(), Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps mWADST pointed at the current DOM after each load; the selection handler stops when
    ''' this is Nothing.
    ''' </summary>
    Private Sub ocxDHTMLEdit_DocumentComplete(ByVal eSender As Object, ByVal iArgs As System.EventArgs) Handles ocxDHTMLEdit.DocumentComplete
        mWADST.HTMLDocument = CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument2)
    End Sub

    ''' <summary>
    ''' Sends the browser a numeric command. The local state flips only if the call does not throw,
    ''' and the value returned is the state after the attempt.
    ''' </summary>
    Public Function ToogleZeroBorderState() As Boolean
        Try
            ocxDHTMLEdit.AxCWADMXBrowser21.ExecCommandNoPar(2328)
            mZeroBorderState = Not mZeroBorderState
        Catch ex As Exception
            Log.Trace.Exception(ex, "switch borders failed")
        End Try
        Return mZeroBorderState
    End Function

    Public ReadOnly Property CurrentZeroBorderState() As Boolean
        Get
            Return mZeroBorderState
        End Get
    End Property

    ''' <summary>
    ''' Parses the editor HTML back into MyTemplate.XML. It returns True whenever HTML had been
    ''' loaded, even when the parse result is rejected, and False before the first load.
    ''' </summary>
    Friend Function HTMLEdit2TemplateXML(ByVal iRecordStep As Boolean) As Boolean
        Static lCallCount As Integer
        Dim lResult As Integer
        Dim lParsed As String = Nothing
        Dim lHTML As String
        If Not mHTMLSet Then
            Log.Push("$ctlEditViewHTML.vb:HTMLEdit2TemplateXML():492$  Already set!? Template " & MyTemplate.TxtLG)
        Else
            lCallCount = lCallCount + 1
            Log.Push("$ctlEditViewHTML.vb:HTMLEdit2TemplateXML():492$  Template " & MyTemplate.TxtLG)
            lHTML = ocxDHTMLEdit.GetHTML()
            lResult = ParseHTMLEdit(lHTML, MyTemplate.TechName, lParsed, MyTemplate.XML, mLastHTMLParseInput, mLastHTMLParseOutput, mWADST)
            ' Results of 1 or less are accepted: -1 is a cache hit, and 0 or 1 come from the
            ' parser. Larger results leave the template XML untouched.
            If lResult <= 1 Then
                If iRecordStep Then
                    ' The undo snapshot is stored before the change event is raised. The flag
                    ' around the event makes Template_Changed and TemplateXML2HTMLEdit in this
                    ' view ignore it.
                    MyTemplate.StoreStep(WADSnapShots.UDController.MakeNewSnapshot(MyTemplate, 3, WADR3Text.WADText("U16", "HTML Edit Step"), Nothing))
                    oTemplateChangedEventCausedByMe = True
                    MyTemplate.RaiseEventTemplateChanged()
                    oTemplateChangedEventCausedByMe = False
                End If
            Else
                Log.Push("$Should not happen: Bad Parseresult in HTMLEdit ! " & CStr(lResult))
            End If
            Log.Push("$ctlEditViewHTML.vb:HTMLEdit2TemplateXML():501$ TemplateXML2HTMLEdit" & MyTemplate.TxtLG & " res: " & CStr(lResult))
            HTMLEdit2TemplateXML = True
        End If
    End Function

    ''' <summary>
    ''' Runs the HTML tidy parser in XHTML mode. Tag and attribute casing is kept, doctype and
    ''' processing-instruction nodes are dropped, and the B:, bi: and jsp: prefixes are treated as
    ''' inline custom tags. Any exception becomes result 2, which ParseHTMLEdit treats as fatal.
    ''' </summary>
    Private Shared Function ParseItHTML(ByVal templatename As String, ByVal iInput As String, ByRef iOutput As String, ByVal errxml As BExXMLServices.BExXMLDoc) As Integer
        Dim lConfig As bispparse.Config
        Dim lResult As Integer
        Dim lParser As New bispparse.BISPParseMain
        lConfig = New bispparse.Config
        lConfig.RetainAttributeCasing = True
        lConfig.RetainTagCasing = True
        lConfig.KeepAttributeCasing = True
        lConfig.KeepTagCasing = True
        lConfig.FixKnownAttributeCasing = True
        lConfig.FixKnownTagCasing = True
        lConfig.TidyMark = False
        lConfig.xHTML = True
        lConfig.ImgNotInline = True
        lConfig.SpaceGTIndicatesEmpty = False
        lConfig.SpaceGTIndicatesEmptyForNS = True
        lConfig.SAPDiscardPINode = True
        lConfig.SAPDiscardDocTypeNodes = True
        lConfig.SuppressKnownCustomTagWarning = True
        lConfig.CheckPrefixTags = True
        lConfig.CustomTags.Add(New bispparse.Config.CustomTag(bispparse.TagTypes.Inline, "B:*"))
        lConfig.CustomTags.Add(New bispparse.Config.CustomTag(bispparse.TagTypes.Inline, "bi:*"))
        lConfig.CustomTags.Add(New bispparse.Config.CustomTag(bispparse.TagTypes.Inline, "jsp:*"))
        ' iInput is ByVal, so the cleansing does not change the caller's string.
        iInput = WADHTMLEntities.CleanseParseInputHTML(iInput)
        Dim lReader As System.IO.TextReader = New System.IO.StringReader(iInput)
        Dim lWriter As System.IO.TextWriter = New System.IO.StringWriter
        Try
            lResult = bispparse.BISPParseMain.Main(templatename, lReader, lWriter, Nothing, lConfig)
            iOutput = CType(lWriter, System.IO.StringWriter).GetStringBuilder().ToString()
            ' The parser's error XML is copied into errxml before the output is cleansed, because
            ' cleansing reads it.
            errxml.LoadXml(lConfig.errxml.InnerXml)
            iOutput = WADHTMLEntities.CleanseParseOutputHTML(iOutput, errxml)
        Catch ex As Exception
            Log.Push(Log.Level.Warning, "Parser Exception, probably due to wrong XML input -> reporting Error", Nothing)
            lResult = 2
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' Makes the parser output loadable as namespaced XML. It strips doctypes, rewrites the B, bi
    ''' and jsp prefix declarations to lower case and gives empty ones fixed namespace URIs, swaps
    ''' the XHTML namespace, and converts entities.
    ''' </summary>
    Private Shared Function RectifyParsedString(ByVal iXHTMLSTring As String) As String
        Dim lResult As String = Regex.Replace(iXHTMLSTring, "<!DOCTYPE[^>]*>", "")
        lResult = lResult.Replace("XMLNS:B=""""", "xmlns:B=""http://xml.sap.com/2005/01/bi/wad/bisp""")
        lResult = lResult.Replace("http://www.w3.org/1999/xhtml", "http://www.w3.org/TR/REC-html40")
        ' Order matters. For example, XMLNS:B = "" becomes xmlns:B = "", then xmlns:B= "", then
        ' xmlns:B="", and the empty-value replace that follows then fills in the namespace.
        lResult = lResult.Replace("XMLNS:B", "xmlns:B")
        lResult = lResult.Replace("xmlns:B =", "xmlns:B=")
        lResult = lResult.Replace("xmlns:B= """, "xmlns:B=""")
        lResult = lResult.Replace("xmlns:B=""""", "xmlns:B=""http://xml.sap.com/2005/01/bi/wad/bisp""")
        lResult = lResult.Replace("XMLNS:bi=""""", "xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""")
        lResult = lResult.Replace("XMLNS:BI=""""", "xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""")
        lResult = lResult.Replace("XMLNS:BI", "xmlns:bi")
        lResult = lResult.Replace("xmlns:bi =", "xmlns:bi=")
        lResult = lResult.Replace("xmlns:bi= """, "xmlns:bi=""")
        lResult = lResult.Replace("xmlns:bi=""""", "xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""")
        lResult = lResult.Replace("XMLNS:JSP", "xmlns:jsp")
        lResult = lResult.Replace("xmlns:jsp =", "xmlns:jsp=")
        lResult = lResult.Replace("xmlns:jsp= """, "xmlns:jsp=""")
        lResult = lResult.Replace("xmlns:jsp=""""", "xmlns:jsp=""http://java.sun.com/JSP/Page""")
        ' Only the start of the text, at most 300 characters, is searched. If no declaration is
        ' found there, every lowercase "<html" gets one.
        If lResult.Substring(0, Math.Min(lResult.Length - 1, 300)).IndexOf("xmlns:bi") = -1 Then
            lResult = lResult.Replace("<html", "<html xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" ")
        End If
        If lResult.Substring(0, Math.Min(lResult.Length - 1, 300)).IndexOf("xmlns:jsp") = -1 Then
            lResult = lResult.Replace("<html", "<html xmlns:jsp=""http://java.sun.com/JSP/Page"" ")
        End If
        ' XML has no nbsp entity, so the named entity is replaced by its numeric form before the
        ' remaining HTML entities are converted.
        lResult = lResult.Replace("&nbsp;", "&#160;")
        lResult = Regex.Replace(lResult, "<\?\s*xml:namespace[^<>]*/\?>", "", RegexOptions.IgnoreCase)
        lResult = WADHTMLEntities.HTMLEntities2UnicodeEntities(lResult)
        Return lResult
    End Function

    ''' <summary>
    ''' Returns -1 for a cache hit, 0 or 1 when the parse is accepted, -2 when the output will not
    ''' load as XML, and other values above 1 for parser failure. A unique trace directory is
    ''' requested on every call. Failure files are written there regardless of verbose tracing.
    ''' </summary>
    Public Shared Function ParseHTMLEdit(ByVal iInputForParser As String, ByVal iTechName As String, ByRef eParsedString As String, ByVal aResultXML As BExXMLServices.BExXMLDoc, ByRef aLastHTMLParseInput As String, ByRef aLastHTMLParseResult As String, ByVal iWADST As com.sap.bi.et.wad.pageobjects.WADSplitTemplate) As Integer
        Dim lTraceDir As String
        Dim lParseOutput As String = ""
        lTraceDir = BExFileServices.GetUniqueTraceDir("HTMLEdit")
        Dim lResult As Integer
        Dim lErrors As New BExXMLServices.BExXMLDoc
        Dim lDoc As BExXMLServices.BExXMLDoc
        ' Cache hit: the same input as last time, with a stored result, skips the parser. The
        ' cached result is still loaded and split again, so aResultXML is rebuilt. The input is
        ' cached before parsing, so a fatal result clears it again below.
        If Not (aLastHTMLParseInput = iInputForParser AndAlso aLastHTMLParseResult IsNot Nothing) Then
            aLastHTMLParseInput = iInputForParser
            If BExTrace.TrcApp.TraceVerbose Then
                BExFileServices.StringToFile(lTraceDir & "inputHTML.html", iInputForParser)
            End If
            lResult = ParseItHTML(iTechName, iInputForParser, lParseOutput, lErrors)
            If BExTrace.TrcApp.TraceVerbose Then
                lErrors.ToFile(lTraceDir & "Errors.xml", True)
            End If
        Else
            lResult = -1
            lParseOutput = aLastHTMLParseInput
        End If
        eParsedString = ""
        If lResult <= 1 Then
            If lResult < 0 Then
                eParsedString = aLastHTMLParseResult
            Else
                eParsedString = lParseOutput
                If BExTrace.TrcApp.TraceVerbose Then
                    BExFileServices.StringToFile(lTraceDir & "output.xhtml", eParsedString)
                End If
                eParsedString = RectifyParsedString(eParsedString)
            End If
            If BExTrace.TrcApp.TraceVerbose Then
                BExFileServices.StringToFile(lTraceDir & "output.xhtmlrec", eParsedString)
            End If
            lDoc = New BExXMLServices.BExXMLDoc
            ' With no resolver, loading does not fetch external references such as DTDs.
            lDoc.XmlResolver = Nothing
            Try
                ' LoadXMLForcingNS may add namespace declarations to eParsedString through ByRef.
                ' The second LoadXml then loads that repaired text.
                LoadXMLForcingNS(lDoc, eParsedString)
                lDoc.LoadXml(eParsedString)
            Catch ex As Exception
                Log.Debug.Exception("$ctlEditViewHTML.vb:ParseHTMLEdit:577$ Parsing StringFailed:", ex)
                BExFileServices.StringToFile(lTraceDir & "FailedXML_ParseInput.txt", iInputForParser)
                BExFileServices.StringToFile(lTraceDir & "FailedNonXMLOutput.xml", eParsedString)
                BExFileServices.StringToFile(lTraceDir & "xmlloadexception.txt", ex.Message)
                If lErrors IsNot Nothing Then
                    lErrors.ToFile(lTraceDir & "Errors.xml", True)
                End If
                If BExTrace.TrcApp.TraceVerbose Then
                    BExTrace.Write("--------------------------" & vbLf)
                    BExTrace.WriteLineNumber(eParsedString, TraceLevel.Info)
                    BExTrace.Write("--------------------------" & vbLf)
                    BExTrace.Write("STring is: >>" & vbLf)
                    BExTrace.Write(eParsedString & vbLf & "<< Parsed STring" & vbLf)
                End If
                Log.Debug.Assert(False, ex.Message, "")
                Log.Trace.Exception(ex, "$ctlEditViewHTML.vb:ParseHTMLEdit:586$ Parsing String Failed")
                ' Returns without touching aResultXML; the input cache is cleared so the next call
                ' parses again. The failure files are written whatever the trace setting.
                aLastHTMLParseInput = ""
                Return -2
            End Try
            ' The template XML is written only after the XML loaded. The cache then keeps the
            ' rectified text for the next identical input.
            iWADST.SplitTemplate2XML(lDoc.ToString, aResultXML)
            aLastHTMLParseResult = eParsedString
        Else
            Log.Push("$ctlEditViewHTML.vb:ParseHTMLEdit:592$ Fatal Parsing Error after DHTML-Edit: Trace:" & lTraceDir)
            BExFileServices.StringToFile(lTraceDir & "FailedXML_ParseInput.txt", iInputForParser)
            BExFileServices.StringToFile(lTraceDir & "FailedNonXMLOutput.xml", eParsedString)
            BExFileServices.StringToFile(lTraceDir & "xmlloadexception.txt", "Fatal PArsing (Returncode Error)")
            If lErrors IsNot Nothing Then
                lErrors.ToFile(lTraceDir & "Errors.xml", True)
            End If
            Log.Debug.Assert(False, "No information provided", "")
            ' Both cache fields are cleared, so the next call parses again.
            aLastHTMLParseInput = ""
            aLastHTMLParseResult = ""
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Loads the XML, and for each undeclared-prefix error declares that prefix on "&lt;html" with
    ''' the fixed namespace and tries again. It matches the exception's message text, so only that
    ''' wording triggers the repair. If the text has no "&lt;html" or the message does not match,
    ''' the original exception is rethrown.
    ''' </summary>
    Private Shared Sub LoadXMLForcingNS(ByVal r As BExXMLServices.BExXMLDoc, ByRef aParsedString As String)
        Try
            r.LoadXml(aParsedString)
        Catch ex As System.Xml.XmlException
            Dim lMatch As Match = Regex.Match(ex.Message, "'([^']+)' is an undeclared namespace")
            If lMatch.Success Then
                Dim lPrefix As String = lMatch.Groups(1).Value
                Log.Push("Replacing unknown Namespace " & lPrefix & " with bins")
                Dim lReplaced As String = aParsedString.Replace("<html", "<html xmlns:" & lPrefix & "=""http://xml.sap.com/2005/01/bi/wad/bisp"" ")
                If lReplaced <> aParsedString Then
                    aParsedString = lReplaced
                    LoadXMLForcingNS(r, aParsedString)
                    Exit Sub
                End If
            End If
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Appends a closing HTML tag when none is present, compared in upper case. It returns the file
    ''' name the editor loaded from. A nested call while loading loads nothing and returns an empty
    ''' string.
    ''' </summary>
    Private Function SetDocumentHTML(ByVal iHTML As String) As String
        Dim lFileName As String = ""
        Log.Push("$ctlEditViewHTML.vb:SetDocumentHTML:611$ CtlHTMLEdit: SetDocumentHTML")
        If InStr(1, UCase(iHTML), "</HTML>", CompareMethod.Binary) = 0 Then
            iHTML &= "</HTML>"
        End If
        If mLoadingHTML Then
        Else
            mLoadingHTML = True
            Log.Push("$ctlEditViewHTML.vb:SetDocumentHTML:617$ Set DocumentHTML")
            BExTrace.WriteLineNumber(iHTML, TraceLevel.Info)
            lFileName = ocxDHTMLEdit.SetHTML(iHTML, True)
            mLoadingHTML = False
            SetDocumentHTML = lFileName
        End If
    End Function

    ''' <summary>
    ''' Turns a browser selection into a template action. The application state is marked busy and
    ''' then freed on every exit path; the catch frees it only if busy was actually entered. Only
    ''' image and div elements that carry a data-provider node are handled.
    ''' </summary>
    Private Sub WADBrowserControl_HandlesSelectionChanged(ByVal iSender As Object, ByVal iObject As Object) Handles ocxDHTMLEdit.SelectedObjectChanged
        Dim lWithinTnT As Boolean
        Dim lId As String
        Dim lDPNode As System.Xml.XmlElement
        Dim lElement As mshtml.IHTMLElement
        Dim lItemKey As String
        Dim lBusy As Boolean = False
        Try
            If mWADST.HTMLDocument Is Nothing Then
                Log.Debug.Fail("On Event: ocxDHTMLEdit.SelectedObjectChanged: Me.mWADST.HTMLDocument Is Nothing", "")
                Exit Sub
            End If
            State.Busy([Call].UserAction, "Selection Changed in Browser", Nothing)
            lBusy = True
            Log.Push("selectionchanged" & mCnt.ToString())
            mCnt = mCnt + 1
            AlignNodes()
            If iObject Is Nothing Then
                State.Free()
                Exit Sub
            End If
            If TypeOf iObject Is mshtml.IHTMLImgElement Or TypeOf iObject Is mshtml.IHTMLDivElement Then
                lId = CType(iObject, mshtml.IHTMLElement).id
                lWithinTnT = WADServices.WADPreviewImageGeneration.isWithinTnT(CType(iObject, mshtml.IHTMLElement))
                lDPNode = pageobjects.WADSplitTemplate.RetrieveBiXmlDp(CType(iObject, mshtml.IHTMLElement))
                If lDPNode Is Nothing Then
                    State.Free()
                    Exit Sub
                End If
                ' A data provider placed outside a TnT area does not stay in the layout: its
                ' element is removed from the page and its XML goes to the data-provider list.
                If Not lWithinTnT AndAlso WADServices.WADsBIXDoc.isDPNode(lDPNode, False) Then
                    CType(iObject, mshtml.IHTMLDOMNode).parentNode.removeChild(CType(iObject, mshtml.IHTMLDOMNode))
                    ctlViewDPList.AddDPString(lDPNode.OuterXml)
                    State.Free()
                    Exit Sub
                End If
                If mWADST Is Nothing Then
                    State.Free()
                    Exit Sub
                End If
                lElement = CType(iObject, mshtml.IHTMLElement)
                ' An element carrying the new-item id gets its template node created now. Any
                ' other element is mapped to its existing key through mWADST.
                If lId = "SAPBI:NEWID" Then
                    If TypeOf iObject Is mshtml.IHTMLImgElement Then
                        lItemKey = InsertObjectIntoDocument(lElement)
                    Else
                        lItemKey = InsertObjectIntoDocument(lElement)
                    End If
                Else
                    lItemKey = mWADST.MDItemKeyFromHTMLKey(lId)
                End If
                WADTemplateManipulator.ResizeParentRecursive(CType(iObject, mshtml.IHTMLDOMNode))
                Log.Push(Log.Level.Verbose, "a) Selected Item " & lItemKey & " via HTMLSelectionChanged", Nothing)
                ' For example, "item:CHART_1" becomes "CHART_1" before the highlight event; an
                ' empty key raises nothing.
                If lItemKey.StartsWith("item:") Then
                    lItemKey = lItemKey.Substring("item:".Length)
                End If
                If lItemKey = String.Empty Then
                    State.Free()
                    Exit Sub
                End If
                oMyTemplate.RaiseEventHighLightItem(lItemKey)
            End If
            State.Free()
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
            If lBusy Then
                State.Free()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks the DOM recursively from a document or node. Every div whose osrc, or src when osrc is
    ''' missing, contains "MDITEM" gets a layout image. An exception is logged and stops only the
    ''' remaining siblings at that level.
    ''' </summary>
    Private Sub LoopAtChildDivItems(ByVal iObject As Object)
        Dim lNode As mshtml.IHTMLDOMNode
        Dim lSrc As String
        Dim lImageMade As Boolean
        Dim lChild As mshtml.IHTMLDOMNode
        Dim lChildSrc As String
        Dim lChildImageMade As Boolean
        If iObject Is Nothing Then
        Else
            Log.Push(Log.Level.Info, "Loop : " & iObject.ToString(), Nothing)
            Try
                If TypeOf iObject Is mshtml.IHTMLDocument Then
                    If Not CObj(CType(iObject, mshtml.IHTMLDocument)).hasChildNodes() Then
                        Exit Sub
                    End If
                    For Each lNode In CObj(CType(iObject, mshtml.IHTMLDocument)).childNodes()
                        If TypeOf lNode Is mshtml.IHTMLDivElement Then
                            lSrc = GetAttrSafe(CType(lNode, mshtml.IHTMLElement), "osrc", GetAttrSafe(CType(lNode, mshtml.IHTMLElement), "src", ""))
                            If lSrc <> String.Empty AndAlso lSrc.IndexOf("MDITEM") > -1 Then
                                lImageMade = WADServices.WADPreviewImageGeneration.MakeLayoutImage(CType(lNode, mshtml.IHTMLElement), True, True)
                            End If
                        End If
                        LoopAtChildDivItems(lNode)
                    Next
                ElseIf TypeOf iObject Is mshtml.IHTMLDOMNode Then
                    If Not CType(iObject, mshtml.IHTMLDOMNode).hasChildNodes() Then
                        Exit Sub
                    End If
                    For Each lChild In CType(iObject, mshtml.IHTMLDOMNode).childNodes
                        If TypeOf lChild Is mshtml.IHTMLDivElement Then
                            lChildSrc = GetAttrSafe(CType(lChild, mshtml.IHTMLElement), "osrc", GetAttrSafe(CType(lChild, mshtml.IHTMLElement), "src", ""))
                            If lChildSrc <> String.Empty AndAlso lChildSrc.IndexOf("MDITEM") > -1 Then
                                lChildImageMade = WADServices.WADPreviewImageGeneration.MakeLayoutImage(CType(lChild, mshtml.IHTMLElement), True, True)
                            End If
                        End If
                        LoopAtChildDivItems(lChild)
                    Next
                Else
                    Log.Debug.Fail("unexpected cast: " & iObject.GetType().ToString(), "")
                End If
            Catch ex As Exception
                Log.Debug.Exception(ex, Nothing)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Reads an attribute with flags 0. Nothing, DBNull and exceptions all give iDefault.
    ''' </summary>
    Private Shared Function GetAttrSafe(ByVal iel As mshtml.IHTMLElement, ByVal iAttrName As String, ByVal iDefault As String) As String
        Try
            Dim lValue As Object = iel.getAttribute(iAttrName, 0)
            If lValue IsNot Nothing AndAlso lValue IsNot DBNull.Value Then
                Return CStr(lValue)
            End If
            Return iDefault
        Catch ex As Exception
            Log.Debug.Exception(ex, Nothing)
            Return iDefault
        End Try
    End Function

    Private Sub AlignNodes()
        mWADST.AlignNodes()
    End Sub

    ''' <summary>
    ''' Skips elements marked withinTNT "X". A missing owidth or oheight is passed on as "-1".
    ''' </summary>
    Private Sub AdjustSizeFromHTML(ByVal iObject As Object, ByVal iItemName As String)
        Dim lHeight As Integer
        Dim lWidth As Integer
        If iItemName.StartsWith("item:") Then
            iItemName = iItemName.Substring("item:".Length)
        End If
        If TypeOf iObject Is mshtml.IHTMLImgElement OrElse TypeOf iObject Is mshtml.IHTMLDivElement Then
            If HTMLDOMServices.GetAttributeSafeString(iObject, "withinTNT", "%NV%") = "X" Then
                Exit Sub
            End If
            lWidth = HTMLDOMServices.GetAttributeSafeInt(iObject, "owidth", -1)
            lHeight = HTMLDOMServices.GetAttributeSafeInt(iObject, "oheight", -1)
            WADTemplateManipulator.ResizeItemFromImageResize(iItemName, lWidth.ToString(), lHeight.ToString())
        End If
    End Sub

    Private Function DivResized(ByVal iObject As Object) As Boolean
        Dim lcw As Integer = CType(iObject, mshtml.IHTMLElement2).clientWidth
        Dim lso As String = HTMLDOMServices.GetAttributeSafeString(iObject, "owidth", "-")
        System.Console.WriteLine("lcw = " & lcw.ToString() & "  lso = " & lso)
        If lcw.ToString() <> lso Then
            Return True
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looks the key up in the div's all collection and returns the result only if it is an image
    ''' element.
    ''' </summary>
    Private Function GetImgObjectForDiv(ByVal iDivElement As Object, ByVal iTrueKey As String) As Object
        Dim lDiv As mshtml.IHTMLElement = CType(iDivElement, mshtml.IHTMLElement)
        Dim lAll As Object = lDiv.all
        Dim lImg As Object
        lImg = lAll(iTrueKey)
        If TypeOf lImg Is mshtml.IHTMLImgElement Then
            Return lImg
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Returns the selected element only for a control selection of exactly one element; text
    ''' selections and multi-element ranges give Nothing.
    ''' </summary>
    Public Function GetSelectedBIObject() As Object
        Dim lSelection As mshtml.IHTMLSelectionObject
        Dim lRange As mshtml.IHTMLControlRange
        If ocxDHTMLEdit.Document IsNot Nothing AndAlso CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument2).selection IsNot Nothing Then
            lSelection = CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument2).selection
            If lSelection.type = "Control" Then
                lRange = CType(lSelection.createRange(), mshtml.IHTMLControlRange)
                If lRange.length = 1 Then
                    Return lRange.item(0)
                Else
                    Return Nothing
                End If
            ElseIf lSelection.type = "Text" Then
                Return Nothing
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The node is injected first, then filled by the item dialog without showing it. Only after
    ''' that is the key derived and the new item announced, so the key reflects the dialog's
    ''' changes.
    ''' </summary>
    Private Function InsertObjectIntoDocument(ByVal iImg As mshtml.IHTMLElement) As String
        Dim lDialog As WADdlgMaintainInitialItem
        Dim lKey As String
        Dim lNode As System.Xml.XmlElement = mWADST.InjectandAssignItem(iImg)
        lDialog = New WADdlgMaintainInitialItem
        lDialog.Node = lNode
        lDialog.ProcessSilent()
        lKey = mWADST.UpdateItemAfterInjectionReturningKey(lNode, iImg)
        WADTemplateManipulator.AnnounceNewItem(lNode)
        Return lKey
    End Function

    Public Function ContainsPointerForObject(ByVal iImg As mshtml.IHTMLElement) As Boolean
        Return mWADST.ContainsPointerForObject(iImg)
    End Function

    Public Function ObjectMoved(ByVal iImg As mshtml.IHTMLElement) As Boolean
        mWADST.ContainsObject(iImg, True)
    End Function

    Public Sub RepositionObject(ByVal iImg As mshtml.IHTMLElement)
        mWADST.RepositionObject(iImg)
    End Sub

    ''' <summary>
    ''' The mouse is released after an item's placeholder was moved or resized: the item moves to
    ''' the placeholder's place in the template, and a new size (against owidth/oheight, the size
    ''' it was drawn with) goes into its WIDTH and HEIGHT.
    ''' </summary>
    Private Sub WADBrowserControl_HandlesDocOnMouseUp(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj)
        ' Only elements the split template points to are handled. The item is repositioned on
        ' every such mouse-up, even without a size change.
        Dim lElement As mshtml.IHTMLElement = e.srcElement
        If lElement Is Nothing OrElse Not ContainsPointerForObject(lElement) Then Exit Sub
        RepositionObject(lElement)
        ' The current size is stored back into owidth and oheight, with missing attributes counted
        ' as 0, so the next mouse-up compares against it. For example, 200×100 drawn and dragged
        ' to 250×100 sends "250" and "100".
        If lElement.offsetWidth <> HTMLDOMServices.GetAttributeSafeInt(lElement, "owidth", 0) OrElse lElement.offsetHeight <> HTMLDOMServices.GetAttributeSafeInt(lElement, "oheight", 0) Then
            lElement.setAttribute("owidth", lElement.offsetWidth.ToString)
            lElement.setAttribute("oheight", lElement.offsetHeight.ToString)
            ' The key is expected to start with "item:", e.g. "item:TABLE_1" becomes "TABLE_1".
            WADTemplateManipulator.ResizeItemFromImageResize(mWADST.MDItemKeyFromHTMLKey(lElement.id).Substring("item:".Length), lElement.offsetWidth.ToString, lElement.offsetHeight.ToString)
        End If
    End Sub

    ''' <summary>Something was dropped into the page: as after a paste, the new element is taken as selected (a new item gets its node, a data provider goes to the list).</summary>
    Private Sub WADBrowserControl_HandlesOnDrop(ByVal sender As Object, ByVal e As mshtml.IHTMLEventObj)
        If e.srcElement IsNot Nothing Then WADBrowserControl_HandlesSelectionChanged(Nothing, e.srcElement)
    End Sub

    Private Sub AttachEventToWebItem(ByRef iDroppedItemId As String)
    End Sub

    Private Function CheckIfBusy() As Boolean
        Dim lBusy As Boolean = False
        If lBusy Then
            Log.Push("...Busy...")
        End If
        Return lBusy
    End Function

    Private Function GetBITag(ByVal iTag As String) As Object
        Dim lImages2 As mshtml.IHTMLElementCollection2
        Dim lImages As Object
        Dim lBody As mshtml.HTMLBodyClass
        Dim lCollection As Object
        Dim lIndex As Integer
        Dim lDocument As Object
        Dim lTags As Object
        If ocxDHTMLEdit.Document Is Nothing Then
        Else
            lIndex = 0
            lDocument = ocxDHTMLEdit.Document
            lBody = lDocument.body
            lCollection = lBody.getElementsByTagName("IMG")
            lImages2 = CType(lCollection, mshtml.IHTMLElementCollection2)
            lImages = lBody.getElementsByTagName("IMG")
            If lImages IsNot Nothing Then
                lTags = lImages.item(iTag)
                If lTags Is Nothing Then
                    Return Nothing
                End If
                If lTags.length > 0 Then
                    Return lTags.item(1)
                End If
            End If
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The once-only flag prevents double subscription, which would run each menu command twice for
    ''' this view.
    ''' </summary>
    Private Sub RegisterMenuEchoEvents()
        If mMenuEventsRegistered Then
        Else
            mMenuEventsRegistered = True
            AddHandler WADEchoKeyBoardMenu.Copy, AddressOf OnMenuEvents_Copy
            AddHandler WADEchoKeyBoardMenu.Cut, AddressOf OnMenuEvents_Cut
            AddHandler WADEchoKeyBoardMenu.Delete, AddressOf OnMenuEvents_Delete
            AddHandler WADEchoKeyBoardMenu.Paste, AddressOf OnMenuEvents_Paste
            AddHandler ocxDHTMLEdit.HTMLControlActivated, AddressOf HTMLEditorActivatedEvent
        End If
    End Sub

    Private Sub HTMLEditorActivatedEvent(ByVal iActivated As Boolean)
        mActivated = iActivated
    End Sub

    ''' <summary>
    ''' Every open view subscribes to the same menu echo events. The command is taken only when this
    ''' control's form is its parent's active MDI child, the editor has reported activation and is
    ''' visible.
    ''' </summary>
    Private Function IAmEventTarget() As Boolean
        If Me.ParentForm Is Nothing Then
            Return False
        ElseIf Me.ParentForm.ParentForm Is Nothing Then
            Return False
        ElseIf Not mActivated Then
            Return False
        ElseIf Me.ParentForm.ParentForm.ActiveMdiChild IsNot Me.ParentForm Then
            Return False
        ElseIf ocxDHTMLEdit.Visible Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Passes this action's command number to the browser control, only when this view is the
    ''' target.
    ''' </summary>
    Private Sub OnMenuEvents_Cut()
        If IAmEventTarget() Then
            ocxDHTMLEdit.AxCWADMXBrowser21.ExecCommandNoPar(16)
        End If
    End Sub

    Private Sub OnMenuEvents_Copy()
        If IAmEventTarget() Then
            ocxDHTMLEdit.AxCWADMXBrowser21.ExecCommandNoPar(15)
        End If
    End Sub

    ''' <summary>
    ''' Clipboard text starting with a data_provider element goes to the data-provider list, if it
    ''' is a valid BI XML subtree, and never into the HTML. Other content is pasted by the browser.
    ''' The element with the new-item id is then handled like a selection, so it becomes a template
    ''' item.
    ''' </summary>
    Private Sub OnMenuEvents_Paste()
        Dim lData As System.Windows.Forms.DataObject
        Dim lText As String
        Dim lNewObject As Object
        Dim lBusy As Boolean = False
        Try
            If IAmEventTarget() Then
                State.Busy([Call].UserAction, "Paste", Nothing)
                lBusy = True
                lData = CType(WADServices.WADsClipBoardGeneration.SystemServices.GetClipboard(), System.Windows.Forms.DataObject)
                If lData IsNot Nothing Then
                    lText = CStr(lData.GetData(System.Windows.Forms.DataFormats.Text))
                    If lText IsNot Nothing AndAlso lText.StartsWith("<bi:data_provider") Then
                        If Not WADServices.WADsBIXDoc.isBIXMLSubTree(lText) Then
                            State.Free()
                            Exit Sub
                        End If
                        ctlViewDPList.AddDPString(lText)
                        State.Free()
                        Exit Sub
                    End If
                    ocxDHTMLEdit.AxCWADMXBrowser21.ExecCommandNoPar(26)
                    lNewObject = RetrieveNewObjectInBrowser(CStr(lData.GetData(System.Windows.Forms.DataFormats.Text)))
                    If lNewObject IsNot Nothing Then
                        WADBrowserControl_HandlesSelectionChanged(Nothing, lNewObject)
                    End If
                End If
                State.Free()
            End If
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
            If lBusy Then
                State.Free()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Finds the pasted element by the fixed new-item id.
    ''' </summary>
    Private Function RetrieveNewObjectInBrowser(ByVal iStr As String) As Object
        Dim lDocument As mshtml.IHTMLDocument = CType(ocxDHTMLEdit.Document, mshtml.IHTMLDocument)
        If lDocument Is Nothing Then
            Return Nothing
        Else
            Dim lNewObject As Object = CType(lDocument, mshtml.IHTMLDocument3).getElementById("SAPBI:NEWID")
            Return lNewObject
        End If
    End Function

    Private Sub OnMenuEvents_Delete()
        If IAmEventTarget() Then
            ocxDHTMLEdit.AxCWADMXBrowser21.ExecCommandNoPar(17)
        End If
    End Sub

    ''' <summary>
    ''' After closing the editor, the four menu handlers are detached so that a closed view no
    ''' longer reacts to the shared menu events.
    ''' </summary>
    Public Sub Close()
        If ocxDHTMLEdit IsNot Nothing Then
            ocxDHTMLEdit.Close()
        End If
        RemoveHandler WADEchoKeyBoardMenu.Copy, AddressOf OnMenuEvents_Copy
        RemoveHandler WADEchoKeyBoardMenu.Cut, AddressOf OnMenuEvents_Cut
        RemoveHandler WADEchoKeyBoardMenu.Delete, AddressOf OnMenuEvents_Delete
        RemoveHandler WADEchoKeyBoardMenu.Paste, AddressOf OnMenuEvents_Paste
    End Sub

    ''' <summary>
    ''' Ignored while the browser initialises. The state is only partly blocked while the selection
    ''' is identified and is freed before the result is forwarded to ocxDHTMLEdit.
    ''' </summary>
    Private Sub mAxCWADMXBrowser_SelectionChanged(ByVal sender As Object, ByVal e As AxSAPWADMXHTML._IWADMXBrowser2Events_SelectionChangedEvent) Handles mAxCWADMXBrowser.SelectionChanged
        Dim lObject As Object = Nothing
        Dim lType As String = Nothing
        If ocxDHTMLEdit.mInitializingBrowser Then
        Else
            State.PartlyBlocked([Call].UserAction, "Browser - Selection Changed", Nothing)
            WADfrmMainWindow.IdentifySelection(ocxDHTMLEdit, lType, lObject)
            State.Free()
            ocxDHTMLEdit.OnSelectedObjectChanged(sender, lObject)
        End If
    End Sub

    ''' <summary>
    ''' Focus landing on txtAccessibility is moved to the data-provider list.
    ''' </summary>
    Private Sub txtAccessibility_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAccessibility.GotFocus
        ctlViewDPList.Focus()
    End Sub

    ''' <summary>
    ''' Parameterless, matching RefreshViewIfNecessary, so the timer thread can pass it to Invoke.
    ''' </summary>
    Public Delegate Sub DelegRefreshViewIfNecessary()

End Class
