Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>A data provider of a template.</summary>
   Public Interface IWebDataProvider

      ''' <summary>What a data provider starts from.</summary>
      Enum EnumDataDPInitialStateType
         View
         Query
         InfoProvider
      End Enum

      Property ID() As String
      ReadOnly Property TypeDescription() As String
      Property TechnicalName() As String

   End Interface

End Namespace
