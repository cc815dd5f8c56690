Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>Shows the program's dialogs modally, in front of their owner.</summary>
   Public Class WADDialogStarter

      ''' <summary>The answers of a dialog (those of System.Windows.Forms.DialogResult); dlgsPlus is OK.</summary>
      Public Enum DialogResultPlusLess
         None = 0
         OK = 1
         dlgsPlus = 1
         Cancel = 2
         dlgsLess = 2
         Abort = 3
         Retry = 4
         Ignore = 5
         Yes = 6
         No = 7
      End Enum

      ''' <summary>
      ''' Shows a form or a common dialog modally; the last two arguments are not used. The windows
      ''' enabled before are enabled again after it: Mono leaves them disabled when a dialog ends by
      ''' hiding itself (as the rename and settings dialogs do).
      ''' </summary>
      Public Shared Function ShowDialog(ByVal iDialog As Object, Optional ByVal iOwner As Object = Nothing, Optional ByVal iReserved1 As Object = Nothing, Optional ByVal iReserved2 As Object = Nothing) As DialogResultPlusLess
         Dim lOwner As Windows.Forms.IWin32Window = If(TypeOf iOwner Is Windows.Forms.Control, CType(iOwner, Windows.Forms.Control).FindForm(), Nothing)
         If TypeOf iDialog Is Windows.Forms.CommonDialog Then Return CType(CType(iDialog, Windows.Forms.CommonDialog).ShowDialog(lOwner), DialogResultPlusLess)
         Dim lEnabled As List(Of Windows.Forms.Form) = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).Where(Function(f) f.Enabled).ToList
         Dim lResult As Windows.Forms.DialogResult = CType(iDialog, Windows.Forms.Form).ShowDialog(lOwner)
         lEnabled.ForEach(Sub(f) f.Enabled = True)
         Return CType(lResult, DialogResultPlusLess)
      End Function

      ''' <summary>The height nearest to iHeight that fits on the screen below iTop.</summary>
      Public Shared Function GetOptimalHeight(ByVal iHeight As Integer, ByVal iTop As Integer) As Integer
         Return Math.Min(iHeight, Windows.Forms.Screen.PrimaryScreen.WorkingArea.Bottom - iTop)
      End Function

   End Class

End Namespace
