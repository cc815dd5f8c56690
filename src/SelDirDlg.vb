' A modal directory picker: DoIt seeds the drive and folder lists from the path it is given, shows
' the form, and writes the chosen folder back into its ByRef argument only when OK was pressed.
' The OK and Cancel handlers set the gOK flag and hide the form instead of closing it, so DoIt can
' still read gOK and Dir1.Path once the show call returns. DoIt then closes the form itself.
Option Strict Off
Option Explicit On
Friend Class SelDirDlg
	Inherits com.sap.bi.et.wad.ui.Forms.Form
	Private Shared m_vb6FormDefInstance As SelDirDlg
	Private Shared m_InitializingDefInstance As Boolean
	Dim gOK As Boolean

	Public Shared Property DefInstance() As SelDirDlg
		Get
			' A new form is built when none exists or the last one was disposed, which happens
			' after DoIt closes it.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New SelDirDlg()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As SelDirDlg)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	Private Sub CancelButton_Renamed_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		gOK = False
		Me.Hide()
	End Sub

	Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        ' Errors from setting Dir1.Path, such as on an unreadable drive, are ignored, so the
        ' folder list keeps its previous path.
        On Error Resume Next
        Dir1.Path = Drive1.Drive
	End Sub

	Public Function DoIt(ByRef dir_Renamed As String) As Boolean
        Call com.sap.bi.et.common.BExGlobal.InitDialog(Me, Nothing, True, True, False, False)
        Me.Text = com.sap.bi.et.Communication.BExTextPool.R3Text("ID_DLG_PUB_SELDIRDLG_TITLE", "Choose directory")
        Me.OKButton.Text = com.sap.bi.et.Communication.BExTextPool.R3Text("ID_DLG_OK", "OK")
        Me.CancelButton_Renamed.Text = com.sap.bi.et.Communication.BExTextPool.R3Text("ID_DLG_CANCEL", "Cancel")
        Dim int_end As Integer
        Dim drive_string As String
		' The drive part runs up to and including the first backslash, so "d:\web\x" gives "d:\".
		' A path with no backslash gives "", which falls back to "c:".
		int_end = InStr(dir_Renamed, "\")
		drive_string = Microsoft.VisualBasic.Left(dir_Renamed, int_end)
		If dir_Renamed = "" Then
			dir_Renamed = "c:\"
		End If
		If drive_string = "" Then
			drive_string = "c:"
		End If
		
        Drive1.Drive = drive_string
        Dir1.Path = dir_Renamed
        WADConst.WADDialogStarter.ShowDialog(Me, Nothing, Nothing, Nothing)
		DoIt = gOK
        If gOK Then
            dir_Renamed = Dir1.Path
        End If
        Me.Close()
	End Function
	
    Private Sub SelDirDlg_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If WADConst.GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            com.sap.bi.et.wad.WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
        End If
    End Sub

    Private Sub SelDirDlg_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' A Boolean True converts to -1 here. When DialogResult is Cancel, the cancel handler
        ' clears gOK, and the close is cancelled with -1, which converts back to True.
        Dim Cancel As Short = eventArgs.Cancel
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            CancelButton_Renamed_Click(Me.CancelButton_Renamed, New System.EventArgs())
            Cancel = -1
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub OKButton_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        ' DoIt returns this flag and copies Dir1.Path only when it is True.
        gOK = True
        Me.Hide()
    End Sub

End Class
