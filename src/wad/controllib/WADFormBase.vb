Namespace Global.com.sap.bi.et.wad.controllib

   ''' <summary>The base of the program's document windows.</summary>
   Public Class WADFormBase
      Inherits com.sap.bi.et.wad.ui.Forms.Form

      ''' <summary>Calls the public method of that name (without arguments) on every control of the window that has one.</summary>
      Protected Sub AllMyChildren(ByVal iMethod As String)
         CallOnChildren(Me, iMethod)
      End Sub

      Private Shared Sub CallOnChildren(ByVal iParent As Control, ByVal iMethod As String)
         For Each lChild As Control In iParent.Controls
            Dim lMethod As Reflection.MethodInfo = lChild.GetType().GetMethod(iMethod, Type.EmptyTypes)
            If lMethod IsNot Nothing Then lMethod.Invoke(lChild, Nothing)
            CallOnChildren(lChild, iMethod)
         Next
      End Sub

   End Class

End Namespace
