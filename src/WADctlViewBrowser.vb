' Abstract view base that builds its designer components and then runs Init when constructed, and
' maps the global help shortcut to F1Help.
Option Explicit On 

#Region " Imports "

Imports System.ComponentModel
Imports System
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports com.sap.bi.et.wad.wadconst
Imports Tab = com.sap.bi.et.wad.wadconst.DialogsConst.TabCtl ' dialog constants

#End Region

Public MustInherit Class WADctlViewBrowser
	Inherits WADctlBaseViewDelayed

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		Init()
	End Sub

	Private Sub me_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If (GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs)) Then
			F1Help()
		End If
	End Sub
	''' <summary>
	''' The same check on ocxBrowser opens help when the key reaches that focused child, since its
	''' key events do not raise this control's KeyDown.
	''' </summary>
	Private Sub ocxBrowser_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ocxBrowser.KeyDown
		If (GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs)) Then
			F1Help()
		End If
	End Sub

End Class
