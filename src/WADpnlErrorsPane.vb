' Shows the current web template's error page in an embedded browser and passes actions from that
' page back to the template. The template reaches the pane through the shared WebTemplateFactory
' events or on a visibility change, and is stored through MyTemplate. Storing it marks the view
' stale, and a later refresh navigates the browser through the DoNavigate delegate. Refreshes do
' nothing until the Load event has run Init. After each page loads, DocComplete hooks the page's
' exchangeupdate element. OnHTMLUpdate then reads the exchangevalue and exchangestr fields and
' routes them to a transform, a key action or a goto-line event on the template.
Option Explicit On
Option Strict Off


Imports com.sap.bi.et.wad.ui.Framework
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.GlobalConst
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExTextServices
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.wad.manipulator
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.wadconst.GlobalConst.KeyShortCuts
Imports com.sap.bi.et.wad.WADControllib

Imports mshtml
Imports com.sap.bi.et.common.BExHTMLBrowser

Friend Class WADpnlErrorsPane
    Implements wadconst.IWADPane

    Friend Enum EPropType
        eptNone
        eptItemTag
        eptTemplate
    End Enum

    Public Event WindowStateChanged()
    Public Event WindowFocusChanged()

#Region " Vb6FormDesigner created code "

    ''' <summary>
    ''' The shared default instance is created lazily by DefInstance and is created again if the old
    ''' one was disposed; the initializing flag tells the constructor that it is building that
    ''' instance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As WADpnlErrorsPane
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As WADpnlErrorsPane
        Get
            ' A disposed default instance counts as missing, so callers of DefInstance never
            ' receive a disposed form.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New WADpnlErrorsPane()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As WADpnlErrorsPane)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'HACK A. : replacement of the commented line Me.m_vb6FormDefInstance = Me since vb.net does not go through Sub Main

        If m_vb6FormDefInstance Is Nothing Then							' <HACK A>
            ' When DefInstance is the caller, the new object registers itself as the default
            ' before InitializeComponent runs.
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when no managed entry assembly exists, and the resulting
                ' exception is swallowed, so in that case no default instance is registered here.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If														' </HACK A>
        End If


        'This call is required by the Vb6FormDesigner.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler WebTemplateFactory.CurTemplateChanged, AddressOf WTF_TemplateChanged
        ' Each constructed pane subscribes once to these shared events, and Me_Disposed removes
        ' both handlers again.
        AddHandler WebTemplateFactory.ErrorsUpdate, AddressOf WTF_ErrorsUpdate
    End Sub

#End Region

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Handles the KeyDown event of the pane.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Private Sub me_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' The same F1 check exists on the browser because, while the browser has focus, key
        ' presses reach the browser and not the pane.
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            F1Help()
        End If
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Handles the KeyDown event of the browser.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Private Sub ocxBrowser_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ocxBrowser.KeyDown
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            F1Help()
        End If
    End Sub

    Protected Sub RefreshViewForced()
        RefreshViewForcedAT()
    End Sub

    Public Sub RefreshViewForcedAT()
        ' Before Init has run, nothing navigates, and the view stays as it is.
        If Not Me.oInitialized Then Exit Sub
        If Not (Me.oMyTemplate Is Nothing) AndAlso Me.oMyTemplate.LastErrorURLFN <> String.Empty Then
            ' Invoke runs DoNavigate on the pane's UI thread and waits for it; a template with an
            ' empty LastErrorURLFN gets about:blank.
            Invoke(mDelegDoNavigate, New Object() {Me.oMyTemplate.LastErrorURLFN})
        Else
            Invoke(mDelegDoNavigate, New Object() {"about:blank"})
        End If
    End Sub

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Delegate handles exclusively the navigation.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    ''' <seealso cref="mDelegDoNavigate"/>
    Delegate Sub DelegDoNavigate(ByVal iURL As String)
    ''' <summary>
    ''' A single delegate instance per pane is reused for every Invoke call.
    ''' </summary>
    Private mDelegDoNavigate As New DelegDoNavigate(AddressOf DoNavigate)

    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Navigates the browser to the given URL.
    ''' </summary>
    ''' <param name="iURL">New URL to be displayed, if nothing the about:blank page is displayed.</param>
    ''' ----------------------------------------------------------------------------
    Friend Sub DoNavigate(ByVal iURL As String)
        Log.Push("Browser Do navigate")


        ' Setting the WithEvents fields to Nothing detaches their handlers from the old page's DOM
        ' before the browser leaves it; DocComplete attaches the handler again after the new page
        ' loads.
        mInp2 = Nothing : mInp = Nothing : mInp3 = Nothing : mInpEl = Nothing : mdoc = Nothing : mdocev = Nothing : mHTMLInputTextElement_exchangeupdate = Nothing

        ' A Nothing URL is mapped to about:blank, so the browser always receives a string.
        If iURL Is Nothing Then
            Me.ocxBrowser.Navigate("about:blank")
        Else
            Me.ocxBrowser.Navigate(iURL)
        End If
    End Sub


#Region ".. event handling .."

    Private WithEvents mInp As HTMLInputElement
    Private WithEvents mInp2 As HTMLInputElement
    Private WithEvents mInp3 As HTMLInputTextElementEvents2_Event
    Private WithEvents mInpEl As HTMLInputElement
    Private mInpHandler As HTMLInputTextElementEvents2_onchangeEventHandler
    Private WithEvents mdoc As HTMLDocument 'Really a DOCUMENTClass
    Private WithEvents mdocev As HTMLDocumentEvents2_Event  'Really a DOCUMENTClass
    Private WithEvents mHTMLInputTextElement_exchangeupdate As HTMLInputTextElementEvents2_Event

    Public HTMLValue As String
    ''' <summary>
    ''' The page signals a request by changing the exchangeupdate element; the request itself is
    ''' carried in the exchangevalue and exchangestr elements.
    ''' </summary>
    Private Function OnHTMLUpdate(ByVal e As mshtml.IHTMLEventObj) As Boolean Handles mHTMLInputTextElement_exchangeupdate.onchange
        mdoc = CType(ocxBrowser.Document, HTMLDocument)

        If Not mdoc Is Nothing Then

            Dim lAction As String
            Dim lValue As String

            ' If either element is missing, the failure is logged, and lValue and lAction stay
            ' Nothing; in VB a Nothing string compares equal to String.Empty in the tests below.
            Try
                lValue = CType(mdoc.all.item("exchangevalue").value, String)
                lAction = CType(mdoc.all.item("exchangestr").value, String)

                ' Cancelling the bubble and the return value keeps the change event from being
                ' handled further inside the page.
                e.cancelBubble = True
                e.returnValue = False
            Catch ex As System.Exception
                Log.Debug.Exception("parsing", ex)
            End Try

            Try

                ' The prefix test ignores case, and the full value including its prefix is handed
                ' to ApplyTransform together with the action.
                If Not lValue = String.Empty AndAlso lValue.ToLower.StartsWith("applytransform:") Then
                    WADTemplateManipulator.ApplyTransform(Me.oMyTemplate, lValue, lAction, True)
                ElseIf Not lValue = String.Empty AndAlso lValue.ToLower.StartsWith("key:") Then
                    ' For example, "key:27" becomes "27", which parses to 27 (Keys.Escape), so
                    ' focus moves from the browser back to the pane.
                    lValue = lValue.Substring("key:".Length)
                    Dim iKey As Integer = ParseIntSafe(lValue, 0)
                    If iKey = Keys.Escape Then
                        Me.Focus()
                    End If
                ElseIf lValue = "doparse" Then
                    ' Unlike the prefixes, "doparse" must match exactly, in lower case.
                    Message.MsgBox(lValue + " NIY", MsgBoxStyle.OkOnly, Nothing)
                Else
                    ' Every other value is treated as a location and raised as a goto-line event
                    ' on the current template, together with the action.
                    Me.oMyTemplate.RaiseEventGotoLine(New com.sap.bi.et.wad.pageobjects.WebTemplate.GotoLineEventArgs(Me, Me.oMyTemplate, lValue, lAction))
                End If

            Catch ex As System.Exception
                Log.Debug.Exception("$ Executing Event: ", ex)
            End Try
        Else

        End If
    End Function

    ''' <summary>
    ''' Because Option Strict is Off, the document can be accessed late-bound; assigning the
    ''' WithEvents field connects OnHTMLUpdate to the element's onchange event.
    ''' </summary>
    Private Sub DocComplete(ByVal sender As Object, ByVal ex As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles ocxBrowser.DocumentComplete
        Log.Push("Doc Complete!")
        Dim doc As Object = ocxBrowser.Document  'Really a DispHTMLDocument
        Log.Push("Get document done!")
        Me.mHTMLInputTextElement_exchangeupdate = CType(doc.all.item("exchangeupdate"), HTMLInputTextElementEvents2_Event)
        Log.Push("done with doc complete")
    End Sub

#End Region


    ''' <summary>A disposed pane leaves the shared factory events, which would reach it after its window is gone.</summary>
    Private Sub Me_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler WebTemplateFactory.CurTemplateChanged, AddressOf WTF_TemplateChanged
        RemoveHandler WebTemplateFactory.ErrorsUpdate, AddressOf WTF_ErrorsUpdate
    End Sub

    ''' <summary>
    ''' A change of the factory's current template goes through the MyTemplate setter, which marks
    ''' the view stale.
    ''' </summary>
    Private Sub WTF_TemplateChanged(ByVal iTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate)
        MyTemplate = iTemplate
    End Sub

    Private Sub WTF_ErrorsUpdate(ByVal iURL As String, ByVal iTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate)
        ' Error updates for a template other than the pane's own are ignored, as are updates while
        ' the pane has no template.
        If Not Me.MyTemplate Is iTemplate Then
        ElseIf Me.MyTemplate Is Nothing Then
        Else
            '' Navigate
            Log.Push("Navigating to URL : " + iURL)

            Try
                ' Invoke throws InvalidOperationException when the pane's window handle no longer
                ' exists, for example while the pane is being disposed; that case is only logged.
                Invoke(mDelegDoNavigate, New Object() {iURL})
            Catch ex As InvalidOperationException
                Log.Debug.Exception("$ Fail (On Dispose?) ", ex)
            End Try

        End If
    End Sub

    Protected Sub OnTemplateSet(ByVal iOldTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate)
        Me.oViewValid = False
        OnTemplateChanged()
    End Sub

    Protected Sub RefreshViewIfNecessary()
        ' The view refreshes only while the pane is visible and stale; marking it valid afterwards
        ' makes repeated calls do nothing until the next template change.
        If Me.Visible And Not oViewValid Then
            Log.Push("RefreshViewIfNecessary on " + Name)
            RefreshViewForced()
            Me.oViewValid = True
        End If
    End Sub

    Protected Sub RefreshView()
        RefreshViewIfNecessary()
    End Sub

    Private Sub Control_VisibleChanged(ByVal sender As Object, ByVal iArgs As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Log.Push("VisibleChanged to True " + Name)
        End If
        Log.Push("visible Changed")
        ' Each visibility change re-syncs the pane with the factory's current template; the setter
        ' marks the view stale only if the reference differs.
        If Me.MyTemplate IsNot Com.Sap.Bi.Et.WAD.Pageobjects.WebTemplateFactory.CurTemplate Then
            Me.MyTemplate = Com.Sap.Bi.Et.WAD.Pageobjects.WebTemplateFactory.CurTemplate
        End If
        Me.RefreshViewIfNecessary()
        RaiseEvent WindowStateChanged()
    End Sub

    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RaiseEvent WindowFocusChanged()
    End Sub

    Private Sub MeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        RaiseEvent WindowFocusChanged()
    End Sub

    '/// Properties

    Protected WithEvents oMyTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate

    Public Property MyTemplate() As com.sap.bi.et.wad.pageobjects.WebTemplate
        Get
            Return Me.oMyTemplate
        End Get
        Set(ByVal Value As com.sap.bi.et.wad.pageobjects.WebTemplate)
            ' OnTemplateSet runs only when the reference actually changes, so setting the same
            ' template does not force a refresh.
            If Not Value Is oMyTemplate Then
                Dim iOldTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate = Me.oMyTemplate
                Me.oMyTemplate = Value
                OnTemplateSet(iOldTemplate)
            End If

            oMyTemplate = Value
        End Set
    End Property

    ''' <summary>
    ''' oInitialized is set by Init from the Load event, and oViewValid records whether the browser
    ''' shows the page for the current template.
    ''' </summary>
    Protected oInitialized As Boolean = False
    Protected oViewValid As Boolean = False
    Protected oTemplateChangedEventCausedByMe As Boolean

    '/// Public Methods

    Public Overridable Sub Init()
        Me.oInitialized = True
    End Sub

    '/// Private Methods

    Private Sub DoLoad(ByVal sender As System.Object, ByVal iArgs As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

    ''' <summary>
    ''' Change events from any template other than the pane's current one are ignored.
    ''' </summary>
    Protected Sub Template_Changed(ByVal iWebTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate, ByVal iARgs As com.sap.bi.et.wad.pageobjects.WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged
        If Not iWebTemplate Is Me.oMyTemplate Then
        Else
            OnTemplateChanged()
        End If
    End Sub

    Protected Sub OnTemplateChanged()
        ' When the pane is hidden, the view is only marked stale and is repainted on a later
        ' refresh.
        If Me.Visible Then
            Log.Push("OnTemplateChanged on " + Name + "/" + Me.GetType().Name)
            Me.oViewValid = False
            RefreshViewIfNecessary()
        Else
            Me.oViewValid = False 'invisible (and may be invalid)
        End If
    End Sub

    Protected Sub F1Help()
        WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
    End Sub

#Region "IWADPane Interface"
    Private mUserVisible As Boolean
    ''' <summary>
    ''' The setter raises WindowStateChanged on every assignment, even if the value does not change.
    ''' </summary>
    Property UserVisible() As Boolean Implements IWADPane.UserVisible
        Get
            Return mUserVisible
        End Get
        Set(ByVal Value As Boolean)
            mUserVisible = Value
            RaiseEvent WindowStateChanged()
        End Set
    End Property

    Private Event IntendedFutureVisibilityChanged(ByVal iNewValue As Boolean) Implements IWADPane.IntendedVisibilityChanged
    Private mIntendedFutureVisibility As Boolean
    Property IntendedFutureVisibility() As Boolean Implements IWADPane.IntendedFutureVisibility
        Get
            Return mIntendedFutureVisibility
        End Get
        Set(ByVal Value As Boolean)
            ' Unlike UserVisible, the change event is raised only when the value actually differs.
            If Value <> mIntendedFutureVisibility Then
                mIntendedFutureVisibility = Value
                RaiseEvent IntendedFutureVisibilityChanged(mIntendedFutureVisibility)
            End If
        End Set
    End Property


#End Region

End Class
