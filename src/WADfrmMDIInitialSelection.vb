' Runs the start page in the main window's MDI area. It lists recently opened Web templates from
' the open history, offers favourite layouts, and routes link and button clicks to the template
' controller. Init renders once and starts a timer that maximizes the page later, and Refresh
' renders again. renderHistory turns history rows into HistorySelectionLabel controls, and a click
' on one is traced back to its row through the control's Tag and raised as an open-history
' selection. The four link handlers share a busy protocol: check State.isBlocked, mark busy, call
' the controller, then free.
#Region "Imports declarations"

Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.appl.LogConst
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.info
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wiz


#End Region

Partial Public Class WADfrmMDIInitialSelection


#Region "Declarations"

    ''' <summary>
    ''' Created in Init for one deferred maximize only, so Tick stops it before doing anything else.
    ''' </summary>
    Private WithEvents mMaximizeTimer As ui.Forms.Timer


    ''' <summary>
    ''' History table from the last render. It is never Nothing after a render, because an empty
    ''' table replaces a failed fetch. The same table also goes to the main form's open history.
    ''' </summary>
    Dim ldtaDisplay As BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable


#Region "Declaration of Selection controls"
    ''' <summary>
    ''' Replaced on every render. Because it is WithEvents, the LayoutChosen handler always follows
    ''' whichever instance is currently assigned.
    ''' </summary>
    Private WithEvents mSelectNewTemplate As wiz.WADctlSelectFavouriteLayouts
    ''' <summary>
    ''' Set by the first step of a hidden two-picture gesture and required by the second step in
    ''' pctSAPLogo. Most other mouse-downs on either picture clear it.
    ''' </summary>
    Private mf1 As Boolean

#End Region

#End Region

    Private mFirstTimeShow As Boolean = True

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        'Necessary for several Functions within the Form
        InitializeComponent()

    End Sub

#Region "Methods"

    ''' <summary>
    ''' Call after construction. An exception from rendering is logged and swallowed, and because it
    ''' leaves the Try before the timer lines, no maximize is scheduled in that case.
    ''' </summary>
    Public Sub Init()


        Try
            'create history by successor of pnlhistory

            ' renderHistory also builds the favourites group.
            renderHistory()
            mMaximizeTimer = New ui.Forms.Timer
            mMaximizeTimer.Interval = 500
            mMaximizeTimer.Start()
        Catch ex As Exception
            Log.Trace.Exception(ex, "History initialisation failed")
        End Try

    End Sub

    ''' <summary>The start page is maximized once it shows in the main window (not when a template window came first, which maximizing would deactivate).</summary>
    Private Sub mMaximizeTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mMaximizeTimer.Tick
        mMaximizeTimer.Stop()
        ' With no MDI parent, the form always maximizes. Otherwise it maximizes only if it is
        ' still the active child when the half-second tick fires.
        If MdiParent Is Nothing OrElse MdiParent.ActiveMdiChild Is Me Then WindowState = FormWindowState.Maximized
    End Sub

    Private Sub renderHistory()
        Dim lr As BExOH.BExOHdtsOpenHistory.dtaBExOHRow

        ' Clearing removes the rows from the previous render, which are disposed. The four
        ' designer panels are added back first so the row indexes below stay fixed.
        For Each lOldRow As HistorySelectionLabel In pnlHistory.Controls.OfType(Of HistorySelectionLabel).ToList
            lOldRow.Dispose()
        Next
        pnlHistory.Controls.Clear()
        pnlHistory.Controls.Add(pnlSizeInformator)
        pnlHistory.Controls.Add(pnlLink3)
        pnlHistory.Controls.Add(pnlLink2)
        pnlHistory.Controls.Add(pnlLinkLabel)

        ldtaDisplay = WADTemplateController.GetHistoryForDisplay()
        ' A failed fetch or an unmatched history mode gives Nothing: the list is then empty.
        If ldtaDisplay Is Nothing Then ldtaDisplay = New BExOH.BExOHdtsOpenHistory.dtaBExOHDataTable


        ' Only rows with OBJTYPE 3 become entries. Each new row is put at index 1, which pushes
        ' earlier rows to higher indexes. For example, rows A, B, C end at indexes 3, 2, 1, all
        ' between pnlSizeInformator and the three link panels.
        For Each lr In ldtaDisplay
            If lr.OBJTYPE = 3 Then
                Dim uc As UserControl = New HistorySelectionLabel(lr)
                uc.Dock = DockStyle.Top
                pnlHistory.Controls.Add(uc)
                pnlHistory.Controls.SetChildIndex(uc, 1)
            End If
        Next


        'Create layouts; the favourites shown before are replaced and disposed, so the handled one is the one shown
        If mSelectNewTemplate IsNot Nothing Then grpPattern.Controls.Remove(mSelectNewTemplate) : mSelectNewTemplate.Dispose()
        mSelectNewTemplate = New wiz.WADctlSelectFavouriteLayouts()
        ' The favourites group is shown only when Initialize returns nonzero and the
        ' initial-layout-selection setting is on. Otherwise the group is hidden and the new
        ' control is never added to it.
        If 0 <> mSelectNewTemplate.Initialize() AndAlso wadconst.PubSettings.AppSettings.ShowInitialLayoutSelection Then
            mSelectNewTemplate.Visible = True
            mSelectNewTemplate.Dock = DockStyle.Fill
            grpPattern.Visible = True
            grpPattern.Controls.Add(mSelectNewTemplate)
        Else
            mSelectNewTemplate.Visible = False
            grpPattern.Visible = False
        End If

        ' Hands the main form the same table shown here, possibly empty, so both views list the
        ' same history.
        WADWindowController.MainForm.InitOpenHistory(ldtaDisplay)

    End Sub

    ''' <summary>
    ''' Rebuilds the rows and favourites before the base repaint, so a refresh fetches history again
    ''' instead of only redrawing.
    ''' </summary>
    Public Overrides Sub Refresh()

        renderHistory()

        MyBase.Refresh()

    End Sub


    Private Sub WADfrmMDIInitialSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each text is looked up by key, with the given English as fallback. The backend level
        ' then chooses between two sets of link texts.
        Me.grpPattern.Text = WADR3Text.WADText("I03", "Create favourite pattern or template")
        Me.grpRecent.Text = WADR3Text.WADText("I04", "Open Recent Web template")
        btnCreate.Text = WADR3Text.WADText("110", "Create new Web template")
        btnWizard.Text = WADR3Text.WADText("A02", "New ...")
        If Backend.isMinimumSP13 Then
            linkNewWithDialog.Text = WADR3Text.WADText("X32", "New Web Template with Pattern Wizard") & "..."
            linkNewBlank.Text = WADR3Text.WADText("X31", "Create New Blank Web Template")
            linkOpenTemplate.Text = WADR3Text.WADText("X33", "Open Existing Web Template") & "..."
        Else
            linkNewWithDialog.Text = WADR3Text.WADText("A02", "New ...")
            linkNewBlank.Text = WADR3Text.WADText("110", "Create new Web template")
            linkOpenTemplate.Text = BExTextPool.R3Text("ID_WP_MNU_TMPL_OPEN", "Open ...")
        End If

        linkOnlineHelp.Text = WADR3Text.WADText("I06", "Start online help")
        btnHelp.Text = WADR3Text.WADText("I06", "Start online help")

        lblName.Text = " " & WADR3Text.WADText("I01", "Name")
        lblTime.Text = WADR3Text.WADText("I02", "Last accessed")

        Me.Text = WADR3Text.WADText("809", "Select Template")
        lblInfoLabel.Text = WADR3Text.WADText("963", "List")

        lblAccPause.Text = WADR3Text.WADText("964", "Choose your action")

        lblAccPause.Focus()

        ' The wizard button is hidden on older backends. linkNewWithDialog still calls the same
        ' DoNewTemplate.
        If Not Backend.isMinimumSP9 Then
            btnWizard.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike linkNewBlank, this neither checks nor sets the busy state.
    ''' </summary>
    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        WADTemplateController.CreateNewBlankTemplate()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        ' Same help document key that linkOnlineHelp uses.
        WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")

    End Sub

    Private Sub mSelectNewTemplate_SetMessage(ByVal iSender As Object, ByVal iArgs As wiz.CWControlEventArgs) Handles mSelectNewTemplate.SetMessage

    End Sub

    ''' <summary>
    ''' Raised by the control currently held in mSelectNewTemplate. The chosen layout goes straight
    ''' to the controller as a new template.
    ''' </summary>
    Private Sub mSelectNewTemplate_LayoutPicked(ByVal iSender As Object, ByVal iTemplate As WebTemplate) Handles mSelectNewTemplate.LayoutChosen

        WADTemplateController.AddNewTemplate(iTemplate)

    End Sub

#End Region
    'call template manager with selected path'



    Private Shared Sub StartTemplate(ByVal lr As BExOH.BExOHdtsOpenHistory.dtaBExOHRow)
        ' Only raises the open-history selection event with the row. Opening the template is left
        ' to that event's handlers.
        BExOH.BExOpenHistory.RaiseSelectOpenEntry(lr)
    End Sub

    ''' <summary>
    ''' Shared and without a Handles clause. The sender may be the row control itself, or a Label or
    ''' Button inside it, which goes up one Parent level to reach the HistorySelectionLabel whose
    ''' Tag holds the row. Busy is set before the lookup and freed after StartTemplate returns.
    ''' </summary>
    Public Shared Sub lblLinkName_LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs)

        State.Busy([Call].OpenObject, "Background Process Running", Nothing)
        Dim lr As Object = Nothing

        If TypeOf (sender) Is HistorySelectionLabel Then

            lr = CType(sender, HistorySelectionLabel).Tag

        ElseIf TypeOf (sender) Is ui.Forms.Label Then
            lr = CType(CType(sender, ui.Forms.Label).Parent, HistorySelectionLabel).Tag

        ElseIf TypeOf (sender) Is ui.Forms.Button Then
            lr = CType(CType(sender, ui.Forms.Button).Parent, HistorySelectionLabel).Tag ' Expand/Collapse button     

        Else
            ' An unknown sender leaves lr as Nothing, and the assert below then reports it.
            Log.Trace.Fail("invalid class", "")
        End If
        Log.Debug.Assert(Not lr Is Nothing AndAlso TypeOf lr Is BExOH.BExOHdtsOpenHistory.dtaBExOHRow, "No information provided", "")
        StartTemplate(CType(lr, BExOH.BExOHdtsOpenHistory.dtaBExOHRow))

        State.Free()

    End Sub

    ''' <summary>
    ''' First gesture step: a right double-click with Alt held, within 4 pixels of (147, 15), sets
    ''' the cross cursor and mf1. For example, X 150 and Y 17 pass, since |150-147|=3 and |17-15|=2.
    ''' Any other mouse-down resets both.
    ''' </summary>
    Private Sub pctBExWAD_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pctBExWAD.MouseDown
        If e.Button = MouseButtons.Right AndAlso e.Clicks = 2 Then
            If Not (Math.Abs(e.X - 175 + 28) >= 5 OrElse Math.Abs(e.Y - 29 + 14) >= 5) Then
                If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                    Me.Cursor = Cursors.Cross

                    mf1 = True
                    Exit Sub
                End If
            End If
        End If
        If Me.Cursor Is Cursors.Cross Then

            Me.Cursor = Cursors.Default

        End If
        mf1 = False
    End Sub

    ''' <summary>
    ''' Second step: a left double-click with Alt held, within 4 pixels of (29, 15), while mf1 is
    ''' set, opens WADctlDPDisplay as a dialog owned by this form.
    ''' </summary>
    Private Sub pctSAPLogo_Click(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pctSAPLogo.MouseDown
        Dim frm As Form
        Dim ldspDialog As WADctlDPDisplay

        If e.Button = MouseButtons.Left AndAlso e.Clicks = 2 Then
            If Not (Math.Abs(e.X - 29) >= 5 OrElse Math.Abs(e.Y - 23 + 8) >= 5) Then
                If mf1 = True AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then
                    ldspDialog = New WADctlDPDisplay()
                    frm = ldspDialog
                    WADDialogStarter.ShowDialog(frm, Me, Nothing, Nothing)
                    If Me.Cursor Is Cursors.Cross Then
                        Me.Cursor = Cursors.Default
                    End If
                End If
            End If
        End If

        ' Only mouse-downs other than Alt+left cancel the mode. The first mouse-down of a double
        ' click arrives with Clicks 1 and must keep mf1 for the second.
        If Not (e.Button = MouseButtons.Left AndAlso (Control.ModifierKeys And Keys.Alt) = Keys.Alt) Then
            If Me.Cursor Is Cursors.Cross Then
                Me.Cursor = Cursors.Default
            End If
            mf1 = False
        End If
    End Sub

    ''' <summary>
    ''' While the start page is active, no template is current: the active template form is cleared,
    ''' the title is restored, and the main form is refreshed and shown.
    ''' </summary>
    Friend Sub WADfrmMDIInitialSelection_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        pageobjects.WebTemplateFactory.ActivateTemplateIfNotCurrent(Nothing)
        WADWindowController.ActiveTemplateForm = Nothing
        Me.Text = WADR3Text.WADText("809", "Select Template")
        WADWindowController.MainForm.Refresh()
        WADWindowController.MainForm.Show()

    End Sub

    ''' <summary>
    ''' Keeps the header line and header widths in step with the history list as it resizes.
    ''' </summary>
    Private Sub pnlSizeInformator_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlSizeInformator.SizeChanged
        pnlHeaderLIne.Width = pnlSizeInformator.Width
        pnlHeader.Width = pnlHistory.Width
    End Sub

    Private Sub btnWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWizard.Click

        WADTemplateController.DoNewTemplate()

    End Sub

    ''' <summary>
    ''' A blocked state ends the click silently. Otherwise busy wraps the call, reporting the link
    ''' text and control.
    ''' </summary>
    Private Sub linkNewBlank_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkNewBlank.LinkClicked

        If State.isBlocked(False) Then Exit Sub

        State.Busy([Call].AddObject, linkNewBlank.Text, linkNewBlank)
        WADTemplateController.CreateNewBlankTemplate()
        State.Free()

    End Sub

    Private Sub linkNewWithDialog_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkNewWithDialog.LinkClicked

        If State.isBlocked(False) Then Exit Sub

        State.Busy([Call].AddObject, linkNewWithDialog.Text, linkNewWithDialog)
        WADTemplateController.DoNewTemplate()
        State.Free()

    End Sub

    Private Sub linkOpenTemplate_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkOpenTemplate.LinkClicked

        If State.isBlocked(False) Then Exit Sub

        State.Busy([Call].AddObject, linkOpenTemplate.Text, linkOpenTemplate)
        WADTemplateController.DoLoadTemplateFromBW("")
        State.Free()
    End Sub

    Private Sub linkOnlineHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkOnlineHelp.LinkClicked

        If State.isBlocked(False) Then Exit Sub

        State.Busy([Call].AddObject, linkOnlineHelp.Text, linkOnlineHelp)
        WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
        State.Free()
    End Sub
End Class
