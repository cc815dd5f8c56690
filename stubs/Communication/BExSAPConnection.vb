' Stand-in for the backend server's connection (the server and its RFC library can't be had here).
' The "server" is a folder: BEX_SERVER_DIR names it (default: BExServer in the temp folder), and
' its settings are the lines "Name=Value" of server.ini in it. A new empty folder is a server
' that allows everything.
Imports System.Reflection

Namespace com.sap.bi.et.Communication

   Public Class BExSAPConnection

      Public Enum BExDebugLevel
         Normal
         Debug
      End Enum

      Private ReadOnly mSettings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

      ''' <summary>The server's data folder.</summary>
      Public Shared ReadOnly Property DataFolder() As String
         Get
            Dim lFolder As String = Environment.GetEnvironmentVariable("BEX_SERVER_DIR")
            If String.IsNullOrEmpty(lFolder) Then lFolder = Path.Combine(Path.GetTempPath(), "BExServer")
            Directory.CreateDirectory(lFolder)
            Return lFolder
         End Get
      End Property

      Friend Sub New()
         Dim lFile As String = Path.Combine(DataFolder, "server.ini")
         If Not File.Exists(lFile) Then Exit Sub
         For Each lLine As String In File.ReadAllLines(lFile)
            Dim lPos As Integer = lLine.IndexOf("="c)
            If lPos > 0 Then mSettings(lLine.Substring(0, lPos).Trim) = lLine.Substring(lPos + 1).Trim
         Next
      End Sub

      ''' <summary>A setting of the server, or the default when server.ini doesn't name it.</summary>
      Public Function Setting(ByVal iName As String, ByVal iDefault As String) As String
         Dim lValue As String = Nothing
         If mSettings.TryGetValue(iName, lValue) Then Return lValue
         Return iDefault
      End Function

      ''' <summary>A setting that is "X" (the default) or blank.</summary>
      Public Function Flag(ByVal iName As String) As Boolean
         Return Setting(iName, "X").ToUpperInvariant = "X"
      End Function

      ''' <summary>The user may start the designer (setting StartAuth, "X" or blank).</summary>
      Public ReadOnly Property WADStartAuth() As Boolean
         Get
            Return Flag("StartAuth")
         End Get
      End Property

      ''' <summary>The server release and support package, as "70030" (setting Release).</summary>
      Public ReadOnly Property ServerVersion() As String
         Get
            Return Setting("Release", "70030")
         End Get
      End Property

      ''' <summary>The application server offers HTTP (setting HTTP, "X" or blank).</summary>
      Public ReadOnly Property WithHTTP() As Boolean
         Get
            Return Flag("HTTP")
         End Get
      End Property

      Public ReadOnly Property BWSystem() As String
         Get
            Return Setting("System", "BWS")
         End Get
      End Property

      ''' <summary>The logged-on user (setting User, default: the user of this machine).</summary>
      Public ReadOnly Property User() As String
         Get
            Return Setting("User", Environment.UserName).ToUpperInvariant
         End Get
      End Property

   End Class

End Namespace
