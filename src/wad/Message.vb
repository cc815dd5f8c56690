Namespace Global.com.sap.bi.et.wad

   ''' <summary>
   ''' The program's message boxes, titled with the program's name unless a title is given. It sits
   ''' in the namespace that encloses all others, so no imported Message (such as WinForms') hides it.
   ''' </summary>
   Public Class Message

      Public Shared Function MsgBox(ByVal iText As String, Optional ByVal iStyle As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal iTitle As Object = Nothing) As MsgBoxResult
         Return Interaction.MsgBox(iText, iStyle, If(iTitle Is Nothing, wadconst.GlobalConst.AppTitle, iTitle))
      End Function

      Public Shared Sub [Error](ByVal iTitle As String, ByVal iText As String)
         MsgBox(iText, MsgBoxStyle.Critical, iTitle)
      End Sub

      Public Shared Function QuestionYesNo(ByVal iTitle As String, ByVal iText As String) As MsgBoxResult
         Return MsgBox(iText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, iTitle)
      End Function

   End Class

End Namespace
