Namespace Global.com.sap.bi.et.common.BExOH

   ''' <summary>The open history as a typed data set: one row per object opened, in table dtaBExOH.</summary>
   Public Class BExOHdtsOpenHistory
      Inherits DataSet

      ''' <summary>
      ''' The set's only table; being ReadOnly, it stays the same object that the constructor adds
      ''' to Tables.
      ''' </summary>
      Public ReadOnly dtaBExOH As New dtaBExOHDataTable

      Public Sub New()
         ' The DataSetName becomes the root element of the XML that WriteXml produces.
         DataSetName = "BExOHdtsOpenHistory"
         Tables.Add(dtaBExOH)
      End Sub

      Public Class dtaBExOHDataTable
         Inherits DataTable
         Implements IEnumerable

         Public Sub New()
            ' The table name and the column names below are the element names in the stored XML.
            ' When ReadXml reads with IgnoreSchema, it fills only the tables and columns the set
            ' already has, so renaming any of them leaves data stored under the old name unread.
            MyBase.New("dtaBExOH")
            ' Default values give rows made by NewRow a value in every column except TMSTMP, which
            ' stays DBNull until it is set.
            Columns.Add("TECHNAME", GetType(String)).DefaultValue = ""
            Columns.Add("SEL", GetType(Boolean)).DefaultValue = False
            Columns.Add("OBJTYPE", GetType(Integer)).DefaultValue = 0
            Columns.Add("LOGSYSTEMNAME", GetType(String)).DefaultValue = ""
            Columns.Add("ISOPEN", GetType(Boolean)).DefaultValue = False
            Columns.Add("DESCRIPTION", GetType(String)).DefaultValue = ""
            Columns.Add("TMSTMP", GetType(DateTime))
         End Sub

         Public Function NewdtaBExOHRow() As dtaBExOHRow
            ' NewRow builds the row through NewRowFromBuilder, so the cast holds; the row is not
            ' in the table until AdddtaBExOHRow adds it.
            Return CType(NewRow(), dtaBExOHRow)
         End Function

         Public Sub AdddtaBExOHRow(ByVal iRow As dtaBExOHRow)
            Rows.Add(iRow)
         End Sub

         Protected Overrides Function NewRowFromBuilder(ByVal iBuilder As DataRowBuilder) As DataRow
            ' Together with GetRowType, this makes every row of the table, including those made by
            ' ReadXml and ImportRow, a dtaBExOHRow, which BExOpenHistory's Cast(Of dtaBExOHRow)
            ' relies on.
            Return New dtaBExOHRow(iBuilder)
         End Function

         Protected Overrides Function GetRowType() As Type
            Return GetType(dtaBExOHRow)
         End Function

         ''' <summary>
         ''' Enumerating the table yields its rows, so LINQ's Cast can be applied to the table
         ''' itself.
         ''' </summary>
         Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Rows.GetEnumerator
         End Function
      End Class

      Public Class dtaBExOHRow
         Inherits DataRow

         ''' <summary>
         ''' Friend limits the construction of rows to this assembly; rows are made through the
         ''' table's NewRow.
         ''' </summary>
         Friend Sub New(ByVal iBuilder As DataRowBuilder)
            MyBase.New(iBuilder)
         End Sub

         Public Property TECHNAME() As String
            Get
               ' Convert.ToString turns DBNull into "", so the string getters return "" for a
               ' missing value.
               Return Convert.ToString(Me("TECHNAME"))
            End Get
            Set(ByVal Value As String)
               Me("TECHNAME") = Value
            End Set
         End Property

         Public Property SEL() As Boolean
            Get
               Return CBool(Me("SEL"))
            End Get
            Set(ByVal Value As Boolean)
               Me("SEL") = Value
            End Set
         End Property

         Public Property OBJTYPE() As Integer
            Get
               Return CInt(Me("OBJTYPE"))
            End Get
            Set(ByVal Value As Integer)
               Me("OBJTYPE") = Value
            End Set
         End Property

         ''' <summary>The server system the object lives on.</summary>
         Public Property LOGSYSTEMNAME() As String
            Get
               Return Convert.ToString(Me("LOGSYSTEMNAME"))
            End Get
            Set(ByVal Value As String)
               Me("LOGSYSTEMNAME") = Value
            End Set
         End Property

         Public Property ISOPEN() As Boolean
            Get
               Return CBool(Me("ISOPEN"))
            End Get
            Set(ByVal Value As Boolean)
               Me("ISOPEN") = Value
            End Set
         End Property

         Public Property DESCRIPTION() As String
            Get
               Return Convert.ToString(Me("DESCRIPTION"))
            End Get
            Set(ByVal Value As String)
               Me("DESCRIPTION") = Value
            End Set
         End Property

         ''' <summary>When the object was last opened or closed.</summary>
         Public Property TMSTMP() As DateTime
            Get
               ' TMSTMP has no default value, so callers should check IsTMSTMPNull before reading
               ' it.
               Return CDate(Me("TMSTMP"))
            End Get
            Set(ByVal Value As DateTime)
               Me("TMSTMP") = Value
            End Set
         End Property

         Public Function IsTMSTMPNull() As Boolean
            ' True while TMSTMP has never been set on the row.
            Return IsNull("TMSTMP")
         End Function
      End Class

   End Class

End Namespace
