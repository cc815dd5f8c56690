Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>
   ''' The program's texts from the server's text pool, the given English default where the pool has
   ''' none; &amp;1, &amp;2 ... take the arguments.
   ''' </summary>
   Public Class WADR3Text

      ''' <summary>
      ''' Looks the text up in the pool, falling back on iDefault, then puts the arguments in:
      ''' R3Text("X", "Saved &amp;1", "T1") gives "Saved T1" when the pool has no X.
      ''' </summary>
      Public Shared Function R3Text(ByVal iID As String, ByVal iDefault As String, ByVal ParamArray iArgs() As Object) As String
         Return Substitute(Communication.BExTextPool.R3Text(iID, iDefault), iArgs)
      End Function

      ''' <summary>
      ''' Same lookup and substitution as R3Text.
      ''' </summary>
      Public Shared Function WADText(ByVal iID As String, ByVal iDefault As String, ByVal ParamArray iArgs() As Object) As String
         Return Substitute(Communication.BExTextPool.R3Text(iID, iDefault), iArgs)
      End Function

      ''' <summary>
      ''' Replaces from the highest placeholder down, so that with ten arguments "&amp;10" is filled
      ''' before "&amp;1" could turn it into the first argument followed by "0". A Nothing argument
      ''' gives ""; a placeholder with no argument stays as written.
      ''' </summary>
      Private Shared Function Substitute(ByVal iText As String, ByVal iArgs() As Object) As String
         For i As Integer = iArgs.Length To 1 Step -1
            iText = iText.Replace("&" & i.ToString, Convert.ToString(iArgs(i - 1)))
         Next
         Return iText
      End Function

      ''' <summary>
      ''' Each read asks the pool again; nothing is cached.
      ''' </summary>
      Public Shared ReadOnly Property cOK() As String
         Get
            Return R3Text("ID_OK", "OK")
         End Get
      End Property

      Public Shared ReadOnly Property cCANCEL() As String
         Get
            Return R3Text("ID_CANCEL", "Cancel")
         End Get
      End Property

      Public Shared ReadOnly Property cDELETE() As String
         Get
            Return R3Text("ID_DELETE", "Delete")
         End Get
      End Property

      Public Shared ReadOnly Property cNEXT() As String
         Get
            Return R3Text("ID_NEXT", "Next")
         End Get
      End Property

      Public Shared ReadOnly Property cHELP() As String
         Get
            Return R3Text("ID_HELP", "Help")
         End Get
      End Property

   End Class

End Namespace
