Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.common.BExOH.BExOHdtsOpenHistory

Namespace Global.com.sap.bi.et.common.BExOH

   ''' <summary>
   ''' The objects the user opened last, per server system: kept in the registry (section BExOH, value
   ''' OpenHistory) as the data set's XML.
   ''' </summary>
   Public Class BExOpenHistory

      ''' <summary>The user chose an entry of the history to open it.</summary>
      Public Shared Event SelectOpenEntry(ByVal iRow As dtaBExOHRow)

      ''' <summary>
      ''' Each call builds a new set from the registry; an absent or empty value gives an empty set.
      ''' </summary>
      Private Shared Function Load() As BExOHdtsOpenHistory
         Dim lSet As New BExOHdtsOpenHistory
         Dim lXml As String = BExRegistryServices.RegistryGet("BExOH", "OpenHistory", "")
         If lXml <> "" Then lSet.ReadXml(New IO.StringReader(lXml), XmlReadMode.IgnoreSchema)
         Return lSet
      End Function

      ''' <summary>
      ''' Writes the whole set over the stored value, so each change runs load, change, save on a
      ''' fresh copy.
      ''' </summary>
      Private Shared Sub Save(ByVal iSet As BExOHdtsOpenHistory)
         Dim lWriter As New IO.StringWriter
         iSet.WriteXml(lWriter, XmlWriteMode.IgnoreSchema)
         BExRegistryServices.RegistrySet("BExOH", "OpenHistory", lWriter.ToString)
      End Sub

      ''' <summary>
      ''' The system of the current connection; Find and GetCurrentList match on it, so entries of
      ''' other systems stay stored but are not seen.
      ''' </summary>
      Private Shared Function LogSystem() As String
         Return Communication.CommunicationFactory.SAPConnection.BWSystem
      End Function

      Private Shared Function Find(ByVal iSet As BExOHdtsOpenHistory, ByVal iTechName As String, ByVal iType As BExObjectType) As dtaBExOHRow
         ' The technical name is compared without case and the system name with case, and the
         ' first match is returned: stored "ZQ1" is found for "zq1".
         Return iSet.dtaBExOH.Cast(Of dtaBExOHRow).FirstOrDefault(Function(r) String.Equals(r.TECHNAME, iTechName, StringComparison.OrdinalIgnoreCase) AndAlso r.OBJTYPE = iType AndAlso r.LOGSYSTEMNAME = LogSystem())
      End Function

      ''' <summary>The entries of the server system logged on to, newest first.</summary>
      Public Shared Function GetCurrentList() As dtaBExOHDataTable
         ' ImportRow copies the rows into a separate table, so changing the returned list does not
         ' change what is stored.
         Dim lList As New dtaBExOHDataTable
         For Each lRow As dtaBExOHRow In Load().dtaBExOH.Cast(Of dtaBExOHRow).Where(Function(r) r.LOGSYSTEMNAME = LogSystem()).OrderByDescending(Function(r) r.TMSTMP)
            lList.ImportRow(lRow)
         Next
         Return lList
      End Function

      Private Shared Sub Record(ByVal iTechName As String, ByVal iType As BExObjectType, ByVal iText As String, ByVal iIsOpen As Boolean)
         Dim lSet As BExOHdtsOpenHistory = Load()
         Dim lRow As dtaBExOHRow = Find(lSet, iTechName, iType)
         ' An entry is updated if it exists and added otherwise; only a new row gets its type and
         ' system set.
         If lRow Is Nothing Then
            lRow = lSet.dtaBExOH.NewdtaBExOHRow
            lRow.OBJTYPE = iType
            lRow.LOGSYSTEMNAME = LogSystem()
            lSet.dtaBExOH.AdddtaBExOHRow(lRow)
         End If
         ' The name is written even on a match, so its case follows the latest call: a stored
         ' "zq1" becomes "ZQ1".
         lRow.TECHNAME = iTechName
         lRow.DESCRIPTION = iText
         lRow.ISOPEN = iIsOpen
         lRow.TMSTMP = DateTime.Now
         Save(lSet)
      End Sub

      ''' <summary>
      ''' RecordDocumentOpen takes the text before the type, while RecordDocumentClose takes it
      ''' after the type.
      ''' </summary>
      Public Shared Sub RecordDocumentOpen(ByVal iTechName As String, ByVal iText As String, ByVal iType As BExObjectType)
         Record(iTechName, iType, iText, True)
      End Sub

      Public Shared Sub RecordDocumentClose(ByVal iTechName As String, ByVal iType As BExObjectType, ByVal iText As String)
         Record(iTechName, iType, iText, False)
      End Sub

      Public Shared Sub RecordDocumentDelete(ByVal iTechName As String, ByVal iType As BExObjectType)
         Dim lSet As BExOHdtsOpenHistory = Load()
         Dim lRow As dtaBExOHRow = Find(lSet, iTechName, iType)
         ' Nothing is saved when there is no matching entry.
         If lRow Is Nothing Then Exit Sub
         lSet.dtaBExOH.Rows.Remove(lRow)
         Save(lSet)
      End Sub

      ''' <summary>The entry takes the new name (an object without entry gets one).</summary>
      Public Shared Sub RecordDocumentRename(ByVal iOldTechName As String, ByVal iNewTechName As String, ByVal iType As BExObjectType, ByVal iText As String)
         ' Any entry already under the new name is removed first, so renaming cannot leave two
         ' rows with that name. Record then marks the entry open with the new text and time, or
         ' adds an entry if the old name had none.
         RecordDocumentDelete(iNewTechName, iType)
         Dim lSet As BExOHdtsOpenHistory = Load()
         Dim lRow As dtaBExOHRow = Find(lSet, iOldTechName, iType)
         If lRow IsNot Nothing Then lRow.TECHNAME = iNewTechName : Save(lSet)
         Record(iNewTechName, iType, iText, True)
      End Sub

      ''' <summary>
      ''' SelectOpenEntry is a Shared event, so every handler subscribed anywhere in the program
      ''' gets the row.
      ''' </summary>
      Public Shared Sub RaiseSelectOpenEntry(ByVal iRow As dtaBExOHRow)
         RaiseEvent SelectOpenEntry(iRow)
      End Sub

   End Class

End Namespace
