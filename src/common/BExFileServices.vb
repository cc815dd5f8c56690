Imports System.IO

Namespace Global.com.sap.bi.et.common

   ''' <summary>File services: the program's data files, the trace and scratch folders, text files and
   ''' external programs.</summary>
   Public Class BExFileServices

      Friend Shared ReadOnly Property TraceDirectory() As String
         Get
            Return Path.Combine(Path.GetTempPath(), "BExTrace")
         End Get
      End Property

      Private Shared ReadOnly Property ScratchDirectory() As String
         Get
            Return Path.Combine(Path.GetTempPath(), "BExScratch")
         End Get
      End Property

      ''' <summary>A data file that ships with the program, named relative to the program's folder.</summary>
      Public Shared Function ResolveFilename(ByVal iName As String) As String
         If Path.IsPathRooted(iName) Then Return iName
         Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, iName.Replace("\"c, Path.DirectorySeparatorChar))
      End Function

      ''' <summary>A server folder (given by its URN) as its local copy beside the program.</summary>
      Public Shared Function ResolveBWURN(ByVal iURN As String) As String
         Return ResolveFilename(iURN)
      End Function

      ''' <summary>A new trace sub folder name, ending with a separator; it is made when a file is written into it.</summary>
      Public Shared Function GetUniqueTraceDir(ByVal iPrefix As String) As String
         Return Path.Combine(TraceDirectory, iPrefix & DateTime.Now.ToString("yyyyMMddHHmmssfff") & Guid.NewGuid.ToString("N").Substring(0, 4)) & Path.DirectorySeparatorChar
      End Function

      Public Shared Function GetTempPathFN() As String
         Directory.CreateDirectory(ScratchDirectory)
         Return ScratchDirectory & Path.DirectorySeparatorChar
      End Function

      Public Shared Function GetTempFileNameFN() As String
         Return GetTempPathFN() & "BEx" & Guid.NewGuid.ToString("N").Substring(0, 8)
      End Function

      Public Shared Sub StringToFile(ByVal iFileName As String, ByVal iText As String)
         Dim lFolder As String = Path.GetDirectoryName(iFileName)
         If lFolder <> "" Then Directory.CreateDirectory(lFolder)
         File.WriteAllText(iFileName, iText, Text.Encoding.UTF8)
      End Sub

      Public Shared Sub StringToFileFN(ByVal iFileName As String, ByVal iText As String)
         StringToFile(iFileName, iText)
      End Sub

      Public Shared Function FileToStringFN(ByVal iFileName As String) As String
         Return File.ReadAllText(iFileName)
      End Function

      Public Shared Function FileExistsFN(ByVal iFileName As String) As Boolean
         Return File.Exists(iFileName)
      End Function

      Public Shared Function ExtractFileNameWithoutExtension(ByVal iFileName As String) As String
         Return Path.GetFileNameWithoutExtension(iFileName)
      End Function

      ''' <summary>
      ''' Starts a program on a file; with iWait it waits up to iTimeoutMS for it to end. The text editor
      ''' ("notepad") is the one the settings name (HTMLEditorPath), where they name one. A program that
      ''' can't be started is told to the user.
      ''' </summary>
      Public Shared Sub ExecuteBatchFN(ByVal iProgram As String, ByVal iArguments As String, ByVal iWait As Boolean, ByVal iTimeoutMS As Integer)
         Dim lEditor As String = com.sap.bi.et.wad.wadconst.PubSettings.AppSettings.HTMLEditorPath
         If iProgram = "notepad" AndAlso lEditor <> "" Then iProgram = lEditor
         Dim lProcess As Process
         Try
            lProcess = Process.Start(New ProcessStartInfo(iProgram, """" & iArguments & """") With {.UseShellExecute = False})
         Catch ex As ComponentModel.Win32Exception
            com.sap.bi.et.wad.Message.Error(iProgram, com.sap.bi.et.wad.wadconst.WADR3Text.WADText("B13", "&1 could not be started for &2: &3", iProgram, iArguments, ex.Message))
            Exit Sub
         End Try
         If iWait AndAlso lProcess IsNot Nothing Then lProcess.WaitForExit(iTimeoutMS)
      End Sub

      ''' <summary>Deletes the older traces; the one this run writes stays (Windows can't delete an open file, Mono would).</summary>
      Public Shared Sub CleanUpTraceDirectory()
         CleanUpDirectory(TraceDirectory, BExTrace.FileName)
      End Sub

      Public Shared Sub CleanUpScratchDirectory()
         CleanUpDirectory(ScratchDirectory)
      End Sub

      Private Shared Sub CleanUpDirectory(ByVal iFolder As String, Optional ByVal iKeep As String = Nothing)
         If Not Directory.Exists(iFolder) Then Exit Sub
         For Each lEntry As String In Directory.GetFileSystemEntries(iFolder)
            If Path.GetFullPath(lEntry) = iKeep Then Continue For
            Try
               If Directory.Exists(lEntry) Then Directory.Delete(lEntry, True) Else File.Delete(lEntry)
            Catch ex As IOException
               BExTrace.WriteLine("Clean-up skipped " & lEntry & ": " & ex.Message)
            End Try
         Next
      End Sub

   End Class

End Namespace
