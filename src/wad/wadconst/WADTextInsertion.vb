Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>A text to insert at the caret of the XHTML view.</summary>
   Public Class WADTextInsertion
      Public InsertionString As String
   End Class

End Namespace
