Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Threading
Imports System.Xml
Imports com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.Communication


Partial Public Class WADfrmTemplateMDIWindow
    Inherits com.sap.bi.et.wad.controllib.WADFormBase

    ''' <summary>
    ''' Set to True only after InitializeComponent has run. UpdateView checks it and leaves at once
    ''' while it is False, so any view switch raised during designer setup does nothing.
    ''' </summary>
    Private mCreated As Boolean = False
    ''' <summary>
    ''' Created the first time the layout tab is needed, by AssureTabControlInitialized. It is
    ''' Nothing until then, so most code that may run earlier checks for Nothing before using it.
    ''' </summary>
    Friend WithEvents ctlLayout As WADctlEditViewLayout
    Public WithEvents ctlRTF As WADctlEditViewRTF
    Friend WithEvents ctlTabularView As WADctlEditViewTabularView
    ''' <summary>
    ''' Created on the first switch to TEMPLATEWIZARD in UpdateView and docked to fill the whole
    ''' form, outside the tab control. WithEvents connects its Aborted and Finished events to the
    ''' handlers near the end of the class.
    ''' </summary>
    Friend WithEvents ctlWizard As com.sap.bi.et.wad.wiz.WADctlEditViewTemplateWizard
    Friend WithEvents ctlTextmode As System.Windows.Forms.TextBox

    ''' <summary>
    ''' mSettingSelectedTab is cleared before mCreated is set, so a finished instance starts with
    ''' tab switching enabled and UpdateView no longer blocked by the creation check.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        mSettingSelectedTab = False
        mCreated = True
    End Sub

    Friend Sub SetVis()
        Me.Visible = True
    End Sub

#Region "Upgrade Support "
    ''' <summary>
    ''' Holds the shared instance handed out by DefInstance. It is replaced lazily whenever it is
    ''' Nothing or has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As WADfrmTemplateMDIWindow
    ''' <summary>
    ''' True only while the DefInstance getter is running the constructor.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Returns the shared form, creating a new one if the stored instance is missing or disposed.
    ''' The setter replaces the stored instance without any check.
    ''' </summary>
    Public Shared Property DefInstance() As WADfrmTemplateMDIWindow
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New WADfrmTemplateMDIWindow
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As WADfrmTemplateMDIWindow)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#End Region


    ''' <summary>
    ''' The template this window edits. Because it is WithEvents, the TemplateChanged, UpdateView,
    ''' SerializeStep and RestoreStep handlers below follow whatever instance is assigned, and
    ''' assigning Nothing detaches them.
    ''' </summary>
    Public WithEvents oMyTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate
    ''' <summary>
    ''' The setter passes the template on to the layout and RTF views if they already exist. The
    ''' tabular view and the wizard are not updated here; AssureTabControlInitialized hands the
    ''' template to a view when it creates it.
    ''' </summary>
    Public Property MyTemplate() As com.sap.bi.et.wad.pageobjects.WebTemplate
        Get
            Return Me.oMyTemplate
        End Get
        Set(ByVal Value As com.sap.bi.et.wad.pageobjects.WebTemplate)
            oMyTemplate = Value
            If Not ctlLayout Is Nothing Then
                ctlLayout.MyTemplate = Value
            End If
            If Not ctlRTF Is Nothing Then
                ctlRTF.MyTemplate = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored for Init, which selects this tab before the window starts reacting to tab changes.
    ''' </summary>
    Public WriteOnly Property InitialView() As Integer
        Set(ByVal Value As Integer)
            oInitialView = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads WAD/MDIINITIALTAB from the registry, defaulting to the layout tab, and accepts only
    ''' the layout, RTF or list tab constants. Any other stored value falls back to layout.
    ''' UpdateView writes this key on every switch to one of those three views, so new windows open
    ''' on the tab that was last used.
    ''' </summary>
    Public ReadOnly Property getDefaultInitialView() As Integer
        Get
            Const lcDefaultValue As Integer = com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT
            Dim lDefaultValue As Integer
            lDefaultValue = BExRegistryServices.RegistryGetInt("WAD", "MDIINITIALTAB", lcDefaultValue)
            Select Case lDefaultValue
                Case com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT, _
                 lcDefaultValue, _
                 com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF, _
                 com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST
                    Return lDefaultValue
                Case Else
                    Return lcDefaultValue
            End Select
        End Get
    End Property
    Private Const gcInitialTab As Short = com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT
    ''' <summary>
    ''' Reports the active view by precedence: a visible wizard first, then the visible pattern
    ''' navigator panel, a text-edit-only template, the visible text box, and otherwise the selected
    ''' tab's TabIndex. It returns -1 only when the tab control is missing. The TabIndex is compared
    ''' with ToolbarStatus constants elsewhere, so the tab pages' TabIndex values must equal those
    ''' constants.
    ''' </summary>
    Public ReadOnly Property CurrentView() As Integer
        Get
            Const lcNoView As Integer = -1
            If Not ctlWizard Is Nothing AndAlso ctlWizard.Visible Then
                Return com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD
            End If
            If pnlPatternNavigator.Visible Then
                Return com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR
            End If
            If Not oMyTemplate Is Nothing AndAlso oMyTemplate.isTexteditonly Then
                Return com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY
            End If
            If Not ctlTextmode Is Nothing AndAlso ctlTextmode.Visible Then
                Return com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEXTAREA
            End If
            If tabLayoutTab Is Nothing Then
                Return lcNoView
            End If
            Return tabLayoutTab.SelectedTab.TabIndex
        End Get
    End Property


#Region "Initialization"

    'Init is only called from the main form.
    'it is invoked either after successful load of the form or if the dialog is already visible
    'than from AboutToShow
    Public Sub Init()

        ' The tab control stays disabled for the whole setup so the user cannot start a switch
        ' halfway through. SetTabLayoutTabEnabled re-enables it at the end.
        tabLayoutTab.Enabled = False

        'The flag is needed to prevent going into some code especially in the EnterSelection event
        'if a programmed selection is changed
        oInitialized = False
        mSettingSelectedTab = True
        ' When the requested view is already selected, SelectedIndexChanged will not fire, so the
        ' handler is called directly. In both branches the handler returns at once here, because
        ' mSettingSelectedTab is set and oInitialized is False; only the selection itself changes.
        If oInitialView = tabLayoutTab.SelectedTab.TabIndex Then
            tabLayoutTab_Switch(tabLayoutTab, Nothing)
        Else
            SelectTab(oInitialView)

        End If
        mSettingSelectedTab = False
        AllMyChildren("Init")

        ' From this point on, user tab changes go through tabLayoutTab_Switch into UpdateView.
        oInitialized = True
        SetTabLayoutTabEnabled(True)
        tabLayoutTab.Refresh()
    End Sub
    ''' <summary>
    ''' False until Init completes. While False, tabLayoutTab_Switch ignores tab changes, and
    ''' UpdateView only creates the control for the selected tab and then returns.
    ''' </summary>
    Protected oInitialized As Boolean = False
    ''' <summary>
    ''' Also moves focus to the tab control. UpdateView calls this on most exits to undo the
    ''' disabling it applies at its start.
    ''' </summary>
    Private Sub SetTabLayoutTabEnabled(ByVal iState As Boolean)
        tabLayoutTab.Enabled = iState
        tabLayoutTab.Focus()
    End Sub
    ''' <summary>
    ''' Tab constant chosen by the caller through InitialView. It stays 0 if that property is never
    ''' set before Init.
    ''' </summary>
    Private oInitialView As Integer = 0
    Private mFirstTimeShow As Boolean = True


    ''' <summary>
    ''' Maps a Welcome tab constant to its page. An unknown value is logged as a failure and falls
    ''' back to the RTF page. Assigning SelectedTab raises SelectedIndexChanged when the page
    ''' changes, so callers set mSettingSelectedTab around this call when no view rebuild is wanted.
    ''' </summary>
    Public Sub SelectTab(ByVal iTabIndex As Integer)
        If iTabIndex = com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT Then
            tabLayoutTab.SelectedTab = tpgLayout
        ElseIf iTabIndex = com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF Then
            tabLayoutTab.SelectedTab = tpgRTF
        ElseIf iTabIndex = com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST Then
            tabLayoutTab.SelectedTab = tpgTabularView
        Else
            Log.Trace.Fail("Wrong tab", "")
            tabLayoutTab.SelectedTab = tpgRTF
        End If

    End Sub
#End Region


    Public Event SetToolbarBrowserXX2(ByVal eSender As WADfrmTemplateMDIWindow, ByVal Browser As BExHTMLBrowser.BExHTMLBrowser4)
    ''' <summary>
    ''' Raised by UpdateView to give the main toolbar the layout view's HTML control, or Nothing to
    ''' detach it. Closing raises it with Nothing as well.
    ''' </summary>
    Public Event SetToolbarBrowser(ByVal eSender As WADfrmTemplateMDIWindow, ByVal Browser As com.sap.bi.et.wad.wadhtmlediting.WADctlWADHTMLControl)
    ''' <summary>
    ''' Raised by UpdateView with the RTF view's editor when RTFONLY becomes active, and with
    ''' Nothing otherwise.
    ''' </summary>
    Public Event SetToolbarRTF(ByVal eSender As WADfrmTemplateMDIWindow, ByVal iRTF As com.sap.bi.et.wad.wadrtfservices.WADRTFISColorEditor)
    ''' <summary>
    ''' Raised by UpdateView with the tabular view's list when the list view becomes active, and
    ''' with Nothing otherwise.
    ''' </summary>
    Public Event SetToolbarOverview(ByVal eSender As WADfrmTemplateMDIWindow, ByVal iOverview As com.sap.bi.et.wad.ui.Forms.ListView)


    ''' <summary>
    ''' Subscribed to the shared factory event in Load, so every open window receives every rename.
    ''' The reference check limits the title update to the window that owns the renamed template.
    ''' </summary>
    Private Sub OnTemplateRenamed(ByVal iTemp As WebTemplate, ByVal iOldTechName As String)
        If Not iTemp Is oMyTemplate Then
            Exit Sub
        End If
        UpdateTitle()
    End Sub

    ''' <summary>
    ''' Every change refreshes the title. Only a SWITCH_DATA_BINDING change rebuilds the view that
    ''' is currently shown.
    ''' </summary>
    Private Sub mYTemplate_TemplateChanged(ByVal iTemplate As WebTemplate, ByVal iArgs As WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged
        If Not iTemplate Is MyTemplate Then
            Exit Sub
        End If
        com.sap.bi.et.common.appl.Log.Push(" MDIWindow:Template Changed !  " & Me.Name & "/" & Me.GetType().Name)
        UpdateTitle()
        ' Passing SWITCH_DATA_BINDING as the last state makes UpdateView skip writing the old
        ' editor content back. It also skips the undo snapshot and the TemplateChanged event at
        ' its end, which keeps this handler from being re-entered by its own rebuild.
        If iArgs.ChangeType = WebTemplate.TemplateChangedEventArgs.EnumTemplateChangedEventType.SWITCH_DATA_BINDING Then
            ShowRefreshPanel(True)
            UpdateView(GlobalConst.ToolbarStatus.SWITCH_DATA_BINDING, tabLayoutTab.SelectedTab.TabIndex)
            ShowRefreshPanel(False)
        End If

    End Sub
    ''' <summary>
    ''' Converts the state the template requests into a view this window can show. For BROWSER: an
    ''' initial or regular pattern goes to the wizard, a BI container to the wizard, a list template
    ''' to the pattern navigator, and other types to the registry default tab. A PATTERN that is
    ''' neither initial nor a pattern keeps BROWSER. Every other request except -9 is replaced by
    ''' the default tab; -9 is passed through, and UpdateView answers it with the RTF tab.
    ''' </summary>
    Private Sub mYTemplate_TemplateUpdateView(ByVal iTemplate As WebTemplate, ByVal iNewState As Integer) Handles oMyTemplate.UpdateView
        If Not iTemplate Is MyTemplate Then
            Exit Sub
        End If
        com.sap.bi.et.common.appl.Log.Push(" MDIWindow: UpdateView Changed !  " & Me.Name & "/" & Me.GetType().Name & " to: " + iNewState.ToString)
        UpdateTitle()
        If iNewState = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.BROWSER Then
            If Not oMyTemplate Is Nothing Then
                Select Case oMyTemplate.TemplateType
                    Case com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType.PATTERN
                        If oMyTemplate.isInitialPattern Then
                            iNewState = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD
                        ElseIf oMyTemplate.isPattern Then
                            iNewState = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD
                        End If

                    Case com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType.BICONTAINER
                        iNewState = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD


                    Case com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType.LISTTEMPLATE
                        iNewState = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR


                    Case Else
                        iNewState = getDefaultInitialView
                End Select
            End If
        ElseIf iNewState <> -9 Then
            iNewState = getDefaultInitialView
        End If
        ShowRefreshPanel(True)
        ' The template's own CurrentView is the last state, so UpdateView can write back the
        ' content of the view being left.
        UpdateView(oMyTemplate.CurrentView, iNewState)
        ShowRefreshPanel(False)
    End Sub
    ''' <summary>
    ''' Shared by all windows. It is raised with True when a window with a template activates and
    ''' with False on each deactivation.
    ''' </summary>
    Public Shared Event MDIStateChanged(ByVal iStateActivated As Boolean)

    ''' <summary>
    ''' Shared re-entrancy flag. It is set while one window's Activated handler runs, because
    ''' ActivateMe and MainForm.Show can activate other windows. While it is set, OnActivated skips
    ''' the base call, so those windows raise no Activated event.
    ''' </summary>
    Private Shared mOneOtherWindowIsJustActivating As Boolean = False

    ''' <summary>
    ''' Order matters: register this form as active, update menus and the current template in
    ''' ActivateMe, announce the state change, then refresh and show the main form. The shared flag
    ''' is cleared on both normal exits.
    ''' </summary>
    Private Sub WADfrmTemplateMDIWindow_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        If mOneOtherWindowIsJustActivating Then
            Exit Sub
        End If
        mOneOtherWindowIsJustActivating = True
        ' A window without a template is not registered as active and triggers no menu update.
        If MyTemplate Is Nothing Then
            mOneOtherWindowIsJustActivating = False
            Exit Sub
        End If
        WADWindowController.ActiveTemplateForm = Me

        ActivateMe()

        RaiseEvent MDIStateChanged(True)

        WADWindowController.MainForm.Refresh()
        WADWindowController.MainForm.Show()

        mOneOtherWindowIsJustActivating = False
    End Sub

    Private Sub WADfrmTemplateMDIWindow_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        RaiseEvent MDIStateChanged(False)
    End Sub

    ''' <summary>
    ''' Tells the template it is the primary one again whenever focus enters this window.
    ''' </summary>
    Private Sub WADfrmTemplateMDIWindow_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        If Not oMyTemplate Is Nothing Then
            oMyTemplate.RaisePrimaryActivated()
        End If
    End Sub

    Private Sub WADfrmTemplateMDIWindow_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.LostFocus
        Log.Push("$frmLayout.vb:WADfrmTemplateMDIWindow_LostFocus:380$ LostFocus")
    End Sub

    Private Sub WADfrmTemplateMDIWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        BExGlobal.InitDialog(Me, Nothing, True, True, False, False)
        InitTexts()
        ' The shared factory event holds a delegate to this form. Closed removes it again, so a
        ' closed window neither keeps receiving renames nor stays referenced.
        AddHandler com.sap.bi.et.wad.pageobjects.WebTemplateFactory.TemplateRenamed, AddressOf OnTemplateRenamed
        Return
    End Sub
    ''' <summary>
    ''' Tab captions and button texts come from the text pool, with English fallbacks. The image
    ''' indices refer to the shared small image list that is also assigned to the tab control.
    ''' </summary>
    Private Sub InitTexts()
        Dim lToolTip As New System.Windows.Forms.ToolTip()
        Icon = BExSharedImageList.Image2Icon(BExSharedImageList.SmallImageList.Images(459))
        ControlBox = True
        tabLayoutTab.ImageList = BExSharedImageList.SmallImageList

        tpgLayout.Text = BExTextPool.R3Text("ID_WP_TAB_LAYOUT", "Layout")
        tpgLayout.ImageIndex = 454
        tpgRTF.Text = wad.wadconst.WADR3Text.WADText("L01", "XHTML")
        tpgRTF.ImageIndex = 460
        tpgTabularView.Text = wad.wadconst.WADR3Text.WADText("L02", "Overview")
        tpgTabularView.ImageIndex = 456

        btnExecuteAction.Text = wad.wadconst.WADR3Text.WADText("X01", "Edit")
        lToolTip.SetToolTip(btnExecuteAction, wad.wadconst.WADR3Text.WADText("X37", "Edit with Pattern Wizard"))
        btnConvert.Text = wad.wadconst.WADR3Text.WADText("X34", "Convert")
        lToolTip.SetToolTip(btnConvert, wad.wadconst.WADR3Text.WADText("X36", "Convert Pattern to Web Template"))

    End Sub


    ''' <summary>
    ''' FORCED_WO_QUESTION is the only member. The field's default of 0 matches none, and Closing
    ''' treats every value other than FORCED_WO_QUESTION as "ask the user".
    ''' </summary>
    Public Enum CLOSING_TYPE
        FORCED_WO_QUESTION = 1
    End Enum

    Private mCurrectClosingType As CLOSING_TYPE
    Public Property ClosingType() As CLOSING_TYPE
        Get
            Return mCurrectClosingType
        End Get
        Set(value As CLOSING_TYPE)
            mCurrectClosingType = value
        End Set
    End Property

    ''' <summary>
    ''' Raised only when the OnClosing override calls the base class. So while State is blocked,
    ''' this runs only with one of the explicit-close flags set, and then it leaves Cancel untouched
    ''' and the close proceeds without a prompt. Otherwise it brings the template XML up to date,
    ''' detaches the toolbar, and asks whether to close. Any exception is logged and the close is
    ''' not cancelled by this handler.
    ''' </summary>
    Private Sub WADfrmTemplateMDIWindow_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Keeps the Cancel value already present, so the blocked path returns it unchanged.
            Dim lCancel As Boolean = eventArgs.Cancel
            Log.Push("frmTemplateMDIWindow_Closing")
            If State.isBlocked(False) Then
                eventArgs.Cancel = lCancel
                Exit Sub
            End If

            'Update the template & store XML-specific xmlErrContainers
            MyTemplate.ObtainValidAcceptedXMLState()

            RaiseEvent SetToolbarBrowser(Me, Nothing)
            ' The prompt is shown only when the form is not closing with a dialog result. Activate
            ' brings this window to the front so the question appears over the right template.
            If Me.DialogResult = System.Windows.Forms.DialogResult.None Then
                Me.Activate()
                If ClosingType <> CLOSING_TYPE.FORCED_WO_QUESTION Then
                    lCancel = Not WADTemplateController.PromptTemplateClose(MyTemplate)
                End If
                If lCancel Then
                    Log.Push("Cancel Application Close")
                    eventArgs.Cancel = lCancel
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the close has been accepted. It unsubscribes the shared rename event first, then
    ''' lets the controller close the template.
    ''' </summary>
    Private Sub WADfrmTemplateMDIWindow_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Try
            RemoveHandler com.sap.bi.et.wad.pageobjects.WebTemplateFactory.TemplateRenamed, AddressOf OnTemplateRenamed
            WADTemplateController.CloseTemplate(MyTemplate, True)
            ' Assigning Nothing through the property also clears the layout and RTF views'
            ' templates and detaches the WithEvents handlers from the old template.
            MyTemplate = Nothing

            AllMyChildren("Close")

            If Not ctlLayout Is Nothing Then
                ctlLayout.MyTemplate = Nothing
            End If
            If Not ctlRTF Is Nothing Then
                'To avoid memoryleaks of unmanagend objects hold by RTFEditor maybe '
                'the whole HTML editing window should be disposed when the mdi window is closed
                ctlRTF.MyTemplate = Nothing
            End If
        Catch ex As Exception
            BExOutputServices.OutputEx(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the tab with the switch handler suppressed; the previous flag is saved and restored,
    ''' so calls may nest. Unless the wizard or the text box is showing, the view is then rebuilt
    ''' with SWITCH_DATA_BINDING as the last state, so no editor content is written back and no
    ''' snapshot is stored.
    ''' </summary>
    Public Sub RestoreSelectedIndex(ByVal lIndex As Integer)
        Dim lLocalIndex As Integer = lIndex
        Dim lTmpState As Boolean = mSettingSelectedTab
        mSettingSelectedTab = True
        SelectTab(lLocalIndex)
        mSettingSelectedTab = lTmpState


        pTabLayoutOldIndex = lLocalIndex

        If Not ctlWizard Is Nothing AndAlso ctlWizard.Visible Then Return
        If Not ctlTextmode Is Nothing AndAlso ctlTextmode.Visible Then Return

        ' Read again from the control, because SelectTab falls back to the RTF page for an unknown
        ' index; the value then differs from the argument.
        pTabLayoutOldIndex = tabLayoutTab.SelectedTab.TabIndex
        ShowRefreshPanel(True)
        UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.SWITCH_DATA_BINDING, pTabLayoutOldIndex)
        ShowRefreshPanel(False)


    End Sub
    ''' <summary>
    ''' Set around programmatic tab selection. While it is True, tabLayoutTab_Switch ignores
    ''' SelectedIndexChanged, and UpdateView only re-enables the tab control and returns.
    ''' </summary>
    Dim mSettingSelectedTab As Boolean = False
    ''' <summary>
    ''' Tab index the view was last built for; -1 before any build.
    ''' </summary>
    Private pTabLayoutOldIndex As Integer = -1

    ''' <summary>
    ''' Only user-driven tab changes made after Init reach UpdateView. The last state is the
    ''' template's CurrentView and the next state is the new page's TabIndex, used directly as a
    ''' ToolbarStatus value.
    ''' </summary>
    Private Sub tabLayoutTab_Switch(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabLayoutTab.SelectedIndexChanged
        If mSettingSelectedTab Then
            Exit Sub
        End If
        If Not oInitialized Then
            Exit Sub
        End If

        Dim lNextState As Integer = 0
        lNextState = tabLayoutTab.SelectedTab.TabIndex

        Log.Push("Tab Layout switch to " & oMyTemplate.CurrentView.ToString & "->" & lNextState.ToString)

        ShowRefreshPanel(True)
        UpdateView(oMyTemplate.CurrentView, lNextState)
        ShowRefreshPanel(False)

    End Sub


#Region "Refresh Thread components"
    ''' <summary>
    ''' Shared by all windows. ShowRefreshPanel(True) assigns a new background thread object running
    ''' RefreshPicture, and ShowRefreshPanel(False) drops the reference.
    ''' </summary>
    Private Shared lRefreshThread As Thread

    ''' <summary>
    ''' Shows or hides the info panel around long view switches; callers pair True and False around
    ''' UpdateView. The explicit Refresh calls and DoEvents let the panel paint before the UI thread
    ''' blocks. DoEvents also lets other pending messages run at this point.
    ''' </summary>
    Private Sub ShowRefreshPanel(ByVal iOnOff As Boolean)
        SuspendLayout()
        If iOnOff Then
            lRefreshThread = New Thread(AddressOf RefreshPicture)

            ' A background thread does not keep the process alive when the application exits.
            lRefreshThread.IsBackground = True
            lRefreshThread.Name = "ImageRefresher"

            pnlInfo.Visible = True
        Else
            pnlInfo.Visible = False
            lRefreshThread = Nothing
        End If
        pnlInfo.Refresh()
        Me.Refresh()
        ResumeLayout()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Repaints the panel every 50 ms in an endless loop. It ends only when an exception is thrown,
    ''' and that exception is swallowed.
    ''' </summary>
    Private Sub RefreshPicture()
        Try
            While True
                pnlInfo.Refresh()
                pnlInfo.Update()
                Thread.Sleep(50)
            End While
        Catch ex As Exception

        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Takes a Welcome tab constant. It creates the view control for that tab if needed, makes the
    ''' tab and control visible, and selects the page with mSelfSelectingTab set so the nested
    ''' UpdateView call returns at once. Only a newly created control is added to its page and
    ''' initialized. An unknown constant, or an existing control, ends after the "Already
    ''' initialized" log.
    ''' </summary>
    Private Sub AssureTabControlInitialized(ByVal iTabIndex As Integer)
        Dim lCtl As IWADctlView = Nothing

        Log.Push("Assure Initialized : " & iTabIndex)
        Dim lTab As System.Windows.Forms.TabPage = Nothing
        Dim lCtlParent As System.Windows.Forms.Control

        Select Case iTabIndex
            Case com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT
                If ctlLayout Is Nothing Then
                    lTab = tpgLayout
                    ctlLayout = New WADctlEditViewLayout
                    ctlLayout.Name = "ctlLayout"
                    lCtl = ctlLayout
                End If
                tabLayoutTab.Visible = True
                tpgLayout.Visible = True
                ctlLayout.Visible = True
                mSelfSelectingTab = True
                tabLayoutTab.SelectedTab = tpgLayout
                mSelfSelectingTab = False
            Case com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF
                If ctlRTF Is Nothing Then

                    lTab = tpgRTF
                    ctlRTF = New WADctlEditViewRTF
                    ctlRTF.Name = "ctlRTF"
                    Log.Push("Creating RTF")

                    lCtl = ctlRTF
                End If
                tabLayoutTab.Visible = True
                tpgRTF.Visible = True
                ctlRTF.Visible = True
                mSelfSelectingTab = True
                tabLayoutTab.SelectedTab = tpgRTF
                mSelfSelectingTab = False
            Case com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST
                If ctlTabularView Is Nothing Then
                    lTab = Me.tpgTabularView
                    ctlTabularView = New WADctlEditViewTabularView
                    ctlTabularView.Name = "ctlTabularView"
                    Log.Push("Creating Tabular View")

                    lCtl = ctlTabularView
                End If
                tabLayoutTab.Visible = True
                tpgTabularView.Visible = True
                ctlTabularView.Visible = True
                mSelfSelectingTab = True
                tabLayoutTab.SelectedTab = tpgTabularView
                mSelfSelectingTab = False

        End Select

        If lCtl Is Nothing Then
            Log.Push("$Already initialized")
            Exit Sub
        End If

        lCtlParent = CType(lCtl, System.Windows.Forms.Control)

        Me.SuspendLayout()
        With lTab
            .SuspendLayout()
            .Controls.Add(lCtlParent)
            With lCtlParent
                .Location = New System.Drawing.Point(0, 0)
                ' Sized to the page and anchored on all four sides, so the control keeps filling
                ' the page when the window is resized.
                .Size = New System.Drawing.Size(lTab.Width, lTab.Height)
                .Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                                         Or System.Windows.Forms.AnchorStyles.Left) _
                                         Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                .Font = New System.Drawing.Font(wadconst.GlobalConst.Fonts.StandardFontFamily, 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            End With
            .ResumeLayout()
        End With

        ResumeLayout()

        lTab.Refresh()
        ' The template is cleared before Init and assigned afterwards, so Init always runs without
        ' a template and the template reaches the view only through its setter.
        lCtl.MyTemplate = Nothing
        lCtl.Init()
        lCtl.MyTemplate = MyTemplate

    End Sub

    ''' <summary>
    ''' Title format is "&lt;long text&gt; - &lt;technical name&gt;". It needs MyTemplate to be set.
    ''' </summary>
    Private Sub UpdateTitle()
        Me.Text = MyTemplate.TxtLG & " - " & MyTemplate.TechName
        Return
    End Sub


    ''' <summary>
    ''' True only while AssureTabControlInitialized assigns SelectedTab. UpdateView returns
    ''' immediately while it is set, before State.Busy, so the page change it causes starts no
    ''' nested switch.
    ''' </summary>
    Dim mSelfSelectingTab As Boolean = False
    ''' <summary>
    ''' Moves from view iLastState to iNextView. It writes the old editor's content into the
    ''' template, builds the new view from the template, records the view as the template's
    ''' CurrentView, updates menus and toolbars, and normally stores an undo snapshot. iRefresh
    ''' forces a rebuild when both states are equal. Every exit after State.Busy calls State.Free,
    ''' so any new early return must do the same.
    ''' </summary>
    Private Sub UpdateView(ByVal iLastState As Integer, ByVal iNextView As Integer, Optional ByVal iRefresh As Boolean = False)

        If mSelfSelectingTab Then Exit Sub
        Try
            State.Busy([Call].WADWriteCheck, "Update View", Nothing)
            Log.Push("$frmTemplateMDIWindow.vb:UpdateView:664$ UpdateView() Tab=" & iNextView.ToString)
            tabLayoutTab.Enabled = False

            ' A programmatic selection only re-enables the tab control and returns, without a
            ' rebuild.
            If mSettingSelectedTab Then
                SetTabLayoutTabEnabled(True)
                tabLayoutTab.Refresh()
                State.Free()
                Exit Sub
            End If


            ' Logs combinations of template type and target view that are not supported; it never
            ' changes iNextView.
            ExecuteSwitchGuard(iNextView)


            ' A text-edit-only template that is not a pattern can only be shown in the RTF view,
            ' whatever was requested.
            If Not oMyTemplate Is Nothing AndAlso Not oMyTemplate.isInitialPattern AndAlso Not oMyTemplate.isPattern AndAlso (oMyTemplate.isTexteditonly) Then
                Log.Debug.Assert((iNextView = GlobalConst.ToolbarStatus.RTFONLY), "No information provided", "")
                iNextView = GlobalConst.ToolbarStatus.RTFONLY
            End If
            ' A layout request for a template that cannot be shown in layout view is redirected to
            ' RTFONLY.
            If iNextView = GlobalConst.ToolbarStatus.LAYOUT AndAlso Not oMyTemplate Is Nothing AndAlso Not oMyTemplate.isLayoutViewCapable Then
                ' VIEW_CAPABILITY Replace-Info: Pattern
                iNextView = GlobalConst.ToolbarStatus.RTFONLY
            End If

            If Not mCreated Then
                Log.Debug.Fail("NOT CREATED!?", "")
                SetTabLayoutTabEnabled(True)
                tabLayoutTab.Refresh()
                State.Free()
                Exit Sub
            End If

            ' Before Init has finished, the control for the selected tab is only created, and the
            ' method returns; no content is moved.
            If Not oInitialized Then
                AssureTabControlInitialized(tabLayoutTab.SelectedTab.TabIndex)
                pTabLayoutOldIndex = tabLayoutTab.SelectedTab.TabIndex
                Log.Debug.Fail("Not INitialized", "")
                SetTabLayoutTabEnabled(True)
                tabLayoutTab.Refresh()
                State.Free()
                Exit Sub
            End If
            ' -9 selects the RTF page without triggering a switch and targets RTFONLY. Leaving the
            ' wizard takes precedence over the requested target and always ends in the pattern
            ' navigator, with the RTF page selected behind it. Neither branch writes content back
            ' from the previous view.
            If iNextView = -9 Then
                mSettingSelectedTab = True
                Me.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
                mSettingSelectedTab = False
                iNextView = GlobalConst.ToolbarStatus.RTFONLY
            ElseIf iLastState = GlobalConst.ToolbarStatus.TEMPLATEWIZARD Then
                mSettingSelectedTab = True
                Me.SelectTab(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
                mSettingSelectedTab = False
                iNextView = GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR
            ElseIf (iLastState = iNextView) And (Not iRefresh) Then
                'Do not shift view - e.g. as happens when content update in Browser is triggered
                Log.Debug.Fail("NO OP!", "")
                SetTabLayoutTabEnabled(True)
                tabLayoutTab.Refresh()
                State.Free()
                Exit Sub
            Else
                Select Case iLastState
                    Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT
                        ' Writes the layout editor's HTML back into the template XML. If the
                        ' editor control is disposed afterwards, the switch is abandoned before
                        ' any view is touched.
                        Dim lConverted As Boolean = ctlLayout.HTMLEdit2TemplateXML(False)
                        If ctlLayout.ocxDHTMLEdit.OCXDisposed Then
                            SetTabLayoutTabEnabled(True)
                            tabLayoutTab.Refresh()
                            State.Free()
                            Exit Sub
                        End If
                        ctlLayout.DeActivateBlockingView()
                    Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY
                        ' If the RTF source cannot be applied to the template, the RTF page is
                        ' reselected and the switch is abandoned, so the user stays in the editor
                        ' with their text.
                        If Not ctlRTF.RTFToUpdatedTemplate(False, True, True) Then
                            mSettingSelectedTab = True
                            Me.SelectTab(com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
                            mSettingSelectedTab = False
                            SetTabLayoutTabEnabled(True)
                            tabLayoutTab.Refresh()
                            State.Free()
                            Exit Sub
                        End If
                        ctlRTF.DeActivateBlockingViewIfmY()
                    ' These states have no editor content to write back into the template.
                    Case GlobalConst.ToolbarStatus.BROWSER, GlobalConst.ToolbarStatus.SWITCH_DATA_BINDING, _
                        GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, _
                        GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, _
                        GlobalConst.ToolbarStatus.TEMPLATEWIZARD
                    Case Else
                        Log.Debug.Fail("WHY THIS", "")
                End Select
            End If


            MyTemplate.WebTemplateRepresentation = Nothing

            ' The text box and the wizard stay visible only if they are the target view.
            If Not ctlTextmode Is Nothing Then ctlTextmode.Visible = iNextView = GlobalConst.ToolbarStatus.TEXTAREA
            If Not ctlWizard Is Nothing Then ctlWizard.Visible = iNextView = GlobalConst.ToolbarStatus.TEMPLATEWIZARD

            ' Leaving the browser state with a BI container template always ends in the wizard.
            If iLastState = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.BROWSER Then
                If oMyTemplate.TemplateType = wad.wadconst.IWebTemplate.EnumTemplateType.BICONTAINER Then
                    iNextView = GlobalConst.ToolbarStatus.TEMPLATEWIZARD
                End If
            End If


            ' Runs on every switch before the target view loads the XML. Each element returned
            ' gets a new unique name written into its "name" attribute, and the status bar shows a
            ' warning.
            Dim lAllowedNames As Collections.ArrayList = MyTemplate.CheckItemAndDataproviderNamesAllowed()
            If Not lAllowedNames Is Nothing AndAlso lAllowedNames.Count <> 0 Then
                Dim lDef As System.Xml.XmlElement
                Dim lName As String
                Dim lNewName As String
                For Each lDef In lAllowedNames
                    lName = lDef.GetAttribute("name")
                    lNewName = MyTemplate.CreateUniqueSensefulItemOrDpName(lDef)
                    lDef.SetAttribute("name", lNewName)
                Next lDef
                com.sap.bi.et.common.BExSB.BExSBMgr.SetStatusBarWAD(com.sap.bi.et.common.BExSB.BExSBMsg.EnumBEXSBState.WARNING, "Duplicate item/dataprovider names adjusted automatically.", Nothing)
            End If


            ' Builds the target view from the template. Layout, RTF and list also store their tab
            ' in the registry, which getDefaultInitialView reads for the next window.
            Select Case iNextView
                Case GlobalConst.ToolbarStatus.LAYOUT
                    BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)
                    AssureTabControlInitialized(GlobalConst.Welcome.Tabs.NEWTALK.TAB_LAYOUT)

                    ctlLayout.TemplateXML2HTMLEdit()
                    ctlLayout.ActivateBlockingView()
                    ' If the layout editor control is disposed after loading, the method returns
                    ' after freeing State but without re-enabling the tab control.
                    If ctlLayout.ocxDHTMLEdit.OCXDisposed Then
                        State.Free()
                        Exit Sub
                    End If

                Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY
                    BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
                    AssureTabControlInitialized(GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
                    ctlRTF.setRTFfromTemplate()
                    ctlRTF.ActivateBlockingView()
                Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN
                    BExRegistryServices.RegistrySetInt("WAD", "MDIINITIALTAB", com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
                    AssureTabControlInitialized(com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_LIST)
                    ctlTabularView.Visible = True

                    ctlTabularView.UpdateView()
                    ctlTabularView.ActivateBlockingView()
                Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEXTAREA
                    ctlTextmode.Visible = True
                Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR

                ' The wizard replaces the tab control. On first use the template is assigned
                ' before docking, and the control is added hidden and only then shown. Each entry
                ' restarts it at step 1.
                Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD
                    tabLayoutTab.Visible = False
                    If ctlWizard Is Nothing Then
                        ctlWizard = New com.sap.bi.et.wad.wiz.WADctlEditViewTemplateWizard()
                        ctlWizard.SuspendLayout()
                        ' CAUTION - order is crucial!

                        ctlWizard.MyTemplate = Me.oMyTemplate
                        ctlWizard.Dock = System.Windows.Forms.DockStyle.Fill
                        ctlWizard.Visible = False

                        Me.Controls.Add(ctlWizard)
                        ctlWizard.Visible = True
                        ctlWizard.ResumeLayout()
                    End If
                    ctlWizard.CurrentStep = 1
                    ctlWizard.Visible = True
                Case Else
                    Log.Debug.Fail("NEVER", "")
            End Select

            ' Text mode ends here: the pattern navigator, toolbars, the template's CurrentView and
            ' the snapshot are left unchanged.
            If Not ctlTextmode Is Nothing AndAlso ctlTextmode.Visible Then
                SetTabLayoutTabEnabled(True)
                tabLayoutTab.Refresh()
                State.Free()
                Exit Sub
            End If

            ' Hidden for every target, then shown again only for PATTERN_NAVIGATOR in the next
            ' Select.
            pnlPatternNavigator.Visible = False

            Select Case iNextView
                Case GlobalConst.ToolbarStatus.LAYOUT
                    tabLayoutTab.Visible = True
                Case GlobalConst.ToolbarStatus.RTFONLY
                    If Not ctlRTF Is Nothing Then
                        ctlRTF.ActivateBlockingView()
                    End If
                    tabLayoutTab.Visible = True

                Case GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN
                    tabLayoutTab.Visible = True
                Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEXTAREA
                    ctlTextmode.Visible = True
                    tabLayoutTab.Visible = False
                    Message.MsgBox("nowtextedit", MsgBoxStyle.OkOnly, Nothing)
                Case GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR

                    pnlPatternNavigator.Visible = True
                    LoadTextsForPatternNavigator()
                Case GlobalConst.ToolbarStatus.TEMPLATEWIZARD

                    tabLayoutTab.Visible = False
                    ctlWizard.InitControl(oMyTemplate)

                Case Else
                    Log.Debug.Fail("WHY" + iNextView.ToString, "")
            End Select

            ' tabLayoutTab_Switch and the template's UpdateView handler pass this value as the
            ' last state on the next switch.
            oMyTemplate.CurrentView = iNextView

            ' Only the layout view passes its HTML control to the main form's menus.
            If iNextView = GlobalConst.ToolbarStatus.LAYOUT AndAlso Not ctlLayout Is Nothing Then
                WADWindowController.IWADMainForm.UpdateMenuToolbarAccordingToTab(iNextView, ctlLayout.ocxDHTMLEdit)
            Else
                WADWindowController.IWADMainForm.UpdateMenuToolbarAccordingToTab(iNextView, Nothing)
            End If

            ' For layout, RTF and list, exactly one toolbar event carries the view's control and
            ' the other two carry Nothing. Every other view clears all three.
            If iNextView = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT Then
                RaiseEvent SetToolbarBrowser(Me, ctlLayout.ocxDHTMLEdit)
                RaiseEvent SetToolbarRTF(Me, Nothing)
                RaiseEvent SetToolbarOverview(Me, Nothing)
            ElseIf iNextView = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY Then
                RaiseEvent SetToolbarBrowser(Me, Nothing)
                RaiseEvent SetToolbarRTF(Me, ctlRTF.ocxRTFHTML)
                RaiseEvent SetToolbarOverview(Me, Nothing)
            ElseIf iNextView = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN Then
                RaiseEvent SetToolbarBrowser(Me, Nothing)
                RaiseEvent SetToolbarRTF(Me, Nothing)
                RaiseEvent SetToolbarOverview(Me, ctlTabularView.lsvMItems)
            Else
                RaiseEvent SetToolbarBrowser(Me, Nothing)
                RaiseEvent SetToolbarRTF(Me, Nothing)
                RaiseEvent SetToolbarOverview(Me, Nothing)
            End If

            pTabLayoutOldIndex = tabLayoutTab.SelectedTab.TabIndex

            oMyTemplate.RaiseEventUpdateSecondaryView()


            ' Stores an undo snapshot labelled with both numeric states, then raises
            ' TemplateChanged, which among other things updates this window's title. Rebuilds for
            ' SWITCH_DATA_BINDING skip both steps.
            If iLastState <> com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.SWITCH_DATA_BINDING Then
                MyTemplate.StoreStep(WADSnapShots.UDController.MakeNewSnapshot(MyTemplate, 3, com.sap.bi.et.wad.wadconst.WADR3Text.WADText("U06", "Switch &1 to &2 ", iLastState.ToString, iNextView.ToString), Nothing))
                MyTemplate.RaiseEventTemplateChanged()
            End If
            SetTabLayoutTabEnabled(True)
            tabLayoutTab.Refresh()
            State.Free()
            Exit Sub

        Catch ex As Exception
            Log.Trace.Exception(ex, "exception. back to starting point.")
            SelectTab(iLastState)
            SetTabLayoutTabEnabled(True)
            tabLayoutTab.Refresh()
            State.Free()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the pattern navigator texts from the template's bi:pattern element. A "text" attribute
    ''' is substituted for &amp;1 in the two text-pool messages. Otherwise a "type" attribute is
    ''' looked up as a layoutnode typename in the dialog configuration XML, using its DESCRIPTION
    ''' and CAPTION with fallbacks "none" and "unknown". Without a pattern element, only the long
    ''' text is cleared.
    ''' </summary>
    Private Sub LoadTextsForPatternNavigator()
        Dim lpattern As System.Xml.XmlElement = CType(oMyTemplate.XML.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr), System.Xml.XmlElement)
        If Not lpattern Is Nothing Then

            If lpattern.HasAttribute("text") Then

                txtObjectLongText.Text = wadconst.WADR3Text.WADText("998", "This Web Template is based on the BI Pattern '&1'. Use the Pattern Wizard for editing it.", lpattern.GetAttribute("text"))
                txtObjectInfo.Text = wadconst.WADR3Text.WADText("999", "BI Pattern Web Template for '&1'", lpattern.GetAttribute("text"))

            ElseIf lpattern.HasAttribute("type") Then

                Dim xLayoutViewConfig As XmlDocument
                xLayoutViewConfig = wadconst.Resources.DialogConfigNewXDoc
                Dim lLayoutNodeDef As XmlNode = xLayoutViewConfig.SelectSingleNode("//tw:layoutnode[@typename='" & lpattern.GetAttribute("type") & "']", wadconst.BINamespaceManager.xmlnsmgr)

                If Not lLayoutNodeDef Is Nothing Then

                    Dim Shortcaption As String = BExXMLServices.BExXMLShared.ParseAttrStringVal(lLayoutNodeDef, "CAPTION", "unknown")
                    Dim Longcaption As String = BExXMLServices.BExXMLShared.ParseAttrStringVal(lLayoutNodeDef, "DESCRIPTION", "none")
                    Dim Templatetype As String = BExXMLServices.BExXMLShared.ParseAttrStringVal(lLayoutNodeDef, "typename", "NONE")

                    txtObjectLongText.Text = Longcaption
                    txtObjectInfo.Text = Shortcaption

                End If

            Else
                Log.Trace.Fail("No Pattern Name?", "")
            End If
        Else
            Log.Trace.Fail("Not generated?", "")
            txtObjectLongText.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Allowed targets per template type: initial patterns and patterns only the wizard, BI
    ''' containers only the wizard, list templates the pattern navigator or the wizard, other types
    ''' anything. A disallowed target is only logged.
    ''' </summary>
    Private Sub ExecuteSwitchGuard(ByVal iNextView As Integer)
        If Not oMyTemplate Is Nothing Then
            Select Case oMyTemplate.TemplateType
                Case com.sap.bi.et.wad.wadconst.IWebTemplate.EnumTemplateType.PATTERN

                    If oMyTemplate.isInitialPattern AndAlso (iNextView <> wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD) Then
                        Log.Trace.Fail("not supported switch", "")
                    ElseIf oMyTemplate.isPattern AndAlso (iNextView <> wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD) Then
                        Log.Trace.Fail("not supported switch", "")
                    End If

                Case wad.wadconst.IWebTemplate.EnumTemplateType.BICONTAINER
                    If iNextView <> wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD Then
                        Log.Trace.Fail("not supported switch", "")
                    End If
                Case wad.wadconst.IWebTemplate.EnumTemplateType.LISTTEMPLATE
                    If iNextView <> wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR AndAlso iNextView <> wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD Then
                        Log.Trace.Fail("not supported switch", "")
                    End If
            End Select


        End If
    End Sub
    ''' <summary>
    ''' Logs a debug failure on entry, then shows the container for the given state and updates the
    ''' main form's menus. Unlike UpdateView, it writes nothing into the template, stores no
    ''' snapshot and raises no toolbar events.
    ''' </summary>
    Private Sub UpdateViewXXXZf(ByVal iTab As Integer)
        Log.Debug.Fail("NEVER", "")

        Log.Push("$frmTemplateMDIWindow.vb:UpdateView:664$ UpdateView() Tab=" & iTab.ToString)
        Select Case iTab
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT
                tabLayoutTab.Visible = True
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY
                If Not ctlRTF Is Nothing Then
                    ctlRTF.ActivateBlockingView()
                End If
                tabLayoutTab.Visible = True
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEXTAREA
                ctlTextmode.Visible = True
                tabLayoutTab.Visible = False
                Message.MsgBox("nowtextedit", MsgBoxStyle.OkOnly, Nothing)
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD
                If ctlWizard Is Nothing Then
                    ctlWizard = New com.sap.bi.et.wad.wiz.WADctlEditViewTemplateWizard()
                    ctlWizard.SuspendLayout()
                    ctlWizard.MyTemplate = Me.oMyTemplate
                    ctlWizard.Dock = System.Windows.Forms.DockStyle.Fill
                    Me.Controls.Add(ctlWizard)
                    ctlWizard.ResumeLayout()
                End If
                ctlWizard.InitControl(oMyTemplate)
            Case Else
                Log.Debug.Fail("Unknown Target State!", "")
        End Select

        If iTab = GlobalConst.ToolbarStatus.LAYOUT AndAlso Not ctlLayout Is Nothing Then
            WADWindowController.MainForm.UpdateMenuToolbarAccordingToTab(iTab, ctlLayout.ocxDHTMLEdit)
        Else
            WADWindowController.MainForm.UpdateMenuToolbarAccordingToTab(iTab, Nothing)
        End If
        Return
    End Sub


    ''' <summary>
    ''' Makes this window's template the factory's current one and updates the main form's menus.
    ''' The layout editor is passed only when it exists and the layout tab is selected; otherwise
    ''' CurrentView is passed with no control. Finally the template is told it is primary.
    ''' </summary>
    Private Sub ActivateMe()
        Log.Push("$TMPLMDIWINDOW:ActivateMe" & MyTemplate.TxtLG)
        Log.Push("Active Window: " & MyTemplate.TxtLG)

        WebTemplateFactory.ActivateTemplateIfNotCurrent(MyTemplate)

        If Not ctlLayout Is Nothing AndAlso tabLayoutTab.SelectedTab.TabIndex = com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT Then
            WADWindowController.MainForm.UpdateMenuToolbarAccordingToTab(tabLayoutTab.SelectedTab.TabIndex, ctlLayout.ocxDHTMLEdit)
        Else
            WADWindowController.MainForm.UpdateMenuToolbarAccordingToTab(CurrentView, Nothing)
        End If


        oMyTemplate.RaisePrimaryActivated()

        Return

    End Sub
#Region "help functions & View Switching Enhancement"
    ''' <summary>
    ''' For the layout, pattern navigator and list views, UpdateView is called with equal states and
    ''' iRefresh True, so the no-op branch is bypassed. The current content is written back and
    ''' reloaded, and a snapshot is stored because the last state is not SWITCH_DATA_BINDING.
    ''' Example: in layout view the editor HTML goes into the XML, the editor is reloaded, and an
    ''' undo step is recorded. Any other view only fails an assertion.
    ''' </summary>
    Public Sub CheckAndCreateRestorePoint()


        Select Case CurrentView
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT
                ShowRefreshPanel(True)
                Me.UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT, True)
                ShowRefreshPanel(False)
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR
                ShowRefreshPanel(True)
                Me.UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, True)
                ShowRefreshPanel(False)
            Case com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN
                ShowRefreshPanel(True)
                Me.UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN, True)
                ShowRefreshPanel(False)
            Case Else
                Log.Debug.Assert(False, "No information provided", "")
        End Select

    End Sub
#End Region
    'Enhancement:    Save and Restore of Control State of Template Views
    'of Layout view
    Public Sub view_OnSerializeStep(ByVal esender As Object, ByVal eargs As com.sap.bi.et.wad.WADSnapShots.UDSerializeStepEventArgs) Handles oMyTemplate.SerializeStep
        ' Only the window whose template is serializing adds its context: the form data plus the
        ' selected tab's TabIndex as a string.
        If oMyTemplate Is esender Then
            eargs.AddContext(Me, New com.sap.bi.et.wad.controllib.FormSerializationData(Me, tabLayoutTab.SelectedTab.TabIndex.ToString))
        End If
    End Sub
    ''' <summary>
    ''' Reverses view_OnSerializeStep. A step without context for this form is ignored. Data is the
    ''' TabIndex string written there, so Integer.Parse sees a plain integer, and -1 skips the tab
    ''' restore. The template is reassigned from the step's primary object only after the view has
    ''' been rebuilt.
    ''' </summary>
    Public Sub view_OnRestoreStep(ByVal esender As Object, ByVal iArgs As com.sap.bi.et.wad.WADSnapShots.UDDeSerializeStepEventArgs) Handles oMyTemplate.RestoreStep
        Dim lTabIndex As Integer
        Dim lRestoredData As Object = iArgs.GetMyContext(Me)
        If lRestoredData Is Nothing Then
            Exit Sub
        End If

        With CType(lRestoredData, com.sap.bi.et.wad.controllib.FormSerializationData)
            .FormRestore(Me)
            lTabIndex = Integer.Parse(CStr(.Data))
        End With
        If lTabIndex <> -1 Then
            RestoreSelectedIndex(lTabIndex)
        End If
        MyTemplate = CType(iArgs.PrimaryObject, WebTemplate)


    End Sub


    ''' <summary>
    ''' True only while the wizard-abort handler calls Close, so OnClosing lets the window close
    ''' even while State is blocked.
    ''' </summary>
    Dim lExplicitCloseOfPatternWizard As Boolean = False

    ''' <summary>
    ''' Aborting the wizard closes the whole window for a pattern template. Otherwise it returns to
    ''' the pattern navigator.
    ''' </summary>
    Private Sub ctlWizard_Wizard_Aborted(ByVal iSender As Object, ByVal iArgs As EventArgs) Handles ctlWizard.Wizard_Aborted
        If oMyTemplate.isPattern Then
            lExplicitCloseOfPatternWizard = True
            Me.Close()
            lExplicitCloseOfPatternWizard = False
        Else
            ShowRefreshPanel(True)
            UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR)
            ShowRefreshPanel(False)

        End If
    End Sub

    ''' <summary>
    ''' Saves first, through Save As if requested, then hides the wizard. A text-edit-only template
    ''' has its RTF page prepared before UpdateView is called; other templates go to the pattern
    ''' navigator. Errors are then refreshed and TemplateChanged is raised so listeners see the
    ''' saved state.
    ''' </summary>
    Private Sub ctlWizard_Wizard_Finished(ByVal iSender As Object, ByVal iArgs As EventArgs, ByVal iSaveAs As Boolean) Handles ctlWizard.Wizard_Finished
        ctlWizard_Save_Template(iSender, oMyTemplate, iSaveAs)
        ctlWizard.Visible = False

        If oMyTemplate.isTexteditonly Then
            SelectTab(com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
            AssureTabControlInitialized(com.sap.bi.et.wad.wadconst.GlobalConst.Welcome.Tabs.NEWTALK.TAB_RTF)
            ShowRefreshPanel(True)
            UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY)
            ShowRefreshPanel(False)
        Else
            ShowRefreshPanel(True)
            UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR)
            ShowRefreshPanel(False)
        End If


        WebTemplateFactory.ForceErrorsUpdate(oMyTemplate)
        oMyTemplate.RaiseEventTemplateChanged()

    End Sub
    ''' <summary>
    ''' Chooses between Save As and Save on WADTemplateController.
    ''' </summary>
    Private Sub ctlWizard_Save_Template(ByVal iSender As Object, ByVal iTempl As WebTemplate, ByVal iSaveAs As Boolean)
        If iSaveAs Then
            WADTemplateController.DoSaveTemplateAs()

        Else
            WADTemplateController.DoSaveTemplate()

        End If

    End Sub


    ''' <summary>
    ''' While State is blocked and neither explicit-close flag is set, the close is cancelled and
    ''' the base method is skipped, so the Closing event and its handler above do not run. Otherwise
    ''' the base raises Closing as usual.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
        Try
            Log.Push("Disposing MDIWIndow" & Me.Disposing.ToString())
        Catch
        End Try
        If State.isBlocked(False) And (Not lExplicitCloseOfPatternWizard And Not WADfrmTemplateMDIWindow.lExplicitCloseonDelete) Then
            e.Cancel = True
        Else
            MyBase.OnClosing(e)
        End If

    End Sub
    ''' <summary>
    ''' Shared across all windows. While it is True, OnClosing lets any window close even when State
    ''' is blocked.
    ''' </summary>
    Public Shared lExplicitCloseonDelete As Boolean = False
    ''' <summary>
    ''' With the PATTERN_WIZARD_SOURCE registry setting on, Cancel in the extra dialog opens the RTF
    ''' source view straight from the navigator, without the refresh panel. Otherwise the checked
    ''' radio button decides: edit in WAD runs the conversion, launch wizard opens the wizard only
    ''' if bi:pattern exists, and execute in browser is only logged.
    ''' </summary>
    Private Sub btnExecuteAction_Click(sender As Object, e As EventArgs) Handles btnExecuteAction.Click
        If BExRegistryServices.GetRegAppSettingBool("WAD", "PATTERN_WIZARD_SOURCE", False) Then
            Dim lResult As MsgBoxResult = MsgBox("Wizard or Source [OK=Wizard, Cancel=Source]?", MsgBoxStyle.OkCancel, Nothing)

            If lResult = MsgBoxResult.Cancel Then
                UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.RTFONLY)
                Exit Sub
            End If
        End If
        If rbtEditInWAD.Checked Then
            btnConvert_Click(sender, e)
        Else
            If rbtLauchWizard.Checked Then
                Log.Trace.Assert(Not (CType(oMyTemplate.XML.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr), XmlElement)) Is Nothing, "Pattern not included in generated Template!")
                If Not (CType(oMyTemplate.XML.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr), XmlElement)) Is Nothing Then
                    ShowRefreshPanel(True)
                    UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.TEMPLATEWIZARD)
                    ShowRefreshPanel(False)

                End If
            Else
                If rbtExecuteInBrowser.Checked Then
                    Log.Trace.Fail("not allowed", "")
                    Exit Sub
                End If
                Log.Trace.Fail("unknown action requested", "")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then turns the pattern into a plain web template. It removes the
    ''' sibling comments whose text is exactly "pattern copy" or "end pattern copy", then removes
    ''' the bi:pattern element itself, and finally switches to the layout view. The switch to layout
    ''' happens even when no pattern element is found.
    ''' </summary>
    Private Sub btnConvert_Click(sender As Object, e As EventArgs) Handles btnConvert.Click
        Dim lCaption As String = wadconst.WADR3Text.WADText("X38", "Convert to Web Template")
        Dim lDesc As String = wadconst.WADR3Text.WADText("X39", "Convertion to Web Template will disable editing with Pattern Wizard") & "." & vbCrLf & wadconst.WADR3Text.WADText("X40", "If you want to keep this Pattern use later 'Save As...' function for saving") & "." & vbCrLf & wadconst.WADR3Text.WADText("X41", "Do you want to proceed with the conversion?")

        If Message.QuestionYesNo(lCaption, lDesc) = MsgBoxResult.No Then
            Exit Sub
        End If

        ShowRefreshPanel(True)
        Dim lpattern As System.Xml.XmlNode = oMyTemplate.XML.SelectSingleNode("//bi:pattern", wadconst.BINamespaceManager.xmlnsmgr)
        If Not lpattern Is Nothing Then
            For Each pNode As System.Xml.XmlNode In lpattern.ParentNode.ChildNodes
                If pNode.InnerText = "pattern copy" AndAlso pNode.NodeType = XmlNodeType.Comment Then
                    lpattern.ParentNode.RemoveChild(pNode)
                End If
            Next
            For Each pNode As System.Xml.XmlNode In lpattern.ParentNode.ChildNodes
                If pNode.InnerText = "end pattern copy" AndAlso pNode.NodeType = XmlNodeType.Comment Then
                    lpattern.ParentNode.RemoveChild(pNode)
                End If
            Next
            ' The type is changed before the switch, so ExecuteSwitchGuard no longer applies the
            ' pattern rules to the layout target.
            MyTemplate.TemplateType = wad.wadconst.IWebTemplate.EnumTemplateType.WEBTEMPLATE
            lpattern.ParentNode.RemoveChild(lpattern)

        Else
            Log.Trace.Fail("bi:pattern node is Nothing?", "")
        End If
        UpdateView(com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.PATTERN_NAVIGATOR, com.sap.bi.et.wad.wadconst.GlobalConst.ToolbarStatus.LAYOUT)
        ShowRefreshPanel(False)
    End Sub


    ''' <summary>
    ''' While another window's Activated handler is running, the base call is skipped, so windows
    ''' activated as a side effect raise no Activated event of their own.
    ''' </summary>
    Protected Overrides Sub OnActivated(ByVal e As EventArgs)
        If Not mOneOtherWindowIsJustActivating Then
            MyBase.OnActivated(e)
        End If
    End Sub
End Class
