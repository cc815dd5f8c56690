' Stand-in for the backend server's Web application functions (its RFC function group RSWAD) and
' their message table. The server keeps its objects as files in its folder
' (BExSAPConnection.DataFolder): one folder per object type (TEMPLATE, REUSABLEITEM, TEMPLATE35,
' QUERY, QUERYVIEW, INFOPROVIDER, ROLE) with a file <TECHNAME>.txt per object (header lines
' Text=, Owner=, ChangedBy=, ChangedOn=, a blank line, then the content); locks.txt,
' history.txt and publications.txt hold the locks, the open and save records and the
' publications; deploy/ the runnable pages; MIME/ the stylesheets and images.
Imports System.Text
Imports System.Text.RegularExpressions

Namespace com.sap.bi.et.Communication

   Public Class RSWAD

      ''' <summary>A message of the server: type (S, I, W or E), message class, number and text.</summary>
      Public Class BICS_PROV_S_MESSAGE
         Public MSGTY As String
         Public MSGID As String = "RSWAD"
         Public MSGNO As String
         Public MESSAGE As String
      End Class

      Public Class BICS_PROV_T_MESSAGE
         Inherits List(Of BICS_PROV_S_MESSAGE)

         ''' <summary>Adds a message from the text pool (class RSWAD) with &amp;1, &amp;2 filled; False for an error.</summary>
         Friend Overloads Function Add(ByVal iType As String, ByVal iNo As String, ByVal iDefault As String, ByVal ParamArray iArgs() As String) As Boolean
            Dim lText As String = BExTextPool.BWMessage("RSWAD", iNo, iDefault)
            For i As Integer = iArgs.Length To 1 Step -1
               lText = lText.Replace("&" & i, iArgs(i - 1))
            Next
            MyBase.Add(New BICS_PROV_S_MESSAGE With {.MSGTY = iType, .MSGNO = iNo, .MESSAGE = lText})
            Return iType <> "E"
         End Function
      End Class

      ''' <summary>An object of the server; ChangedOn is yyyyMMddHHmmss.</summary>
      Public Class ServerObject
         Public TechName As String
         Public Text As String = ""
         Public Owner As String = ""
         Public ChangedBy As String = ""
         Public ChangedOn As String = ""
         Public Content As String = ""
      End Class

      ''' <summary>What a type lists while its folder does not exist.</summary>
      Private Shared ReadOnly mDefaults As New Dictionary(Of String, String()) From {
         {"QUERY", {"ZQ_SALES", "Sales overview"}}, {"QUERYVIEW", {"ZV_SALES", "Sales by region"}}, {"INFOPROVIDER", {"ZC_SALES", "Sales"}}}

      Private Shared ReadOnly Property Connection() As BExSAPConnection
         Get
            Return CommunicationFactory.SAPConnection
         End Get
      End Property

      Private Shared Function DataFile(ByVal iName As String) As String
         Return Path.Combine(BExSAPConnection.DataFolder, iName)
      End Function

      Private Shared Function ObjectFile(ByVal iType As String, ByVal iTech As String) As String
         Return DataFile(Path.Combine(iType.ToUpperInvariant, iTech.ToUpperInvariant & ".txt"))
      End Function

      Private Shared Function Stamp() As String
         Return DateTime.Now.ToString("yyyyMMddHHmmss")
      End Function

      Private Shared Function Lines(ByVal iName As String) As List(Of String())
         If Not File.Exists(DataFile(iName)) Then Return New List(Of String())
         Return File.ReadAllLines(DataFile(iName)).Select(Function(l) l.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)).Where(Function(p) p.Length >= 4).ToList
      End Function

      Private Shared Sub AppendLine(ByVal iName As String, ByVal ParamArray iFields() As String)
         File.AppendAllText(DataFile(iName), String.Join(" ", iFields) & vbLf)
      End Sub

      Private Shared Function Load(ByVal iFile As String) As ServerObject
         Dim lObject As New ServerObject With {.TechName = Path.GetFileNameWithoutExtension(iFile).ToUpperInvariant}
         Using lReader As New StringReader(File.ReadAllText(iFile))
            Dim lLine As String = lReader.ReadLine
            While lLine IsNot Nothing AndAlso Regex.IsMatch(lLine, "^\w+=")
               Dim lField As Reflection.FieldInfo = GetType(ServerObject).GetField(lLine.Substring(0, lLine.IndexOf("="c)))
               If lField IsNot Nothing AndAlso lField.Name <> "TechName" Then lField.SetValue(lObject, lLine.Substring(lLine.IndexOf("="c) + 1))
               lLine = lReader.ReadLine
            End While
            lObject.Content = If(String.IsNullOrEmpty(lLine), "", lLine & vbLf) & lReader.ReadToEnd
         End Using
         Return lObject
      End Function

#Region "Objects"

      ''' <summary>The objects of a type, by name.</summary>
      Public Shared Function ObjectList(ByVal iType As String) As List(Of ServerObject)
         Dim lFolder As String = DataFile(iType.ToUpperInvariant)
         If Not Directory.Exists(lFolder) Then
            If Not mDefaults.ContainsKey(iType.ToUpperInvariant) Then Return New List(Of ServerObject)
            Return New List(Of ServerObject) From {New ServerObject With {.TechName = mDefaults(iType.ToUpperInvariant)(0), .Text = mDefaults(iType.ToUpperInvariant)(1)}}
         End If
         Return Directory.GetFiles(lFolder, "*.txt").Select(Function(f) Load(f)).OrderBy(Function(o) o.TechName).ToList
      End Function

      Public Shared Function ObjectExists(ByVal iType As String, ByVal iTech As String) As Boolean
         Return ObjectList(iType).Exists(Function(o) o.TechName = iTech.ToUpperInvariant)
      End Function

      ''' <summary>The object with its content (Nothing when there is none); the read is recorded in the user's history.</summary>
      Public Shared Function ObjectRead(ByVal iType As String, ByVal iTech As String) As ServerObject
         If Not File.Exists(ObjectFile(iType, iTech)) Then Return Nothing
         AppendLine("history.txt", Stamp(), Connection.User, iType.ToUpperInvariant, iTech.ToUpperInvariant)
         Return Load(ObjectFile(iType, iTech))
      End Function

      ''' <summary>
      ''' Whether the user may change (else display) the object: settings ChangeAuth and DisplayAuth,
      ''' "X" (the default) for all objects, blank for none, or names as "ZT1,ZT2".
      ''' </summary>
      Public Shared Function Authorized(ByVal iChange As Boolean, ByVal iTech As String) As Boolean
         Dim lValue As String = Connection.Setting(If(iChange, "ChangeAuth", "DisplayAuth"), "X").ToUpperInvariant
         Return lValue = "X" OrElse lValue.Split(","c).Contains(iTech.ToUpperInvariant)
      End Function

      ''' <summary>Whether the files can hold the name: a blank would split the lines of locks.txt and history.txt.</summary>
      Private Shared Function Holds(ByVal iTech As String) As Boolean
         Return Not Regex.IsMatch(iTech, "\s")
      End Function

      ''' <summary>Refuses a name the files can't hold, and a change the user may not make or another user's lock prevents.</summary>
      Private Shared Function MayChange(ByVal iType As String, ByVal iTech As String, ByVal cMessages As BICS_PROV_T_MESSAGE) As Boolean
         If Not Holds(iTech) Then Return cMessages.Add("E", "015", "&1 is no valid technical name: it must not contain blanks.", iTech.ToUpperInvariant)
         If Not Authorized(True, iTech) Then Return cMessages.Add("E", "010", "You have no authorization to change &1.", iTech.ToUpperInvariant)
         Dim lOwner As String = LockOwner(iType, iTech)
         If lOwner <> "" Then Return cMessages.Add("E", "011", "&1 is locked by user &2.", iTech.ToUpperInvariant, lOwner)
         Return True
      End Function

      ''' <summary>Stores the object (under its name in upper case); the first writer is its owner.</summary>
      Public Shared Function ObjectWrite(ByVal iType As String, ByVal iTech As String, ByVal iText As String, ByVal iContent As String, ByVal cMessages As BICS_PROV_T_MESSAGE) As Boolean
         If Not MayChange(iType, iTech, cMessages) Then Return False
         Dim lFile As String = ObjectFile(iType, iTech)
         Dim lOwner As String = If(File.Exists(lFile), Load(lFile).Owner, Connection.User)
         Directory.CreateDirectory(Path.GetDirectoryName(lFile))
         File.WriteAllText(lFile, "Text=" & iText & vbLf & "Owner=" & lOwner & vbLf & "ChangedBy=" & Connection.User & vbLf & "ChangedOn=" & Stamp() & vbLf & vbLf & iContent, Encoding.UTF8)
         AppendLine("history.txt", Stamp(), Connection.User, iType.ToUpperInvariant, iTech.ToUpperInvariant)
         Return cMessages.Add("S", "012", "&1 was saved.", iTech.ToUpperInvariant)
      End Function

      Public Shared Function ObjectDelete(ByVal iType As String, ByVal iTech As String, ByVal cMessages As BICS_PROV_T_MESSAGE) As Boolean
         If Not File.Exists(ObjectFile(iType, iTech)) Then Return cMessages.Add("E", "013", "&1 does not exist.", iTech.ToUpperInvariant)
         If Not MayChange(iType, iTech, cMessages) Then Return False
         File.Delete(ObjectFile(iType, iTech))
         Dequeue(iType, iTech, "")
         Return cMessages.Add("S", "014", "&1 was deleted.", iTech.ToUpperInvariant)
      End Function

      ''' <summary>The objects of a type the user read or saved last, newest first (ChangedOn: when).</summary>
      Public Shared Function History(ByVal iType As String) As List(Of ServerObject)
         Dim lList As New List(Of ServerObject)
         Dim lObjects As List(Of ServerObject) = ObjectList(iType)
         For Each lRecord As String() In Enumerable.Reverse(Lines("history.txt"))
            If lRecord(1) <> Connection.User OrElse lRecord(2) <> iType.ToUpperInvariant OrElse lList.Exists(Function(o) o.TechName = lRecord(3)) Then Continue For
            Dim lObject As ServerObject = lObjects.Find(Function(o) o.TechName = lRecord(3))
            If lObject IsNot Nothing Then lList.Add(New ServerObject With {.TechName = lObject.TechName, .Text = lObject.Text, .Owner = lObject.Owner, .ChangedBy = lObject.ChangedBy, .ChangedOn = lRecord(0)})
         Next
         Return lList
      End Function

#End Region

#Region "Locks"

      Private Shared Function Locks(ByVal iType As String, ByVal iTech As String) As IEnumerable(Of String())
         Return Lines("locks.txt").Where(Function(p) p(0) = iType.ToUpperInvariant AndAlso p(1) = iTech.ToUpperInvariant)
      End Function

      ''' <summary>Another user who holds a lock on the object ("" when none).</summary>
      Public Shared Function LockOwner(ByVal iType As String, ByVal iTech As String) As String
         Dim lLock As String() = Locks(iType, iTech).FirstOrDefault(Function(p) p(3) <> Connection.User)
         Return If(lLock Is Nothing, "", lLock(3))
      End Function

      ''' <summary>
      ''' Locks the object for the user in mode "X" or "E" (change), which another user's lock of any
      ''' mode prevents, or "S" (display), which always succeeds. A name the files can't hold gets no
      ''' lock line (no object can be stored under it; the write refuses it).
      ''' </summary>
      Public Shared Function Enqueue(ByVal iType As String, ByVal iTech As String, ByVal iMode As String) As Boolean
         If iMode <> "S" AndAlso LockOwner(iType, iTech) <> "" Then Return False
         If Holds(iTech) AndAlso Not Locks(iType, iTech).Any(Function(p) p(2) = iMode AndAlso p(3) = Connection.User) Then AppendLine("locks.txt", iType.ToUpperInvariant, iTech.ToUpperInvariant, iMode, Connection.User)
         Return True
      End Function

      ''' <summary>Releases the user's lock of that mode on the object (all of them for mode "").</summary>
      Public Shared Sub Dequeue(ByVal iType As String, ByVal iTech As String, ByVal iMode As String)
         Dim lKept As IEnumerable(Of String) = Lines("locks.txt").Where(Function(p) Not (p(0) = iType.ToUpperInvariant AndAlso p(1) = iTech.ToUpperInvariant AndAlso p(3) = Connection.User AndAlso (iMode = "" OrElse p(2) = iMode))).Select(Function(p) String.Join(" ", p) & vbLf)
         File.WriteAllText(DataFile("locks.txt"), String.Concat(lKept))
      End Sub

#End Region

#Region "Runtime"

      ''' <summary>A URL of the server's Web services (setting URL; default: the server folder).</summary>
      Public Shared Function Url(ByVal iService As String, ByVal iQuery As String) As String
         Dim lBase As String = Connection.Setting("URL", New Uri(BExSAPConnection.DataFolder & Path.DirectorySeparatorChar).AbsoluteUri)
         Return lBase & iService & If(iQuery = "", "", "?" & iQuery)
      End Function

      ''' <summary>The page the server runs for a template: its HTML with each item as a div and no other bi: elements.</summary>
      Private Shared Function RunnablePage(ByVal iTemplate As String) As String
         Dim lDoc As New XmlDocument
         lDoc.LoadXml(iTemplate)
         Dim lHtml As XmlNode = lDoc.SelectSingleNode("//*[local-name()='html']")
         For Each lNode As XmlElement In Enumerable.Reverse(lDoc.SelectNodes("//*[starts-with(name(), 'bi:')]").Cast(Of XmlElement).ToList)
            Dim lParent As XmlNode = lNode.ParentNode
            If lNode.LocalName = "item" Then
               Dim lDiv As XmlElement = lDoc.CreateElement("div", If(lHtml Is Nothing, "", lHtml.NamespaceURI))
               lDiv.SetAttribute("id", lNode.GetAttribute("name"))
               lDiv.SetAttribute("class", lNode.GetAttribute("type"))
               lParent.ReplaceChild(lDiv, lNode)
               While lNode.HasChildNodes
                  lDiv.AppendChild(lNode.FirstChild)
               End While
               lDiv.IsEmpty = False
            ElseIf lNode Is lDoc.DocumentElement Then
               Dim lRoot As XmlElement = lNode.ChildNodes.OfType(Of XmlElement).First
               lDoc.ReplaceChild(lRoot, lNode)
            Else
               lParent.RemoveChild(lNode)
            End If
         Next
         Return lDoc.OuterXml
      End Function

      ''' <summary>The template's source converted for the runtime (both Base64 of UTF-8); Nothing when it is no XML.</summary>
      Public Shared Function ConvertSource(ByVal iTech As String, ByVal iSourceBase64 As String) As String
         Try
            Return Convert.ToBase64String(Encoding.UTF8.GetBytes(RunnablePage(Encoding.UTF8.GetString(Convert.FromBase64String(iSourceBase64)))))
         Catch ex As XmlException
            Return Nothing
         End Try
      End Function

      ''' <summary>Writes the stored template's runnable page to deploy/ and gives its URL (Nothing when it can't).</summary>
      Public Shared Function Deploy(ByVal iTech As String, ByVal cMessages As BICS_PROV_T_MESSAGE) As String
         Dim lFile As String = ObjectFile("TEMPLATE", iTech)
         If Not File.Exists(lFile) Then cMessages.Add("E", "013", "&1 does not exist.", iTech.ToUpperInvariant) : Return Nothing
         Dim lPage As String
         Try
            lPage = RunnablePage(Load(lFile).Content)
         Catch ex As XmlException
            cMessages.Add("E", "020", "&1 cannot be run: &2", iTech.ToUpperInvariant, ex.Message)
            Return Nothing
         End Try
         Directory.CreateDirectory(DataFile("deploy"))
         File.WriteAllText(DataFile(Path.Combine("deploy", iTech.ToUpperInvariant & ".html")), lPage, Encoding.UTF8)
         Return Url("deploy/" & iTech.ToUpperInvariant & ".html", "TEMPLATE=" & iTech.ToUpperInvariant)
      End Function

      ''' <summary>Checks a template's text: well-formed, and the queries, query views and InfoProviders its data providers start from exist.</summary>
      Public Shared Function Validate(ByVal iTemplate As String, ByVal cMessages As BICS_PROV_T_MESSAGE) As Boolean
         Dim lDoc As New XmlDocument
         Try
            lDoc.LoadXml(iTemplate)
         Catch ex As XmlException
            Return cMessages.Add("E", "021", "The Web template is no well-formed XML: &1", ex.Message)
         End Try
         For Each lParam As XmlElement In lDoc.SelectNodes("//*[local-name()='data_provider']/*[local-name()='param'][@name='QUERY' or @name='QUERY_VIEW' or @name='INFOPROVIDER']")
            Dim lValue As String = lParam.GetAttribute("value")
            If lValue <> "" AndAlso Not ObjectExists(lParam.GetAttribute("name").Replace("_", ""), lValue) Then
               cMessages.Add("E", "022", "Data provider &1: &2 &3 does not exist.", CType(lParam.ParentNode, XmlElement).GetAttribute("name"), lParam.GetAttribute("name"), lValue)
            End If
         Next
         Return True
      End Function

#End Region

      ''' <summary>
      ''' Publishes a stored object into a role, the portal (PORTAL) or the broadcaster
      ''' (BROADCASTER), recorded in publications.txt; iTarget is the role, or the call's parameters.
      ''' </summary>
      Public Shared Function Publish(ByVal iKind As String, ByVal iType As String, ByVal iTech As String, ByVal iTarget As String, ByVal cMessages As BICS_PROV_T_MESSAGE) As Boolean
         If Not ObjectExists(iType, iTech) Then Return cMessages.Add("E", "013", "&1 does not exist.", iTech.ToUpperInvariant)
         If iKind = "ROLE" AndAlso iTarget.Trim = "" Then Return cMessages.Add("E", "030", "Enter a role.")
         AppendLine("publications.txt", Stamp(), Connection.User, iKind, iType.ToUpperInvariant, iTech.ToUpperInvariant, If(iTarget = "", "-", iTarget.Replace(" ", "_")))
         Select Case iKind
            Case "ROLE" : Return cMessages.Add("S", "031", "&1 was added to role &2.", iTech.ToUpperInvariant, iTarget)
            Case "PORTAL" : Return cMessages.Add("S", "032", "&1 was exported into the portal content directory.", iTech.ToUpperInvariant)
            Case Else : Return cMessages.Add("I", "033", "&1 was passed to the broadcaster.", iTech.ToUpperInvariant)
         End Select
      End Function

      ''' <summary>The number of publications recorded so far.</summary>
      Public Shared ReadOnly Property PublicationCount() As Integer
         Get
            Return Lines("publications.txt").Count
         End Get
      End Property

      ''' <summary>The file names in a folder of the server's MIME repository (e.g. "StyleSheets").</summary>
      Public Shared Function MimeList(ByVal iFolder As String) As List(Of String)
         Dim lFolder As String = DataFile(Path.Combine("MIME", iFolder))
         If Not Directory.Exists(lFolder) Then Return New List(Of String)
         Return Directory.GetFiles(lFolder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToList
      End Function

   End Class

End Namespace
