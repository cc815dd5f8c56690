Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>The program's message boxes, titled with the program's name unless a title is given.</summary>
   Public Class Message

      Public Shared Function MsgBox(ByVal iText As String, Optional ByVal iStyle As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal iTitle As Object = Nothing) As MsgBoxResult
         Return Interaction.MsgBox(iText, iStyle, If(iTitle Is Nothing, GlobalConst.AppTitle, iTitle))
      End Function

      Public Shared Sub [Error](ByVal iTitle As String, ByVal iText As String)
         MsgBox(iText, MsgBoxStyle.Critical, iTitle)
      End Sub

      Public Shared Function QuestionYesNo(ByVal iTitle As String, ByVal iText As String) As MsgBoxResult
         Return MsgBox(iText, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, iTitle)
      End Function

   End Class

End Namespace
