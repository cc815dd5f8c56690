Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>A data provider of a template (a class, so that files can import its enum).</summary>
   Public MustInherit Class IWebDataProvider

      ''' <summary>What a data provider starts from.</summary>
      Enum EnumDataDPInitialStateType
         View
         Query
         InfoProvider
      End Enum

      Public MustOverride Property ID() As String
      Public MustOverride ReadOnly Property TypeDescription() As String
      Public MustOverride Property TechnicalName() As String

   End Class

End Namespace
