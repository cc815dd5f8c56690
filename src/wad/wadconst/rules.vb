Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>The XSLT rules and snippet files that ship with the program (names relative to its folder).</summary>
   Public Class rules

      Public Const Template2RTF As String = "mime/wadmd/rules/Template2RTF.xslt"

      Public NotInheritable Class Generic2Compact
         Public Const Rule As String = "mime/wadmd/rules/Generic2Compact.xslt"
      End Class

      Public NotInheritable Class Compact2Generic
         Public Const Rule As String = "mime/wadmd/rules/Compact2Generic.xslt"
      End Class

      ''' <summary>The snippets a Web item type puts on the clipboard, as text, RTF and HTML.</summary>
      Public NotInheritable Class ClipboardContent
         Public Const txtTXT As String = "mime/wadmd/clipboard/items.txt"
         Public Const txtRTF As String = "mime/wadmd/clipboard/items.rtf.txt"
         Public Const txtHTML As String = "mime/wadmd/clipboard/items.html.txt"
      End Class

   End Class

End Namespace
