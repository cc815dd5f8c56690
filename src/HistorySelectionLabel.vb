Option Explicit On 
Option Strict On

Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExTextServices
Imports com.sap.bi.et.common.BExCAServices
Imports com.sap.bi.et.common.BExCAServices.BExCATextServices
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExOH.BExOHdtsOpenHistory

Imports com.sap.bi.et.wad.bservhost
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.ui.Controls
Imports com.sap.bi.et.wad.bserv
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.control
Partial Public Class HistorySelectionLabel
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

    ''' <summary>
    ''' Shared by all instances and raised once per new entry, so each button gets its own tab
    ''' index, above the 0 to 3 its siblings get from the designer.
    ''' </summary>
    Private Shared mLblLintTab As Int32 = 40000
    Sub New(ByVal lr As dtaBExOHRow)
        MyBase.New()

        'Dieser Aufruf des Designers ist für den Windows Form Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        LoadData(lr)
    End Sub

    Private Sub LoadData(ByVal lr As dtaBExOHRow)

        Try
            mLblLintTab += 1
        Catch e As Exception
            Dim bug As Exception = e  ' for debugging
        End Try
        Me.Tag = lr

        ' load dataset
        lblName.Text = DisplayText(lr.TECHNAME, lr.DESCRIPTION)

        ' hack to get correct displayname when the ls is offline
        If lr.IsTMSTMPNull Then
            ' This writes MinValue into the caller's row, so the row keeps it after this call,
            ' and NiceDeltaDayString always gets a value.
            lr.TMSTMP = DateTime.MinValue
        End If
        lblTime.Text = NiceDeltaDayString(lr.TMSTMP)

        ' The name and time texts fill &1 and &2, so both labels must be set before this line.
        btnOpenTemplate.AccessibleName = WADR3Text.WADText("996", "Open Web Template &1 last accessed at &2", lblName.Text, lblTime.Text)

        ' when using the tab key make sure that controls are selected in the right order 
        ' the usercontrols are accessed by the tab consecutively in the order they have been added to the collection, in a top-down order
        ' so the button has to be added before
        btnOpenTemplate.TabIndex = mLblLintTab

        ' bind the click event to the parent form. If one opens the template or history navigation panel by clicking the labels or the parent panel.   

        AddHandler lblName.MouseEnter, AddressOf OnMouseEnter_Selection
        AddHandler lblName.MouseLeave, AddressOf OnMouseLeave_DeSelection
        ' Every clickable part goes to the same shared handler on the form, which gets this
        ' label, the control itself or the button as sender.
        AddHandler lblName.Click, AddressOf WADfrmMDIInitialSelection.lblLinkName_LinkClicked

        AddHandler lblTime.MouseEnter, AddressOf OnMouseEnter_Selection
        AddHandler lblTime.MouseLeave, AddressOf OnMouseLeave_DeSelection
        AddHandler lblTime.Click, AddressOf WADfrmMDIInitialSelection.lblLinkName_LinkClicked

        AddHandler pnlBreakLine.MouseEnter, AddressOf OnMouseEnter_Selection
        AddHandler pnlBreakLine.MouseLeave, AddressOf OnMouseLeave_DeSelection
        AddHandler pnlBreakLine.Click, AddressOf WADfrmMDIInitialSelection.lblLinkName_LinkClicked

        AddHandler Me.MouseEnter, AddressOf OnMouseEnter_Selection
        AddHandler Me.MouseLeave, AddressOf OnMouseLeave_DeSelection
        AddHandler Me.Click, AddressOf WADfrmMDIInitialSelection.lblLinkName_LinkClicked

        ' Focus reuses the hover handlers, so moving by keyboard highlights the entry like the
        ' mouse does.
        AddHandler btnOpenTemplate.GotFocus, AddressOf OnMouseEnter_Selection
        AddHandler btnOpenTemplate.LostFocus, AddressOf OnMouseLeave_DeSelection
        AddHandler btnOpenTemplate.Click, AddressOf WADfrmMDIInitialSelection.lblLinkName_LinkClicked

      
    End Sub

    ''' <summary>
    ''' A child Label or Button sender colors its Parent, so these children must sit directly on
    ''' a HistorySelectionLabel or the cast throws.
    ''' </summary>
    Public Sub OnMouseEnter_Selection(ByVal sender As Object, ByVal e As System.EventArgs)
        If (TypeOf sender Is HistorySelectionLabel) Then
            CType(sender, HistorySelectionLabel).BackColor = SystemColors.InactiveCaption
        ElseIf (TypeOf sender Is com.sap.bi.et.wad.ui.Forms.Label) Then
            CType(CType(sender, com.sap.bi.et.wad.ui.Forms.Label).Parent, HistorySelectionLabel).BackColor = SystemColors.InactiveCaption
        ElseIf (TypeOf sender Is com.sap.bi.et.wad.ui.Forms.Button) Then
            CType(CType(sender, com.sap.bi.et.wad.ui.Forms.Button).Parent, HistorySelectionLabel).BackColor = SystemColors.InactiveCaption
        Else
            ' Any other sender type only traces, and the color stays as it was.
            Log.Trace.Fail("invalid class", "")
        End If

    End Sub
    ''' <summary>
    ''' Window restores the designer's BackColor.
    ''' </summary>
    Public Sub OnMouseLeave_DeSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        If (TypeOf sender Is HistorySelectionLabel) Then
            CType(sender, HistorySelectionLabel).BackColor = SystemColors.Window
        ElseIf (TypeOf sender Is com.sap.bi.et.wad.ui.Forms.Label) Then
            CType(CType(sender, com.sap.bi.et.wad.ui.Forms.Label).Parent, HistorySelectionLabel).BackColor = SystemColors.Window
        ElseIf (TypeOf sender Is com.sap.bi.et.wad.ui.Forms.Button) Then
            CType(CType(sender, com.sap.bi.et.wad.ui.Forms.Button).Parent, HistorySelectionLabel).BackColor = SystemColors.Window
        Else
            Log.Trace.Fail("invalid class", "")
        End If


    End Sub

End Class
