' Redrawing of a template-bound view is put off until the view is visible. A template change
' redraws at once if the view is visible, and otherwise only marks it invalid. Becoming visible
' starts the timer unless it is already running. The timer's tick stops the timer and invokes
' RefreshViewIfNecessary on the control's thread, which redraws only a visible, invalid view. The
' edit subclass can register its own callback on the template, which forwards requests to
' ObtainRepresentationAT for derived classes to implement.
Imports com.sap.bi.et.common.appl.Log

Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports System.Threading

Public MustInherit Class WADctlBaseViewDelayed
    Inherits WADctlBaseView

    Private mComponents As System.ComponentModel.IContainer
    ''' <summary>
    ''' True once RefreshViewForced has drawn the current template state; False makes the next
    ''' RefreshViewIfNecessary redraw.
    ''' </summary>
    Protected oViewValid As Boolean = False

    ''' <summary>
    ''' Built once so each timer tick can hand the same delegate to Invoke.
    ''' </summary>
    Private mDelegRefreshViewIfNecessary As New DelegRefreshViewIfNecessary(AddressOf RefreshViewIfNecessary)

    Public Sub New()
        mComponents = New System.ComponentModel.Container

        ' The container owns the timer, which starts disabled so nothing refreshes before
        ' StartTimer.
        mTimer = New ui.Forms.Timer(mComponents)
        mTimer.Enabled = False
    End Sub

    '****************************************************
    '* Do not process Template Changed Messages from
    '* a Template that is not "my" template.
    '* Especially if Multiple Views are active
    '* on the same Template, but different "Visible"
    '* Status
    '****************************************************
    Public Sub Template_Changed(ByVal iWebTemplate As WebTemplate, ByVal iArgs As WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged
        ' Events from other templates, and events this view raised itself, are ignored.
        If iWebTemplate Is oMyTemplate And Not oTemplateChangedEventCausedByMe Then
            OnTemplateChanged()
        End If
    End Sub

    '***
    '******************************************************************
    Protected Overrides Sub OnTemplateSet(ByVal iOldTemplate As WebTemplate)
        '*** This invalid set will be corrected via the OnTemplateChanged Event ... which is always triggered

        oViewValid = False

        ' Clearing oViewValid first means a hidden view stays invalid, while a visible one redraws
        ' at once and becomes valid again.
        OnTemplateChanged()
    End Sub

    Protected Overrides Sub OnTemplateChanged()


        ' Redraw at once when visible; otherwise just mark invalid so
        ' RefreshViewIfNecessary redraws later.
        If (Visible) Then
            Push("OnTemplateChanged on " + Me.Name + "/" + Me.GetType.Name)
            RefreshViewIfNecessaryByTemplateChanged()
        Else
            '*** Different Template or Invisible View

            oViewValid = False

        End If
    End Sub

    Protected Overrides Sub RefreshView()
        ' Redraws in this class go through RefreshViewForced, and the assertion flags any call
        ' that reaches here.
        Debug.Assert(False, "Never called !")
    End Sub


    Private Sub Control_VisibleChanged(ByVal sender As Object, ByVal iArgs As System.EventArgs) Handles Me.VisibleChanged
        If Visible() Then
            Push("VisibleChanged to True " & Name)
            RefreshViewIfNecessaryByVisibleChanged()
        End If
    End Sub


    Private WithEvents mTimer As ui.Forms.Timer

    Private Sub mTimer_Elapsed(ByVal e As Object, ByVal iargs As System.EventArgs) Handles mTimer.Tick
        SyncLock mTimer
            ' Stopping inside the tick makes the timer one-shot, so each StartTimer yields at most
            ' one delayed refresh.
            mTimer.Stop()

            mTimer.Enabled = False
        End SyncLock

        Push("Force Via Timer")

        Try
            ' Invoke runs the refresh on the control's thread and waits for it, and any exception
            ' is caught so the tick handler does not rethrow it.
            Me.Invoke(mDelegRefreshViewIfNecessary)
        Catch aExc As Exception
            Debug.Exception(aExc)
        End Try
    End Sub

    Delegate Sub DelegRefreshViewIfNecessary()

    Protected Sub RefreshViewIfNecessary()
        ' For example, after two template changes while hidden, oViewValid is False, so the first
        ' tick after showing redraws once, and a later tick finds it True and does nothing.
        If Visible And Not oViewValid Then
            Push("RefreshViewIfNess on " + Me.Name)
            RefreshViewForced()
            oViewValid = True
        End If
    End Sub

    Private Sub RefreshViewIfNecessaryByTemplateChanged()

        If (Visible = True) Then
            Push("RefreshViewIfNessByTC on " + Me.Name)
            ' The immediate redraw below makes any pending delayed refresh redundant, so it is
            ' cancelled.
            StopTimer()
            RefreshViewForced()
            oViewValid = True
        Else
            StopTimer()
            oViewValid = False
        End If
    End Sub

    Private Sub RefreshViewIfNecessaryByVisibleChanged()

        If (Visible = True) Then
            ' A running timer already means a refresh is pending, so it is not started again.
            If mRefreshPending Then
                ' do nothing
            Else
                StartTimer()

            End If
        Else
            StopTimer()
        End If

    End Sub

    Private ReadOnly Property mRefreshPending() As Boolean
        Get

            ' A missing timer counts as no pending refresh.
            If mTimer Is Nothing Then Return False

            SyncLock mTimer
                Return mTimer.Enabled
            End SyncLock
        End Get
    End Property

    Private Sub StopTimer()
        If mTimer Is Nothing Then Exit Sub
        SyncLock mTimer
            If mTimer.Enabled Then
                mTimer.Stop()
            End If
        End SyncLock
    End Sub

    Private Sub StartTimer()
        If mTimer Is Nothing Then
        End If
        If mTimer.Enabled Then Exit Sub
        SyncLock mTimer
            mTimer.Start()
        End SyncLock
    End Sub


End Class


''' <summary>
''' Adds blocking-view support, letting an edit view register itself as the template's
''' representation callback.
''' </summary>
Public MustInherit Class WADctlBaseEditViewDelayed
    Inherits WADctlBaseViewDelayed

    Protected oDisplayOnly As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub


#Region "Blocking  "

    ''' <summary>
    ''' Kept in a field so the deactivate methods can compare the template's callback against this
    ''' exact instance.
    ''' </summary>
    Private mORCB As New wadconst.IWebTemplate.DelegObtainRepresentationCallback(AddressOf DoObtainRepresentationCallback)

    Public Function ActivateBlockingView() As Integer
        Debug.Assert(Not MyTemplate Is Nothing, "No information provided")

        ' This replaces whatever callback the template already held.
        MyTemplate.ObtainRepresentationCallBackAT = mORCB


    End Function

    Public Function DeActivateBlockingView() As Integer
        If Not MyTemplate Is Nothing Then
            Debug.Assert(MyTemplate.ObtainRepresentationCallBackAT Is mORCB, "SHALL NOT HAPPEN: Clearing Foreign ORCB")
            MyTemplate.ObtainRepresentationCallBackAT = Nothing
        End If


    End Function

    Public Sub DeActivateBlockingViewIfmY()
        ' Unlike DeActivateBlockingView, this clears the callback only when it is this view's own,
        ' leaving another view's in place.
        If Not MyTemplate Is Nothing AndAlso MyTemplate.ObtainRepresentationCallBackAT Is mORCB Then
            MyTemplate.ObtainRepresentationCallBackAT = Nothing
        End If
    End Sub


    Public Function DoObtainRepresentationCallback(ByVal iObtainAcceptedValidXML As Boolean) As Boolean
        ' Passes the template's flag unchanged to the derived class and returns its result.
        Return ObtainRepresentationAT(iObtainAcceptedValidXML)
    End Function

    Protected MustOverride Function ObtainRepresentationAT(ByVal iObtainValidAcceptedXML As Boolean) As Boolean

#End Region
End Class
