Namespace Global.com.sap.bi.et.common

   Public Class EscapingServices

      ''' <summary>
      ''' Converts the text to UTF-8 bytes, then to Base64, e.g. "é" gives "w6k="; decodeUTF8Base64
      ''' reverses it.
      ''' </summary>
      Public Shared Function encodeUTF8Base64(ByVal iText As String) As String
         Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(iText))
      End Function

      Public Shared Function decodeUTF8Base64(ByVal iBase64 As String) As String
         ' Text that isn't valid Base64 fails with a FormatException.
         Return Text.Encoding.UTF8.GetString(Convert.FromBase64String(iBase64))
      End Function

   End Class

End Namespace
