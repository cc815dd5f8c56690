Namespace Global.com.sap.bi.et.wad.controllib

   ''' <summary>A window's state for an undo step: its place and size, and data of its own.</summary>
   Public Class FormSerializationData

      Public ReadOnly Data As Object
      Private ReadOnly mWindowState As FormWindowState
      Private ReadOnly mBounds As Drawing.Rectangle

      Public Sub New(ByVal iForm As Form, ByVal iData As String)
         Data = iData
         mWindowState = iForm.WindowState
         mBounds = iForm.Bounds
      End Sub

      Public Sub FormRestore(ByVal iForm As Form)
         iForm.WindowState = mWindowState
         If mWindowState = FormWindowState.Normal Then iForm.Bounds = mBounds
      End Sub

   End Class

End Namespace
