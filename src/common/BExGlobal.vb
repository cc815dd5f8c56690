Namespace Global.com.sap.bi.et.common

   Public Class BExGlobal

      ''' <summary>
      ''' The standard set-up of a dialog or control: the program's font (iStandardFont) and, for a
      ''' form, keys seen by the form first so that its help key works everywhere in it
      ''' (iKeyPreview). The last two arguments are not used.
      ''' </summary>
      Public Shared Sub InitDialog(ByVal iControl As Windows.Forms.Control, ByVal iControls As Object, ByVal iStandardFont As Boolean, ByVal iKeyPreview As Boolean, ByVal iReserved1 As Object, ByVal iReserved2 As Object)
         If iStandardFont Then iControl.Font = New Drawing.Font(com.sap.bi.et.wad.wadconst.GlobalConst.Fonts.StandardFontFamily, 8.25!)
         If iKeyPreview AndAlso TypeOf iControl Is Windows.Forms.Form Then CType(iControl, Windows.Forms.Form).KeyPreview = True
      End Sub

   End Class

End Namespace
