' A modal date-picker dialog that reads and writes a shared CalendarDate object. The caller
' assigns CalDate and then calls Run, which sets the month view from the object's eight-character
' SAPDate (or today) and shows the dialog. OK or a double-click writes the picked date back as
' display text in SelDate and as a year-month-day string in SAPDate. Clear Date writes empty
' strings, and Cancel writes "Cancel" to both. The caller reads the outcome from the same object
' once Run returns.
Option Explicit On

Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.wadconst.GlobalConst
Imports System.ComponentModel
Imports System.Windows.Forms
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.ui
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Friend Class frmCalendar
    Inherits ui.Forms.Form
	
    Private Shared m_vb6FormDefInstance As frmCalendar
    Private Shared m_InitializingDefInstance As Boolean

    Private gCalDate As CalendarDate
    Public Shared Property DefInstance() As frmCalendar
		Get
			' Run closes and disposes the form, so the next access builds a new instance.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmCalendar()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
    Public Property CalDate() As CalendarDate
		Get
			CalDate = gCalDate
		End Get
		Set(sCalDate As CalendarDate)
            gCalDate = sCalDate
        End Set
    End Property

	
	Private Sub InitR3Texts()
		
		Me.Text = com.sap.bi.et.wad.wadconst.WADR3Text.R3Text("ID_WP_TITLE_SELECT_DATE", "Select Date")
		
		ToolTip1.SetToolTip(ocxMonthView, com.sap.bi.et.wad.wadconst.WADR3Text.R3Text("ID_WP_TTT_2CLICK_TO_SELECT_DATE", "2click to select Date"))
		cmdClearDate.Text = com.sap.bi.et.wad.wadconst.WADR3Text.R3Text("ID_WP_CMD_CLEAR_DATE", "Clear Date")
		cmdCancel.Text = com.sap.bi.et.wad.wadconst.WADR3Text.R3Text("ID_DLG_CANCEL", "Cancel")
		cmdOK.Text = com.sap.bi.et.wad.wadconst.WADR3Text.R3Text("ID_DLG_OK", "OK")
		
	End Sub
	
    Public Sub Run()
        Dim s_help As String

        ' Without a date object, the dialog is never shown.
        If gCalDate Is Nothing Then Exit Sub
        Call com.sap.bi.et.common.BExGlobal.InitDialog(Me, Nothing, True, True, False, False)


        s_help = gCalDate.SAPDate

        '  Selected
        With ocxMonthView
            ' An eight-character value is split into year (characters 1-4), month (5-6) and day
            ' (7-8). Any other length falls back to today.
            If (s_help <> "" And Len(s_help) = 8) = True Then
                .Value = New Date(CShort(Mid(s_help, 1, 4)), CShort(Mid(s_help, 5, 2)), CShort(Mid(s_help, 7, 2)))
            Else
                .Value = Today
            End If


            ' This normalizes SAPDate to the shown date, so an empty or odd-length value already
            ' reads as today before the user acts.
            gCalDate.SAPDate = Convert2SAPDate()
        End With


        WADDialogStarter.ShowDialog(Me, Nothing, Nothing, Nothing)
        Me.Close()
	End Sub
	
	
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        gCalDate.SelDate = "Cancel"
        gCalDate.SAPDate = "Cancel"
        ' Hiding ends ShowDialog and lets Run continue to its Close call.
        Me.Hide()
    End Sub
	
	
    Private Sub cmdClearDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearDate.Click
        gCalDate.SelDate = ""
        gCalDate.SAPDate = ""
        Me.Hide()
    End Sub
	
	
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' SelDate uses the current culture's text form of the date, while SAPDate keeps the fixed
        ' digit layout.
        gCalDate.SelDate = CStr(ocxMonthView.Value)
        gCalDate.SAPDate = Convert2SAPDate()
        Me.Hide()
    End Sub
	
	
	Private Sub frmCalendar_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            ' The global help shortcut opens a help topic by its fixed identifier.
            Call WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
        End If
	End Sub
	
	
	Private Sub frmCalendar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        InitR3Texts()

        With Me
            ' The width fits the month view, plus the frame (window width minus client width),
            ' plus 10 twips.
            .Width = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ocxMonthView.Width) + (VB6.PixelsToTwipsX(.Width) - VB6.PixelsToTwipsX(.ClientRectangle.Width)) + 10))
            ' Cancel is right-aligned 10 twips from the client edge, and OK sits 100 twips to its
            ' left.
            cmdCancel.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.ClientRectangle.Width) - VB6.PixelsToTwipsX(cmdCancel.Width) - 10))
            cmdOK.Left = CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(cmdCancel.Left) - VB6.PixelsToTwipsX(cmdOK.Width) - 100))
        End With
    End Sub
	
    Private Sub frmCalendar_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Cancel As Short = eventArgs.Cancel
        ' A Cancel dialog result runs the Cancel handler. Then -1, converted to Boolean, sets
        ' eventArgs.Cancel to True, which stops the close.
        If Me.DialogResult = DialogResult.Cancel Then
            cmdCancel_Click(cmdCancel, New System.EventArgs())
            Cancel = -1
        End If
        eventArgs.Cancel = Cancel
	End Sub

    Private Sub ocxMonthView_DateDblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ocxMonthView.DoubleClick
        cmdOK_Click(cmdOK, New System.EventArgs())
    End Sub

    Private Function Convert2SAPDate() As String
        With ocxMonthView
            ' "000#" pads the year to four digits and "0#" pads month and day to two. For example,
            ' year 5, month 3, day 7 gives "00050307", the layout Run parses.
            Convert2SAPDate = VB6.Format(.Value.Year, "000#") & VB6.Format(.Value.Month, "0#") & VB6.Format(.Value.Day, "0#")
        End With
    End Function

	End Class
