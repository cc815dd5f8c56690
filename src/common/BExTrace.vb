Imports System.IO

Namespace Global.com.sap.bi.et.common

   ''' <summary>
   ''' The trace of the program: a file per application in the trace folder, written while
   ''' <see cref="TrcApp"/> is above Off.
   ''' </summary>
   Public Class BExTrace

      ''' <summary>
      ''' Prefix of the file name that Write uses when it opens the trace itself, before any
      ''' OpenTrace call.
      ''' </summary>
      Public Shared APPPrefix As String = "WAD"
      Public Shared TrcApp As New TraceSwitch("TrcApp", "Application trace")
      Public Shared TrcBatch As New TraceSwitch("TrcBatch", "Batch trace")
      ''' <summary>
      ''' The one trace file, shared by all threads; it stays Nothing until OpenTrace runs or Write
      ''' first runs while tracing is on.
      ''' </summary>
      Private Shared mWriter As StreamWriter
      Private Shared mLock As New Object

      Public Shared Sub OpenTrace(ByVal iApp As String, ByVal iLevel As Integer, ByVal iSession As String)
         SyncLock mLock
            ' Only the first call opens a file; later calls keep the open writer, whatever app or
            ' session they name, and only change the level.
            If mWriter Is Nothing Then
               Directory.CreateDirectory(BExFileServices.TraceDirectory)
               ' The file is opened for appending, so a session name used again adds to its
               ' earlier file; AutoFlush writes each entry to the file at once.
               mWriter = New StreamWriter(Path.Combine(BExFileServices.TraceDirectory, iApp & "_" & iSession & ".trc"), True)
               mWriter.AutoFlush = True
            End If
         End SyncLock
         SetTraceLevel(iLevel)
      End Sub

      ''' <summary>The trace file open now; Nothing while none is.</summary>
      Friend Shared ReadOnly Property FileName() As String
         Get
            Return TryCast(mWriter?.BaseStream, FileStream)?.Name
         End Get
      End Property

      Public Shared Sub SetTraceLevel(ByVal iLevel As Integer)
         ' The integer is cast to TraceLevel unchecked: 0 Off, 1 Error, 2 Warning, 3 Info, 4
         ' Verbose.
         TrcApp.Level = CType(iLevel, TraceLevel)
      End Sub

      Public Shared Sub Write(ByVal iText As String)
         If TrcApp.Level = TraceLevel.Off Then Exit Sub
         ' Opens the trace lazily under session "0" at the current level, so Write works without
         ' an earlier OpenTrace.
         If mWriter Is Nothing Then OpenTrace(APPPrefix, TrcApp.Level, "0")
         SyncLock mLock
            mWriter.Write(iText)
         End SyncLock
      End Sub

      Public Shared Sub WriteLine(ByVal iText As String)
         ' Each line starts with the time to the millisecond, e.g. "14:03:07.250 text".
         Write(DateTime.Now.ToString("HH:mm:ss.fff ") & iText & Environment.NewLine)
      End Sub

      Public Shared Sub TraceLog(ByVal iText As String)
         ' Writes only at Verbose level, unlike WriteLine, which writes at any level above Off.
         If TrcApp.TraceVerbose Then WriteLine(iText)
      End Sub

      Public Shared Sub WriteLineADMIN(ByVal iText As String, Optional ByVal iDetail As String = "")
         WriteLine("ADMIN " & iText & " " & iDetail)
      End Sub

      ''' <summary>Writes the text with a line number before each line.</summary>
      Public Shared Sub WriteLineNumber(ByVal iText As String, ByVal iLevel As TraceLevel)
         ' TraceLevel values grow with detail, so the text is written only when the current level
         ' is at least iLevel.
         If TrcApp.Level < iLevel Then Exit Sub
         Dim lLines() As String = iText.Split(ChrW(10))
         For i As Integer = 0 To lLines.Length - 1
            ' Splitting on LF leaves a CR at the end of CRLF lines, and trimming it keeps one line
            ' ending per entry; "a\r\nb" gives "    1: a" and "    2: b", with no time stamp.
            Write((i + 1).ToString.PadLeft(5) & ": " & lLines(i).TrimEnd(ChrW(13)) & Environment.NewLine)
         Next
      End Sub

      Public Shared Sub StringToFile(ByVal iFileName As String, ByVal iText As String)
         BExFileServices.StringToFile(iFileName, iText)
      End Sub

      Public Shared Function GetEntryAssemblyFileVersion() As String
         ' GetEntryAssembly is Nothing when the process was started from unmanaged code, so the
         ' executing assembly is used instead.
         Dim lAssembly As Reflection.Assembly = If(Reflection.Assembly.GetEntryAssembly(), Reflection.Assembly.GetExecutingAssembly())
         Return FileVersionInfo.GetVersionInfo(lAssembly.Location).FileVersion
      End Function

   End Class

End Namespace
