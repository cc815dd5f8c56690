Imports System.IO

Namespace Global.com.sap.bi.et.BExDiff

   ''' <summary>A written HTML text, to be shown by a browser from a local file.</summary>
   Public Class BExTextDoc

      Private ReadOnly mText As String
      Private mURL As String

      Public Sub New(ByVal iWriter As StringWriter)
         mText = iWriter.ToString
      End Sub

      ''' <summary>The URL of a temporary .htm file holding the text (written on first use).</summary>
      Public ReadOnly Property AsLocalURL() As String
         Get
            If mURL Is Nothing Then
               Dim lFile As String = common.BExFileServices.GetTempFileNameFN() & ".htm"
               common.BExFileServices.StringToFile(lFile, mText)
               mURL = New Uri(lFile).AbsoluteUri
            End If
            Return mURL
         End Get
      End Property

   End Class

End Namespace
