Imports com.sap.bi.et.wad.WADSnapShots

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>The open Web templates and reusable Web items.</summary>
   Public Class WebTemplateFactory

      Public Shared DefInstance As WebTemplateFactory
      ''' <summary>Milliseconds after a change until the errors of the current template are checked again.</summary>
      Public Shared ErrorUpdateWaitTimeMS As Integer = 5000

      Private ReadOnly mUndoProvider As UDController

      Public Sub New(ByVal iUndoProvider As UDController)
         mUndoProvider = iUndoProvider
      End Sub

   End Class

End Namespace
