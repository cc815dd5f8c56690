' Shared events let any code relay edit commands and template checks to whichever handlers
' subscribed, with no reference between the two sides. Callers go through the Raise methods, and
' each raise reaches every current subscriber. Only Undo and Redo report back, through the Handled
' flag on their argument.
Imports System
Imports Microsoft.VisualBasic.Compatibility
Imports com.sap.bi.et.wad.pageobjects

Public Class WADEchoKeyBoardMenu

    Friend Shared Event Cut()
    Friend Shared Event Copy()
    Friend Shared Event [Delete]()
    Friend Shared Event Paste()
    Friend Shared Event Undo(ByVal eArgs As KeyPressEventArgs)
    Friend Shared Event Redo(ByVal eArgs As KeyPressEventArgs)

    Friend Shared Function RaiseCut() As Boolean
        RaiseEvent Cut()
    End Function
    Friend Shared Function RaiseCopy() As Boolean
        RaiseEvent Copy()
    End Function
    Friend Shared Function RaisePaste() As Boolean
        RaiseEvent Paste()
    End Function
    Friend Shared Function RaiseDelete() As Boolean
        RaiseEvent [Delete]()
    End Function

    Friend Shared Function RaiseUndo() As Boolean
        ' Handlers may set Handled on this argument, and the flag is returned to tell the caller
        ' whether any subscriber took the undo. With no subscriber, Handled stays False.
        Dim arg As New KeyPressEventArgs("Z"c)
        RaiseEvent Undo(arg)
        Return arg.Handled
    End Function
    Friend Shared Function RaiseRedo() As Boolean
        ' Works like RaiseUndo but passes a different key character, so one handler can tell the
        ' two commands apart.
        Dim arg As New KeyPressEventArgs("U"c)
        RaiseEvent Redo(arg)
        Return arg.Handled
    End Function

    Public Delegate Sub RTFVerifyEventHandler(ByVal iTmpl As WebTemplate)
    Public Shared Event RTFVerify As RTFVerifyEventHandler
    Friend Shared Sub RaiseRTFVerify()
        ' WebTemplateFactory.CurTemplate is read when the event is raised, so handlers check
        ' whatever template is current at that moment.
        RaiseEvent RTFVerify(WebTemplateFactory.CurTemplate)
    End Sub

    Public Delegate Sub RTFRectifyPrettyPrintEventHandler(ByVal iTmpl As WebTemplate)
    Public Shared Event RTFRectifyPrettyPrint As RTFRectifyPrettyPrintEventHandler
    Friend Shared Sub RaiseRTFRectifyPrettyPrint()
        RaiseEvent RTFRectifyPrettyPrint(WebTemplateFactory.CurTemplate)
    End Sub

End Class
