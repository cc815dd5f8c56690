Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' The template as the Layout view edits it: an HTML page in which each item is an element
   ''' with the id "SAPBI:item:NAME".
   ''' </summary>
   Public Class WADSplitTemplate
      Implements IWADAlternativeTemplateRepresentation

      Public Const cHTMLItemKeyPrefix As String = "SAPBI:item:"

      ''' <summary>The key "item:NAME" of the page element's id, "" for an element that is no item.</summary>
      Public Shared Function MDItemKeyFromHTMLKey(ByVal iHTMLKey As String) As String
         If iHTMLKey Is Nothing OrElse Not iHTMLKey.StartsWith(cHTMLItemKeyPrefix) Then Return ""
         Return iHTMLKey.Substring("SAPBI:".Length)
      End Function

   End Class

End Namespace
