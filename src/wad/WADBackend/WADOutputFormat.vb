Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.WADBackend

   ''' <summary>The file formats of a template: its XHTML text, or compact (parameters written short).</summary>
   Public Class WADOutputFormat

      Public Enum EnumFormats
         XHTML = 0
         Compact = 1
      End Enum

      ''' <summary>The format the export offers first: the one chosen last.</summary>
      Public Shared DefaultOutputFormat As EnumFormats = EnumFormats.XHTML

      ''' <summary>The file dialogs' filter, an entry per format in the order of EnumFormats.</summary>
      Friend Shared ReadOnly Property Filter() As String
         Get
            Return WADR3Text.WADText("B01", "Web Template (*.html;*.htm)|*.html;*.htm|Web Template, compact (*.xml)|*.xml")
         End Get
      End Property

   End Class

End Namespace
