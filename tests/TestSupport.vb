Imports System.Runtime.InteropServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>What the tests share: a server folder per test, and a user who answers dialogs.</summary>
Public Module TestSupport

   ''' <summary>The answer timers not yet done; a new test stops them, so no answer reaches another test's dialog.</summary>
   Private ReadOnly mAnswerTimers As New List(Of Windows.Forms.Timer)

   ''' <summary>A new, empty server stand-in folder with the given server.ini lines; the program uses it from now on.</summary>
   Public Function NewServer(ParamArray iSettings() As String) As String
      For Each lTimer As Windows.Forms.Timer In mAnswerTimers
         lTimer.Stop()
      Next
      mAnswerTimers.Clear()
      ' An exception in an event handler fails the test instead of waiting in an error dialog.
      Try
         Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
      Catch ex As InvalidOperationException
      End Try
      Dim lFolder As String = Path.Combine(Path.GetTempPath(), "wadtest_" & Guid.NewGuid.ToString("N"))
      Directory.CreateDirectory(lFolder)
      File.WriteAllLines(Path.Combine(lFolder, "server.ini"), iSettings)
      Environment.SetEnvironmentVariable("BEX_SERVER_DIR", lFolder)
      com.sap.bi.et.Communication.CommunicationFactory.LogOff()
      Return lFolder
   End Function

   ''' <summary>The user acts with the mouse and keyboard (xdotool's commands); the program handles the events meanwhile.</summary>
   Public Sub UserDoes(ByVal iCommands As String)
      Dim lUser As Process = Process.Start(New ProcessStartInfo("xdotool", iCommands) With {.UseShellExecute = False})
      While Not lUser.HasExited
         Application.DoEvents()
         Threading.Thread.Sleep(10)
      End While
      Dim lSettled As DateTime = DateTime.Now.AddMilliseconds(300)
      While DateTime.Now < lSettled
         Application.DoEvents()
         Threading.Thread.Sleep(10)
      End While
   End Sub

   ''' <summary>
   ''' Answers the next dialogs as a user would: for each answer, waits for a form with a button
   ''' of that text and clicks it. The list gets the titles of the dialogs answered.
   ''' </summary>
   Public Function Answer(ParamArray iButtons() As String) As List(Of String)
      Dim lSeen As New List(Of String)
      Dim lQueue As New Queue(Of String)(iButtons)
      Dim lTimer As New Windows.Forms.Timer With {.Interval = 100}
      mAnswerTimers.Add(lTimer)
      AddHandler lTimer.Tick,
         Sub()
            If lQueue.Count = 0 Then lTimer.Stop() : Exit Sub
            For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToList
               Dim lButton As Button = AllControls(lForm).OfType(Of Button).FirstOrDefault(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = lQueue.Peek)
               If lButton Is Nothing Then Continue For
               lSeen.Add(lForm.Text)
               lQueue.Dequeue()
               lButton.PerformClick()
               Exit For
            Next
         End Sub
      lTimer.Start()
      Return lSeen
   End Function

   Public Function AllControls(ByVal iParent As Control) As IEnumerable(Of Control)
      Return iParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
   End Function

   ''' <summary>The program, started as its own process on the given server folder.</summary>
   Public Function StartProgram(ByVal iServer As String) As Process
      Dim lInfo As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "comsapbietwadman.exe") & """") With {.UseShellExecute = False}
      lInfo.EnvironmentVariables("BEX_SERVER_DIR") = iServer
      ' Its trace and scratch folders lie in the server's folder: its start cleans up no trace of the tests.
      lInfo.EnvironmentVariables("TMPDIR") = iServer
      lInfo.EnvironmentVariables("MONO_IOMAP") = "all"
      Return Process.Start(lInfo)
   End Function

   ''' <summary>A visible X window with this title that is not among iOthers, waited for up to 30 seconds; 0 if none came.</summary>
   Public Function WaitForWindow(ByVal iTitle As String, Optional ByVal iOthers As IEnumerable(Of Long) = Nothing) As Long
      For i As Integer = 1 To 60
         Dim lNew As Long = VisibleWindows(iTitle).Except(If(iOthers, {})).LastOrDefault
         If lNew <> 0 Then Return lNew
         Thread.Sleep(500)
      Next
      Return 0
   End Function

   ''' <summary>The visible X windows with this title.</summary>
   Public Function VisibleWindows(ByVal iTitle As String) As List(Of Long)
      Return Run("xdotool", "search --onlyvisible --name """ & iTitle & """").Split(ChrW(10)).Where(Function(l) l.Trim <> "").Select(Function(l) CLng(l)).ToList
   End Function

   ''' <summary>Presses keys in the given window, as a user at the keyboard.</summary>
   Public Sub PressKeys(ByVal iWindow As Long, ByVal iKeys As String)
      Run("xdotool", "windowfocus --sync " & iWindow)
      Run("xdotool", "key --delay 200 " & iKeys)
   End Sub

   Private Function Run(ByVal iProgram As String, ByVal iArgs As String) As String
      Dim lProcess As Process = Process.Start(New ProcessStartInfo(iProgram, iArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
      Dim lOut As String = lProcess.StandardOutput.ReadToEnd
      lProcess.WaitForExit()
      Return lOut
   End Function

   <DllImport("libX11")> Private Function XOpenDisplay(ByVal iName As IntPtr) As IntPtr
   End Function
   <DllImport("libX11")> Private Function XInternAtom(ByVal iDisplay As IntPtr, ByVal iName As String, ByVal iOnlyIfExists As Boolean) As IntPtr
   End Function
   <DllImport("libX11")> Private Function XSendEvent(ByVal iDisplay As IntPtr, ByVal iWindow As IntPtr, ByVal iPropagate As Boolean, ByVal iMask As IntPtr, ByVal iEvent As Byte()) As Integer
   End Function
   <DllImport("libX11")> Private Function XCloseDisplay(ByVal iDisplay As IntPtr) As Integer
   End Function

   ''' <summary>Asks the window to close, as the window manager does when the user clicks its close box.</summary>
   Public Sub CloseWindow(ByVal iWindow As Long)
      Dim lDisplay As IntPtr = XOpenDisplay(IntPtr.Zero)
      Dim lEvent(191) As Byte
      BitConverter.GetBytes(33).CopyTo(lEvent, 0)                                 ' ClientMessage
      BitConverter.GetBytes(iWindow).CopyTo(lEvent, 32)
      BitConverter.GetBytes(XInternAtom(lDisplay, "WM_PROTOCOLS", False).ToInt64).CopyTo(lEvent, 40)
      BitConverter.GetBytes(32).CopyTo(lEvent, 48)
      BitConverter.GetBytes(XInternAtom(lDisplay, "WM_DELETE_WINDOW", False).ToInt64).CopyTo(lEvent, 56)
      XSendEvent(lDisplay, New IntPtr(iWindow), False, IntPtr.Zero, lEvent)
      XCloseDisplay(lDisplay)
   End Sub

End Module
