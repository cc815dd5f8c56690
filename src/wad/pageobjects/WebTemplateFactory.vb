Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADSnapShots

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' The open Web templates: which one is current, opening, closing and deleting them, and the
   ''' error and warning report of each.
   ''' </summary>
   Public Class WebTemplateFactory

      Public Shared DefInstance As WebTemplateFactory
      ''' <summary>Milliseconds after a change until the errors of the template are checked again.</summary>
      Public Shared ErrorUpdateWaitTimeMS As Integer = 5000

      Public Shared Event BeforeTemplateDelete(ByVal iTemp As WebTemplate)
      Public Shared Event TemplateOpened(ByVal iTemp As WebTemplate)
      Public Shared Event BeforeTemplateClose(ByVal iTemp As WebTemplate)
      Public Shared Event TemplateRenamed(ByVal iTemp As WebTemplate, ByVal iOldTechName As String)
      Public Shared Event CurTemplateChanged(ByVal iTemp As WebTemplate)
      Public Shared Event ErrorsUpdate(ByVal iURL As String, ByVal iTemplate As WebTemplate)

      Private Shared ReadOnly mTemplates As New List(Of WebTemplate)
      Private Shared mCurTemplate As WebTemplate
      Private Shared mErrorTimer As Windows.Forms.Timer
      Private Shared mErrorPending As WebTemplate

      ''' <summary>Undo and redo of the templates' stored steps.</summary>
      Public ReadOnly UndoProvider As UDController

      Public Sub New(ByVal iUndoProvider As UDController)
         UndoProvider = iUndoProvider
      End Sub

      ''' <summary>A new, empty template (not yet open): an application, or a library with iLibrary.</summary>
      Public Function CreateNewTemplate(ByVal iLibrary As Boolean, ByVal iTechName As String, ByVal iText As String) As WebTemplate
         Dim lTemplate As New WebTemplate(iTechName, iText)
         lTemplate.TemplateType = If(iLibrary, IWebTemplate.EnumTemplateType.NewLibrary, IWebTemplate.EnumTemplateType.NewApplication)
         Return lTemplate
      End Function

      Public Shared ReadOnly Property CurTemplate() As WebTemplate
         Get
            Return mCurTemplate
         End Get
      End Property

      Public Shared Sub RegisterTemplateOrLibrary(ByVal iTemplate As IWebTemplate)
         Dim lTemplate As WebTemplate = CType(iTemplate, WebTemplate)
         If mTemplates.Contains(lTemplate) Then Exit Sub
         mTemplates.Add(lTemplate)
         RaiseEvent TemplateOpened(lTemplate)
      End Sub

      Public Shared Sub ActivateTemplateIfNotCurrent(ByVal iTemplate As IWebTemplate)
         If iTemplate IsNot mCurTemplate Then ActivateTemplateForced(CType(iTemplate, WebTemplate))
      End Sub

      Public Shared Sub ActivateTemplateForced(ByVal iTemplate As WebTemplate)
         mCurTemplate = iTemplate
         RaiseEvent CurTemplateChanged(iTemplate)
      End Sub

      Public Shared Function FindTemplateByTechName(ByVal iTechName As String) As WebTemplate
         Return mTemplates.FirstOrDefault(Function(t) String.Equals(t.TechName, iTechName, StringComparison.OrdinalIgnoreCase))
      End Function

      ''' <summary>The open template whose document holds the node (or is the document).</summary>
      Public Shared Function FindTemplateByOwnerDocument(ByVal iNode As XmlNode) As WebTemplate
         If iNode Is Nothing Then Return Nothing
         Dim lDoc As XmlDocument = If(TryCast(iNode, XmlDocument), iNode.OwnerDocument)
         Return mTemplates.FirstOrDefault(Function(t) t.XML Is lDoc)
      End Function

      ''' <summary>Closes the template: it is no longer open, and no longer current.</summary>
      Public Shared Sub CloseTemplate(ByVal iTemplate As IWebTemplate)
         Dim lTemplate As WebTemplate = CType(iTemplate, WebTemplate)
         If Not mTemplates.Contains(lTemplate) Then Exit Sub
         RaiseEvent BeforeTemplateClose(lTemplate)
         Forget(lTemplate)
      End Sub

      ''' <summary>The template was deleted on the server: it is no longer open.</summary>
      Public Shared Sub DeleteTemplate(ByVal iTemplate As IWebTemplate)
         Dim lTemplate As WebTemplate = CType(iTemplate, WebTemplate)
         RaiseEvent BeforeTemplateDelete(lTemplate)
         Forget(lTemplate)
      End Sub

      Private Shared Sub Forget(ByVal iTemplate As WebTemplate)
         mTemplates.Remove(iTemplate)
         If mErrorPending Is iTemplate Then mErrorPending = Nothing
         If mCurTemplate Is iTemplate Then ActivateTemplateForced(Nothing)
      End Sub

      Friend Shared Sub RaiseTemplateRenamed(ByVal iTemplate As WebTemplate, ByVal iOldTechName As String)
         If mTemplates.Contains(iTemplate) Then RaiseEvent TemplateRenamed(iTemplate, iOldTechName)
      End Sub

#Region "Errors and warnings"

      ''' <summary>Keeps the parser's messages for the template of that name; they go into its next report.</summary>
      Public Shared Sub SetParseResultForTemplateAT(ByVal iTechName As String, ByVal iErrors As XmlDocument)
         Dim lTemplate As WebTemplate = If(mCurTemplate IsNot Nothing AndAlso mCurTemplate.TechName = iTechName, mCurTemplate, FindTemplateByTechName(iTechName))
         If lTemplate IsNot Nothing Then lTemplate.ParseResult = iErrors
      End Sub

      ''' <summary>Checks the template again when ErrorUpdateWaitTimeMS have passed without a further change.</summary>
      Friend Shared Sub ScheduleErrorsUpdate(ByVal iTemplate As WebTemplate)
         If Not mTemplates.Contains(iTemplate) Then Exit Sub
         If mErrorTimer Is Nothing Then
            mErrorTimer = New Windows.Forms.Timer
            AddHandler mErrorTimer.Tick, AddressOf ErrorTimer_Tick
         End If
         mErrorPending = iTemplate
         mErrorTimer.Stop()
         mErrorTimer.Interval = Math.Max(1, ErrorUpdateWaitTimeMS)
         mErrorTimer.Start()
      End Sub

      Private Shared Sub ErrorTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
         mErrorTimer.Stop()
         If mErrorPending IsNot Nothing Then ForceErrorsUpdate(mErrorPending)
      End Sub

      ''' <summary>
      ''' Checks the template now: the parser's messages, names used twice, and items that refer to
      ''' a data provider the template lacks. The report is written as a page and announced by
      ''' ErrorsUpdate.
      ''' </summary>
      Public Shared Sub ForceErrorsUpdate(ByVal iTemplate As IWebTemplate)
         Dim lTemplate As WebTemplate = CType(iTemplate, WebTemplate)
         If lTemplate Is Nothing Then Exit Sub
         Dim lMessages As New List(Of String())
         If lTemplate.ParseResult IsNot Nothing Then
            For Each lMessage As XmlElement In lTemplate.ParseResult.SelectNodes("//message")
               lMessages.Add({lMessage.GetAttribute("type"), lMessage.GetAttribute("line") & "," & lMessage.GetAttribute("column"), lMessage.InnerText})
            Next
         End If
         If lTemplate.XML IsNot Nothing Then
            For Each lNode As XmlElement In lTemplate.CheckItemAndDataproviderNamesAllowed()
               lMessages.Add({"error", lNode.GetAttribute("name"), WADR3Text.WADText("960", "The name &1 is used more than once.", lNode.GetAttribute("name"))})
            Next
            For Each lRef As XmlElement In lTemplate.XML.SelectNodes("//bi:item/bi:param[starts-with(@name,'DATA_PROVIDER_REF')]", BINamespaceManager.xmlnsmgr)
               Dim lDP As String = lRef.GetAttribute("value")
               If lDP <> "" AndAlso lTemplate.FindDataProvByName(lDP) Is Nothing Then
                  Dim lItem As String = CType(lRef.ParentNode, XmlElement).GetAttribute("name")
                  lMessages.Add({"error", lItem, WADR3Text.WADText("961", "Web item &1 refers to data provider &2, which does not exist.", lItem, lDP)})
               End If
            Next
         End If
         lTemplate.HasErrors = lMessages.Exists(Function(m) m(0) = "error")
         Dim lFile As String = IO.Path.Combine(BExFileServices.GetTempPathFN(), "errors_" & Guid.NewGuid.ToString("N") & ".htm")
         BExFileServices.StringToFile(lFile, ErrorReport(lTemplate, lMessages))
         lTemplate.LastErrorURLFN = lFile
         RaiseEvent ErrorsUpdate(lFile, lTemplate)
      End Sub

      ''' <summary>
      ''' The report page: one row a message. Choosing a row puts its place ("line,column" or an
      ''' object's name) into the hidden input exchangevalue, "line" or "key" into exchangestr, and
      ''' signals exchangeupdate.
      ''' </summary>
      Private Shared Function ErrorReport(ByVal iTemplate As WebTemplate, ByVal iMessages As List(Of String())) As String
         Dim lRows As New Text.StringBuilder
         For Each lMessage As String() In iMessages
            Dim lAction As String = If(lMessage(1).Contains(","), "line", "key")
            lRows.AppendFormat("<tr class=""{0}"" onclick=""choose('{1}','{2}')""><td>{0}</td><td>{1}</td><td>{3}</td></tr>", lMessage(0), Net.WebUtility.HtmlEncode(lMessage(1)), lAction, Net.WebUtility.HtmlEncode(lMessage(2)))
         Next
         Return "<html><head><title>" & Net.WebUtility.HtmlEncode(iTemplate.TechName) & "</title><script>function choose(v,s){document.all.exchangevalue.value=v;document.all.exchangestr.value=s;document.all.exchangeupdate.fireEvent('onchange');}</script></head><body>" &
                "<input type=""hidden"" id=""exchangevalue""/><input type=""hidden"" id=""exchangestr""/><input type=""hidden"" id=""exchangeupdate""/>" &
                "<table id=""messages"">" & lRows.ToString & "</table></body></html>"
      End Function

#End Region

   End Class

End Namespace
