Namespace Global.com.sap.bi.et.wad.RTFIntellisense

   ''' <summary>
   ''' The XHTML editor's word list, read from its data file (wadconst.Resources.DTSIS): the HTML
   ''' tags it knows, each once (a name given twice fails the read with a ConstraintException).
   ''' </summary>
   Public Class dtsIS
      Inherits DataSet

      Public Sub New()
         MyBase.New("dtsIS")
         Dim lName As DataColumn = Tables.Add("HTMLTag").Columns.Add("Name", GetType(String))
         lName.ColumnMapping = MappingType.Attribute
         HTMLTag.PrimaryKey = {lName}
      End Sub

      Public ReadOnly Property HTMLTag() As DataTable
         Get
            Return Tables("HTMLTag")
         End Get
      End Property

      Public Function IsHTMLTag(ByVal iName As String) As Boolean
         Return HTMLTag.Rows.Find(iName) IsNot Nothing
      End Function

   End Class

End Namespace
