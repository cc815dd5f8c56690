Namespace Global.com.sap.bi.et.common.appl

   ''' <summary>
   ''' The program's log: entries at or above <see cref="TraceLevel"/> go to the trace
   ''' (<see cref="BExTrace"/>). Debug and Trace report failed assertions and caught exceptions
   ''' without stopping the program.
   ''' </summary>
   Public Class Log

      ''' <summary>Severities, lowest first.</summary>
      Public Enum Level
         ''' <summary>
         ''' Order matters: Push compares levels as numbers and writes an entry when its level is at
         ''' or above TraceLevel.
         ''' </summary>
         All
         Verbose
         Trace
         DebugInfo
         Temp
         Info
         Information
         Important
         Warning
         [Error]
         Off
      End Enum

      ''' <summary>
      ''' By default only Warning and Error entries are written.
      ''' </summary>
      Public Shared TraceLevel As Level = Level.Warning

      Public Shared Sub Push(ByVal iText As String)
         Push(Level.Info, iText, Nothing)
      End Sub

      Public Shared Sub Push(ByVal iLevel As Level, ByVal iText As String, Optional ByVal iContext As Object = Nothing)
         ' Setting TraceLevel to Off stops every entry, even one pushed at level Off.
         If iLevel < TraceLevel OrElse TraceLevel = Level.Off Then Exit Sub
         ' Line format, e.g. "Warning: text [context]"; BExTrace still drops the line while its
         ' own switch is Off.
         BExTrace.WriteLine(iLevel.ToString & ": " & iText & If(iContext Is Nothing, "", " [" & iContext.ToString & "]"))
      End Sub

      Public Class Debug
         Public Shared Sub Assert(ByVal iCondition As Boolean, Optional ByVal iText As String = "", Optional ByVal iDetail As String = "")
            ' A failed assertion is logged as an Error, and the program goes on.
            If Not iCondition Then Fail("Assertion failed: " & iText, iDetail)
         End Sub

         Public Shared Sub Fail(ByVal iText As String, Optional ByVal iDetail As String = "")
            Push(Level.Error, iText & " " & iDetail, Nothing)
         End Sub

         Public Shared Sub StopHere(ByVal iText As String)
            ' This only logs at Important level; nothing halts.
            Push(Level.Important, "Stop: " & iText, Nothing)
         End Sub

         Public Shared Sub Exception(ByVal iException As System.Exception, Optional ByVal iInfo As Object = Nothing)
            Push(Level.Error, "Exception: " & iException.ToString, iInfo)
         End Sub

         Public Shared Sub Exception(ByVal iText As String, ByVal iException As System.Exception)
            ' The text becomes the context, shown in brackets after the exception.
            Exception(iException, iText)
         End Sub
      End Class

      ''' <summary>
      ''' Trace offers Debug's shared members under its own name.
      ''' </summary>
      Public Class Trace
         Inherits Debug
      End Class

   End Class

End Namespace
