' Declares one callback for a main form, taking a tab index and a WAD HTML editing control.
Option Strict Off

Imports com.sap.bi.et.wad.wadhtmlediting
Imports com.sap.bi.et.common
'**********************************************************************************************************************
' Interface:     IWADMainForm
'**********************************************************************************************************************

Friend Interface IWADMainForm


    ''' <summary>
    ''' Implementers receive the tab index together with the editing control and decide themselves
    ''' what to update.
    ''' </summary>
    Sub UpdateMenuToolbarAccordingToTab(ByVal iTabIndex As Integer, ByVal iDHTMLEdit As wad.wadhtmlediting.WADctlWADHTMLControl)

End Interface
