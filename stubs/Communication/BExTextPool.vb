' Stand-in for the backend server's text pool: the lines "ID=Text" of texts.txt in the server
' folder (BExSAPConnection.DataFolder); message texts as "CLASS:KEY=Text".
Namespace com.sap.bi.et.Communication

   Public Class BExTextPool

      Private Shared mTexts As Dictionary(Of String, String)
      Private Shared mFolder As String

      Private Shared Function Lookup(ByVal iKey As String, ByVal iDefault As String) As String
         Dim lFolder As String = BExSAPConnection.DataFolder
         If mTexts Is Nothing OrElse mFolder <> lFolder Then
            mFolder = lFolder
            mTexts = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim lFile As String = Path.Combine(lFolder, "texts.txt")
            If File.Exists(lFile) Then
               For Each lLine As String In File.ReadAllLines(lFile)
                  Dim lPos As Integer = lLine.IndexOf("="c)
                  If lPos > 0 Then mTexts(lLine.Substring(0, lPos)) = lLine.Substring(lPos + 1)
               Next
            End If
         End If
         Dim lText As String = Nothing
         If mTexts.TryGetValue(iKey, lText) Then Return lText
         Return iDefault
      End Function

      Public Shared Function R3Text(ByVal iID As String, ByVal iDefault As String) As String
         Return Lookup(iID, iDefault)
      End Function

      Public Shared Function BWText(ByVal iID As String, ByVal iDefault As String) As String
         Return Lookup(iID, iDefault)
      End Function

      Public Shared Function BWMessage(ByVal iClass As String, ByVal iKey As String, ByVal iDefault As String) As String
         Return Lookup(iClass & ":" & iKey, iDefault)
      End Function

   End Class

End Namespace
