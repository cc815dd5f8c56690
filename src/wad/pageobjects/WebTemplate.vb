Imports System.Xml
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADSnapShots
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.pageobjects

   ''' <summary>
   ''' An open Web template: its XHTML document with the bi: items, data providers and commands,
   ''' its names and state, its undo steps, and the events that keep the windows in step with it.
   ''' </summary>
   Public Class WebTemplate
      Implements IWebTemplate, IWebTemplateControllerCalls

#Region "Event arguments and delegates"

      Public Class TemplateChangedEventArgs
         Inherits EventArgs

         Public Enum EnumTemplateChangedEventType
            Content
            Geometry
            PropertiesChanged
            SWITCH_DATA_BINDING
         End Enum

         Public ReadOnly ChangeType As EnumTemplateChangedEventType

         Public Sub New(ByVal iChangeType As EnumTemplateChangedEventType)
            ChangeType = iChangeType
         End Sub
      End Class

      ''' <summary>A request to show a place of the template's text: Row and Col (1-based) or the text Key.</summary>
      Public Class GotoLineEventArgs
         Inherits EventArgs

         Public Class LineKey
            Public KeyString As String
         End Class

         Public str As String
         Public Row As Integer
         Public Col As Integer
         Public CPos As Integer = -1
         Public Key As New LineKey
         Public ReadOnly Template As WebTemplate
         Public ReadOnly Action As String

         ''' <summary>iValue is "line" or "line,column" (or a key when iAction is "key").</summary>
         Public Sub New(ByVal iSender As Object, ByVal iTemplate As WebTemplate, ByVal iValue As String, ByVal iAction As String)
            Template = iTemplate
            Action = iAction
            str = iValue
            If iAction = "key" Then
               Key.KeyString = iValue
            Else
               Dim lParts() As String = iValue.Split(","c)
               Row = BExTextServices.ParseIntSafe(lParts(0), 0)
               If lParts.Length > 1 Then Col = BExTextServices.ParseIntSafe(lParts(1), 0)
            End If
         End Sub
      End Class

      Public Class HighLightItemEventArgs
         Inherits EventArgs
         Public ReadOnly ItemName As String
         Public Sub New(ByVal iItemName As String)
            ItemName = iItemName
         End Sub
      End Class

      Public Class ItemResizedEventArgs
         Inherits EventArgs
         Public ReadOnly Name As String
         Public ReadOnly NewWidth As Integer
         Public ReadOnly NewHeight As Integer
         Public Sub New(ByVal iName As String, ByVal iWidth As Integer, ByVal iHeight As Integer)
            Name = iName
            NewWidth = iWidth
            NewHeight = iHeight
         End Sub
      End Class

      ''' <summary>Whether the document is well-formed XML.</summary>
      Public Class TemplateStateInfo
         Public XMLValid As Boolean = True
      End Class

      ''' <summary>Works on a freshly loaded document before it becomes the template's; may set iIgnoreAll.</summary>
      Public Delegate Sub DelegXMLPreprocess(ByVal iDoc As XmlDocument, ByRef iIgnoreAll As Boolean)

#End Region

#Region "Events"

      Public Event TemplateChanged(ByVal iTemplate As WebTemplate, ByVal iArgs As TemplateChangedEventArgs)
      Public Event UpdateView(ByVal iTemplate As WebTemplate, ByVal iNewState As Integer)
      Public Event UpdateSecondaryView(ByVal iTemplate As WebTemplate)
      Public Event TemplateRepresentationChanged(ByVal sender As WebTemplate, ByVal iAlternative As Boolean)
      Public Event PrimaryActivated(ByVal iTemplate As WebTemplate)
      Public Event HighLightItem(ByVal iSender As WebTemplate, ByVal e As HighLightItemEventArgs)
      Public Event GotoLine(ByVal e As WebTemplate, ByVal args As GotoLineEventArgs)
      Public Event ItemAdded(ByVal sender As Object, ByVal iNode As XmlElement)
      Public Event ItemRemoved(ByVal sender As Object, ByVal iTechName As String)
      Public Event ItemsRemoved(ByVal sender As Object)
      Public Event ItemRenamed(ByVal iNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String)
      Public Event ItemTagUpdated(ByVal iWebItemTag As XmlElement)
      Public Event ItemResized(ByVal sender As Object, ByVal e As ItemResizedEventArgs)
      Public Event DataproviderAdded(ByVal sender As Object, ByVal iNode As XmlElement)
      Public Event DataproviderRemoved(ByVal sender As Object, ByVal iTechName As String)
      Public Event DataproviderRenamed(ByVal eDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String)
      Public Event SerializeStep(ByVal sender As Object, ByVal e As UDSerializeStepEventArgs)
      Public Event RestoreStep(ByVal sender As Object, ByVal e As UDDeSerializeStepEventArgs)

#End Region

      Private mXML As BExXMLDoc
      Private mText As String
      Private mTechName As String = ""
      Private mTxtLG As String = ""
      Private mIsNew As Boolean = True
      Private mIsModified As Boolean
      Private mTemplateType As IWebTemplate.EnumTemplateType = IWebTemplate.EnumTemplateType.Undefined
      Private mLastStoredXml As BExXMLDoc
      Private mRepresentation As IWADAlternativeTemplateRepresentation

      Public IsEdited As Boolean
      Public Property TextMode As Boolean Implements IWebTemplate.TextMode
      Public CurrentView As Integer = GlobalConst.ToolbarStatus.BROWSER
      Public ReadOnly TemplateState As New TemplateStateInfo
      Public ReadOnly TransActionOperationLock As New Object
      Public ObtainRepresentationCallBackAT As IWebTemplate.DelegObtainRepresentationCallback
      ''' <summary>The documents of the templates this one includes, by name (Nothing when it includes none).</summary>
      Public IncludeTemplateSources As Hashtable
      ''' <summary>The file of the current error and warning report ("" while there is none).</summary>
      Public LastErrorURLFN As String = ""
      Public HasErrors As Boolean
      Public Property Owner As String = "" Implements IWebTemplate.Owner
      Public Property LastChangedBy As String = "" Implements IWebTemplate.LastChangedBy
      ''' <summary>When it was last saved, as yyyyMMddHHmmss.</summary>
      Public Property LastChangedOn As String = "" Implements IWebTemplate.LastChangedOn
      ''' <summary>True once the server knows the template (loaded from it or saved on it).</summary>
      Public BEKnown As Boolean
      ''' <summary>The parse messages of the template's text, as the parser wrote them.</summary>
      Friend ParseResult As XmlDocument

      Friend ReadOnly Steps As New List(Of UDSnapshot)
      Friend StepIndex As Integer = -1

      Friend Sub New(ByVal iTechName As String, ByVal iText As String)
         mTechName = iTechName
         mTxtLG = iText
      End Sub

#Region "Names and state"

      Public Property TechName() As String Implements IWebTemplate.TechName
         Get
            Return mTechName
         End Get
         Set(ByVal Value As String)
            UpdateTemplateTextAndName(Value, mTxtLG)
         End Set
      End Property

      Public Property TxtLG() As String Implements IWebTemplate.TxtLG
         Get
            Return mTxtLG
         End Get
         Set(ByVal Value As String)
            UpdateTemplateTextAndName(mTechName, Value)
         End Set
      End Property

      ''' <summary>Renames the template; a new technical name is announced by WebTemplateFactory.TemplateRenamed.</summary>
      Public Sub UpdateTemplateTextAndName(ByVal iTechName As String, ByVal iText As String)
         Dim lOld As String = mTechName
         mTechName = iTechName
         mTxtLG = iText
         If lOld <> iTechName Then WebTemplateFactory.RaiseTemplateRenamed(Me, lOld)
      End Sub

      Public Property IsNew() As Boolean Implements IWebTemplate.IsNew
         Get
            Return mIsNew
         End Get
         Set(ByVal Value As Boolean)
            mIsNew = Value
         End Set
      End Property

      ''' <summary>
      ''' True when the document differs from the one last stored, or a view holds edits not yet in it.
      ''' Setting False makes the current document the stored one.
      ''' </summary>
      Public Property IsModified() As Boolean Implements IWebTemplate.IsModified
         Get
            Return mIsModified OrElse (mXML IsNot Nothing AndAlso (mLastStoredXml Is Nothing OrElse mXML.OuterXml <> mLastStoredXml.OuterXml))
         End Get
         Set(ByVal Value As Boolean)
            mIsModified = Value
            If Not Value Then LastStoredXml = mXML
         End Set
      End Property

      Public Property TemplateType() As IWebTemplate.EnumTemplateType Implements IWebTemplate.TemplateType
         Get
            Return mTemplateType
         End Get
         Set(ByVal Value As IWebTemplate.EnumTemplateType)
            mTemplateType = Value
         End Set
      End Property

      ''' <summary>The document as it was last loaded or saved (a copy).</summary>
      Public Property LastStoredXml() As BExXMLDoc Implements IWebTemplate.LastStoredXml
         Get
            Return mLastStoredXml
         End Get
         Set(ByVal Value As BExXMLDoc)
            mLastStoredXml = If(Value Is Nothing, Nothing, New BExXMLDoc(Value))
         End Set
      End Property

      ''' <summary>True while the template has no name of its own yet (or for a name given).</summary>
      Public Function TechnameIsNew(Optional ByVal iTechName As String = Nothing) As Boolean
         Return String.IsNullOrEmpty(If(iTechName, mTechName))
      End Function

      Public ReadOnly Property isPattern() As Boolean
         Get
            Return mXML IsNot Nothing AndAlso mXML.SelectSingleNode("//bi:pattern", BINamespaceManager.xmlnsmgr) IsNot Nothing
         End Get
      End Property

      ''' <summary>A pattern just made from the pattern wizard and never saved.</summary>
      Public ReadOnly Property isInitialPattern() As Boolean
         Get
            Return mIsNew AndAlso isPattern
         End Get
      End Property

      ''' <summary>The template can only be edited as text (kept as text, or never loaded as XML).</summary>
      Public ReadOnly Property isTexteditonly() As Boolean
         Get
            Return TextMode OrElse mXML Is Nothing
         End Get
      End Property

      Public ReadOnly Property isLayoutViewCapable() As Boolean
         Get
            Return Not isTexteditonly AndAlso mXML.SelectSingleNode("/bi:bisp", BINamespaceManager.xmlnsmgr) IsNot Nothing
         End Get
      End Property

      Public ReadOnly Property isPropertyGridCapableView() As Boolean
         Get
            Return Not isTexteditonly AndAlso (CurrentView = GlobalConst.ToolbarStatus.LAYOUT OrElse CurrentView = GlobalConst.ToolbarStatus.RTFONLY OrElse CurrentView = GlobalConst.ToolbarStatus.LISTTEMPLATE_WITH_BICOLUMN)
         End Get
      End Property

#End Region

#Region "The document"

      Public ReadOnly Property XML() As BExXMLDoc
         Get
            Return mXML
         End Get
      End Property

      ''' <summary>The document after the view that shows it has written its content into it.</summary>
      Public ReadOnly Property CurrentBestXML() As BExXMLDoc
         Get
            If ObtainRepresentationCallBackAT IsNot Nothing Then ObtainRepresentationCallBackAT.Invoke(False)
            Return mXML
         End Get
      End Property

      ''' <summary>The document in which names are looked up and made unique.</summary>
      Public ReadOnly Property CurrentBIXML() As BExXMLDoc
         Get
            Return mXML
         End Get
      End Property

      ''' <summary>The document with its parameters written short (bi:NAME value="..." for bi:param name="NAME").</summary>
      Public ReadOnly Property CompactRepresentation() As BExXMLDoc
         Get
            Return New BExXMLDoc(mXML).TransformInplaceByRule(rules.Generic2Compact.Rule, New BExXSLTArgumentList)
         End Get
      End Property

      ''' <summary>Turns a document with short parameters back into bi:param elements.</summary>
      Public Shared Function Compact2GenericRepresentation(ByVal iDoc As BExXMLDoc) As XmlDocument
         Return New BExXMLDoc(iDoc).TransformInplaceByRule(rules.Compact2Generic.Rule, New BExXSLTArgumentList)
      End Function

      ''' <summary>The text of the document: the document itself while it is well-formed, else the text last given.</summary>
      Public ReadOnly Property ValidDocumentText() As String
         Get
            If TemplateState.XMLValid AndAlso mXML IsNot Nothing Then Return mXML.OuterXml
            Return mText
         End Get
      End Property

      ''' <summary>The other representation a view works on (e.g. the Layout view's split page).</summary>
      Public Property WebTemplateRepresentation() As IWADAlternativeTemplateRepresentation
         Get
            Return mRepresentation
         End Get
         Set(ByVal Value As IWADAlternativeTemplateRepresentation)
            mRepresentation = Value
            RaiseEvent TemplateRepresentationChanged(Me, Value IsNot Nothing)
         End Set
      End Property

      ''' <summary>Checks the template's errors now (see WebTemplateFactory.ForceErrorsUpdate).</summary>
      Public Sub ForceErrorsUpdate()
         WebTemplateFactory.ForceErrorsUpdate(Me)
      End Sub

      Public Sub SetTemplateStateXMLInvalid()
         TemplateState.XMLValid = False
      End Sub

      Public Sub SetTemplateStateValidXML()
         TemplateState.XMLValid = True
      End Sub

      ''' <summary>Loads the text, forcing the program's namespace prefixes; throws on text that is no XML.</summary>
      Public Shared Sub LoadXMLForcingNamespaces(ByVal iDoc As XmlDocument, ByVal iXml As String, ByVal iNamespaces As XmlNamespaceManager)
         Dim lContext As New XmlParserContext(Nothing, iNamespaces, Nothing, XmlSpace.None)
         Using lReader As XmlReader = XmlReader.Create(New IO.StringReader(iXml), New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Ignore, .XmlResolver = Nothing}, lContext)
            iDoc.Load(lReader)
         End Using
      End Sub

      ''' <summary>Takes the text as the template's document as it is; text that is no XML is kept as text only.</summary>
      Public Sub SetXMLFromStringDirect(ByVal iXml As String)
         mText = iXml
         Dim lDoc As New BExXMLDoc
         Try
            LoadXMLForcingNamespaces(lDoc, iXml, WebNamespaces.Namespaces)
            SetDocument(lDoc)
            SetTemplateStateValidXML()
         Catch ex As XmlException
            Log.Push(Log.Level.Warning, "Template text is no XML: " & ex.Message, TechName)
            SetTemplateStateXMLInvalid()
         End Try
      End Sub

      ''' <summary>Sets the text as the document when it is well-formed XML; returns False (and keeps the document) else.</summary>
      Public Function TrySetXML(ByVal iXml As String, ByVal iShowMessage As Boolean) As Boolean
         Return TryLoadTemplateString(iShowMessage, False, iXml, False, Nothing, Nothing)
      End Function

      ''' <summary>
      ''' Loads parsed template text as the document (written short when iCompact); iPreprocess may
      ''' correct it first, and items named "??" get a name. Text that is no XML leaves the document
      ''' as it is, marks the state invalid and is reported (in a message unless on another thread).
      ''' </summary>
      Public Function TryLoadTemplateString(ByVal iShowMessageOnly As Boolean, ByVal iCompact As Boolean, ByVal iXml As String, ByVal iDifferentThread As Boolean, ByVal iTraceFolder As String, ByVal iPreprocess As DelegXMLPreprocess) As Boolean
         mText = iXml
         Dim lDoc As New BExXMLDoc
         Try
            LoadXMLForcingNamespaces(lDoc, iXml, WebNamespaces.Namespaces)
            If iCompact Then lDoc = CType(Compact2GenericRepresentation(lDoc), BExXMLDoc)
         Catch ex As XmlException
            SetTemplateStateXMLInvalid()
            If iTraceFolder IsNot Nothing AndAlso BExTrace.TrcApp.TraceVerbose Then BExFileServices.StringToFile(iTraceFolder & "notloaded.xml", iXml)
            Dim lMessage As String = WADR3Text.WADText("950", "The Web Template is not well-formed XML (line &1, position &2): &3", ex.LineNumber, ex.LinePosition, ex.Message)
            If iDifferentThread Then
               Log.Push(Log.Level.Warning, lMessage, TechName)
            Else
               Message.MsgBox(lMessage, MsgBoxStyle.Exclamation, Nothing)
            End If
            Return False
         End Try
         If iPreprocess IsNot Nothing Then
            Dim lIgnoreAll As Boolean = False
            iPreprocess(lDoc, lIgnoreAll)
         End If
         SetDocument(lDoc)
         ' An item inserted as text keeps its placeholder name ("??") until here.
         For Each lItem As XmlElement In mXML.SelectNodes("//bi:item[@name='??']", BINamespaceManager.xmlnsmgr).Cast(Of XmlElement).ToList
            CreateUniqueSensefulItemOrDpName(lItem)
         Next
         SetTemplateStateValidXML()
         Return True
      End Function

      ''' <summary>
      ''' Makes the views write their content into the document and answers whether it is then
      ''' well-formed and accepted.
      ''' </summary>
      Public Function ObtainValidAcceptedXMLState() As Boolean
         If ObtainRepresentationCallBackAT IsNot Nothing AndAlso Not ObtainRepresentationCallBackAT.Invoke(True) Then Return False
         Return TemplateState.XMLValid AndAlso mXML IsNot Nothing
      End Function

      ''' <summary>The document keeps its identity, so the views' references to it stay valid.</summary>
      Private Sub SetDocument(ByVal iDoc As BExXMLDoc)
         If mXML Is Nothing Then
            mXML = iDoc
         Else
            mXML.RemoveAll()
            For Each lNode As XmlNode In iDoc.ChildNodes
               mXML.AppendChild(mXML.ImportNode(lNode, True))
            Next
         End If
      End Sub

      ''' <summary>Puts the parameters of the data providers and items in metadata order.</summary>
      Public Sub ArrangeTemplate()
         If mXML Is Nothing OrElse Not PubSettings.AppSettings.ArrangeDocument Then Exit Sub
         WADcBIxDocMetadataAwareServices.StandardAlignments(mXML)
      End Sub

#End Region

#Region "Undo"

      ''' <summary>Adds an undo step after the current one (steps that were undone are dropped).</summary>
      Public Sub StoreStep(ByVal iSnapshot As UDSnapshot)
         If StepIndex < Steps.Count - 1 Then Steps.RemoveRange(StepIndex + 1, Steps.Count - StepIndex - 1)
         Steps.Add(iSnapshot)
         StepIndex = Steps.Count - 1
      End Sub

      Friend Sub RaiseSerializeStep(ByVal iArgs As UDSerializeStepEventArgs)
         RaiseEvent SerializeStep(Me, iArgs)
      End Sub

      Friend Sub RestoreStepFrom(ByVal iSnapshot As UDSnapshot)
         If iSnapshot.XmlText IsNot Nothing Then
            Dim lDoc As New BExXMLDoc
            lDoc.LoadXml(iSnapshot.XmlText)
            SetDocument(lDoc)
            SetTemplateStateValidXML()
         End If
         RaiseEvent RestoreStep(Me, New UDDeSerializeStepEventArgs(iSnapshot))
         RaiseEventTemplateChanged()
      End Sub

#End Region

#Region "Raising the events"

      Public Sub RaiseEventTemplateChanged()
         RaiseEventTemplateChanged(TemplateChangedEventArgs.EnumTemplateChangedEventType.Content)
      End Sub

      Public Sub RaiseEventTemplateChanged(ByVal iType As TemplateChangedEventArgs.EnumTemplateChangedEventType)
         RaiseEvent TemplateChanged(Me, New TemplateChangedEventArgs(iType))
         WebTemplateFactory.ScheduleErrorsUpdate(Me)
      End Sub

      Public Sub RaiseEventUpdateView(ByVal iHint As Integer)
         RaiseEvent UpdateView(Me, iHint)
      End Sub

      Public Sub RaiseEventUpdateSecondaryView()
         RaiseEvent UpdateSecondaryView(Me)
      End Sub

      Public Sub RaisePrimaryActivated()
         RaiseEvent PrimaryActivated(Me)
      End Sub

      Public Sub RaiseEventHighLightItem(ByVal iItemName As String)
         RaiseEvent HighLightItem(Me, New HighLightItemEventArgs(iItemName))
      End Sub

      Public Sub RaiseEventHighLightItem(ByVal iItem As XmlElement)
         RaiseEventHighLightItem(iItem.GetAttribute("name"))
      End Sub

      Public Sub RaiseEventItemTagUpdated(ByVal iItemTag As XmlElement)
         RaiseEvent ItemTagUpdated(iItemTag)
      End Sub

      Public Sub RaiseEventGotoLine(ByVal iArgs As GotoLineEventArgs)
         RaiseEvent GotoLine(Me, iArgs)
      End Sub

#End Region

#Region "Items and data providers"

      Private Function Body() As XmlElement
         Dim lBody As XmlElement = CType(mXML.SelectSingleNode("//*[local-name()='body']"), XmlElement)
         Return If(lBody, mXML.DocumentElement)
      End Function

      Public Function GetItemTag(ByVal iItemName As String) As XmlElement
         If mXML Is Nothing Then Return Nothing
         Return CType(mXML.SelectSingleNode("//bi:item[@name=" & XPathLiteral(iItemName) & "]", BINamespaceManager.xmlnsmgr), XmlElement)
      End Function

      Public Function FindDataProvByName(ByVal iName As String) As WebDataProvider
         Dim lNode As XmlElement = CType(mXML.SelectSingleNode("//bi:data_provider[@name=" & XPathLiteral(iName) & "]", BINamespaceManager.xmlnsmgr), XmlElement)
         Return If(lNode Is Nothing, Nothing, New WebDataProvider(lNode))
      End Function

      Friend Shared Function XPathLiteral(ByVal iText As String) As String
         If iText.Contains("'") Then Return """" & iText & """"
         Return "'" & iText & "'"
      End Function

      ''' <summary>The element that holds the template's own parameters, made in the head when missing.</summary>
      Public Function GetTemplateParametersCreating() As XmlElement
         Dim lNode As XmlElement = CType(mXML.SelectSingleNode("//bi:item[@type='TEMPLATE_PARAMETERS']", BINamespaceManager.xmlnsmgr), XmlElement)
         If lNode Is Nothing Then
            lNode = mXML.CreateElement("bi", "item", BINamespaceManager.cBINamespace)
            lNode.SetAttribute("type", "TEMPLATE_PARAMETERS")
            lNode.SetAttribute("name", "TEMPLATE_PARAMETERS")
            Dim lHead As XmlNode = mXML.SelectSingleNode("//*[local-name()='head']")
            If lHead IsNot Nothing Then lHead.AppendChild(lNode) Else Body().PrependChild(lNode)
         End If
         Return lNode
      End Function

      ''' <summary>A document whose root holds the template's items as they nest, without their parameters (and the data providers with iWithDataProviders).</summary>
      Public Function GetItemListDoc(ByVal iWithDataProviders As Boolean) As XmlDocument
         If mXML Is Nothing Then Return Nothing
         Dim lDoc As New XmlDocument
         Dim lRoot As XmlElement = CType(lDoc.AppendChild(lDoc.CreateElement("items")), XmlElement)
         Dim lXPath As String = "//bi:item[not(ancestor::bi:item)]" & If(iWithDataProviders, "|//bi:data_provider", "")
         For Each lNode As XmlElement In mXML.SelectNodes(lXPath, BINamespaceManager.xmlnsmgr)
            AppendItemTree(lRoot, lNode)
         Next
         Return lDoc
      End Function

      Private Shared Sub AppendItemTree(ByVal iParent As XmlNode, ByVal iNode As XmlElement)
         Dim lCopy As XmlNode = iParent.AppendChild(iParent.OwnerDocument.ImportNode(iNode, False))
         Dim lDepth As Integer = iNode.SelectNodes("ancestor-or-self::bi:item", BINamespaceManager.xmlnsmgr).Count
         For Each lChild As XmlElement In iNode.SelectNodes(".//bi:item[count(ancestor::bi:item) = " & lDepth & "]", BINamespaceManager.xmlnsmgr)
            AppendItemTree(lCopy, lChild)
         Next
      End Sub

      Public Function IsUniqueName(ByVal iType As WADsBIXDoc.EnumNameType, ByVal iName As String, ByVal iSelf As XmlElement) As Boolean
         Return WADsBIXDoc.IsUniqueName(mXML, iType, iName, iSelf)
      End Function

      ''' <summary>
      ''' Puts a data provider or item (of any document) into the template: data providers after
      ''' the last one (or first in the body), anything else at the end of the body. A name that is
      ''' missing, an item's placeholder ("??") or taken is replaced by a new one; a data provider's
      ''' placeholder stays for its dialog to name (WADdlgMaintainDP). Returns the inserted node.
      ''' </summary>
      Public Function InjectMDItem(ByVal iNode As XmlElement) As XmlElement
         Dim lNode As XmlElement = CType(mXML.ImportNode(iNode, True), XmlElement)
         Dim lIsDP As Boolean = lNode.LocalName = "data_provider"
         Dim lNameType As WADsBIXDoc.EnumNameType = If(lIsDP, WADsBIXDoc.EnumNameType.DP, WADsBIXDoc.EnumNameType.Item)
         Dim lName As String = lNode.GetAttribute("name")
         If lName = "" OrElse (lName.Contains("?") AndAlso Not lIsDP) OrElse Not WADsBIXDoc.IsUniqueName(mXML, lNameType, lName, Nothing) Then
            lNode.SetAttribute("name", WADsBIXDoc.GenerateInitialName(mXML, lNameType, lNode.GetAttribute("type")))
         End If
         If lIsDP Then
            Dim lLast As XmlNodeList = mXML.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
            If lLast.Count > 0 Then
               lLast(lLast.Count - 1).ParentNode.InsertAfter(lNode, lLast(lLast.Count - 1))
            Else
               Body().PrependChild(lNode)
            End If
         Else
            Body().AppendChild(lNode)
         End If
         Return lNode
      End Function

      ''' <summary>Removes a data provider or item and tells the views.</summary>
      Public Sub RemoveMItemTag(ByVal iNode As XmlElement)
         Dim lName As String = iNode.GetAttribute("name")
         iNode.ParentNode.RemoveChild(iNode)
         If iNode.LocalName = "data_provider" Then
            RaiseEvent DataproviderRemoved(Me, lName)
         Else
            RaiseEvent ItemRemoved(Me, lName)
         End If
         StoreStep(UDController.MakeNewSnapshot(Me, Actions.Action, WADR3Text.WADText("755", "Removal of &1", lName)))
         RaiseEventTemplateChanged()
      End Sub

      ''' <summary>Renames the data provider (its node's name is already the new one) and, with iAlignReferences, every reference to it.</summary>
      Public Sub RenameDataprovider(ByVal iDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean) Implements IWebTemplateControllerCalls.RenameDataprovider
         iDPNode.SetAttribute("name", iNewTechName)
         If iAlignReferences AndAlso iNewTechName <> iOldTechName Then
            For Each lRef As XmlElement In mXML.SelectNodes("//bi:param[@value=" & XPathLiteral(iOldTechName) & " and starts-with(@name, 'DATA_PROVIDER')]", BINamespaceManager.xmlnsmgr)
               lRef.SetAttribute("value", iNewTechName)
            Next
            For Each lRef As XmlElement In mXML.SelectNodes("//bi:*[@data_provider_ref=" & XPathLiteral(iOldTechName) & "]", BINamespaceManager.xmlnsmgr)
               lRef.SetAttribute("data_provider_ref", iNewTechName)
            Next
         End If
         RaiseEvent DataproviderRenamed(iDPNode, iNewTechName, iOldTechName)
         RaiseEventTemplateChanged()
      End Sub

      ''' <summary>Gives a data provider a new name, type or source (its node is already changed): renames it where the name changed.</summary>
      Public Sub ChangeDataProvider(ByVal iDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String)
         RenameDataprovider(iDPNode, iNewTechName, iOldTechName, True)
      End Sub

      Public Sub AnnounceNewDataprovider(ByVal iDPNode As XmlElement) Implements IWebTemplateControllerCalls.AnnounceNewDataprovider
         RaiseEvent DataproviderAdded(Me, iDPNode)
         RaiseEventTemplateChanged()
      End Sub

      Public Sub RenameItem(ByVal iNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean) Implements IWebTemplateControllerCalls.RenameItem
         iNode.SetAttribute("name", iNewTechName)
         If iAlignReferences AndAlso iNewTechName <> iOldTechName Then
            For Each lRef As XmlElement In mXML.SelectNodes("//bi:param[@value=" & XPathLiteral(iOldTechName) & " and (@name='ITEM_REF' or @name='TARGET_ITEM_REF')]", BINamespaceManager.xmlnsmgr)
               lRef.SetAttribute("value", iNewTechName)
            Next
         End If
         RaiseEvent ItemRenamed(iNode, iNewTechName, iOldTechName)
         RaiseEventTemplateChanged()
      End Sub

      Public Sub AnnounceNewItem(ByVal iNode As XmlElement) Implements IWebTemplateControllerCalls.AnnounceNewItem
         RaiseEvent ItemAdded(Me, iNode)
         RaiseEventTemplateChanged()
      End Sub

      ''' <summary>Data providers and items whose names are taken by another one (the later ones).</summary>
      Public Function CheckItemAndDataproviderNamesAllowed() As ArrayList
         Dim lTaken As New HashSet(Of String)
         Dim lClashes As New ArrayList
         If mXML Is Nothing Then Return lClashes
         For Each lNode As XmlElement In mXML.SelectNodes("//bi:data_provider|//bi:item", BINamespaceManager.xmlnsmgr)
            If Not lTaken.Add(lNode.GetAttribute("name")) Then lClashes.Add(lNode)
         Next
         Return lClashes
      End Function

      ''' <summary>A new name for the data provider or item, made from its kind and unique in the template.</summary>
      Public Function CreateUniqueSensefulItemOrDpName(ByVal iNode As XmlElement) As String
         Dim lType As WADsBIXDoc.EnumNameType = If(iNode.LocalName = "data_provider", WADsBIXDoc.EnumNameType.DP, WADsBIXDoc.EnumNameType.Item)
         Dim lName As String = WADsBIXDoc.GenerateInitialName(mXML, lType, iNode.GetAttribute("type"))
         iNode.SetAttribute("name", lName)
         Return lName
      End Function

      ''' <summary>Marks the item as changed: an undo step, and the views are told.</summary>
      Public Sub TouchItemTagNode(ByVal iItemName As String)
         Dim lItem As XmlElement = GetItemTag(iItemName)
         If lItem Is Nothing Then Exit Sub
         StoreStep(UDController.MakeNewSnapshot(Me, Actions.Action, WADR3Text.WADText("756", "Change of &1", iItemName)))
         RaiseEventItemTagUpdated(lItem)
         RaiseEventTemplateChanged()
      End Sub

      ''' <summary>Writes a new size into the item's WIDTH and HEIGHT parameters (those its type has).</summary>
      Public Sub TouchItemTagNodeSize(ByVal iItemName As String, ByVal iWidth As Integer, ByVal iHeight As Integer)
         Dim lItem As XmlElement = GetItemTag(iItemName)
         If lItem Is Nothing Then Exit Sub
         Dim lType As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(lItem.GetAttribute("type"))
         If iWidth > 0 AndAlso lType IsNot Nothing AndAlso lType.hasWidth Then WADsBIXDoc.CreateOverwriteParam(lItem, "WIDTH", iWidth.ToString, Nothing)
         If iHeight > 0 AndAlso lType IsNot Nothing AndAlso lType.hasHeight Then WADsBIXDoc.CreateOverwriteParam(lItem, "HEIGHT", iHeight.ToString, Nothing)
         TouchItemTagNode(iItemName)
      End Sub

      ''' <summary>The item's picture in the Layout view was resized: its size parameters follow and the panes are told.</summary>
      Public Sub ResizeItemAfterImageResized(ByVal iItemName As String, ByVal iWidth As Integer, ByVal iHeight As Integer)
         TouchItemTagNodeSize(iItemName, iWidth, iHeight)
         RaiseEvent ItemResized(Me, New ItemResizedEventArgs(iItemName, iWidth, iHeight))
         RaiseEventTemplateChanged(TemplateChangedEventArgs.EnumTemplateChangedEventType.Geometry)
      End Sub

      ''' <summary>An element of the Layout view changed its size: the items that contain it grow to hold it.</summary>
      Public Sub ResizeParentRecursive(ByVal iElement As mshtml.IHTMLElement)
         Dim lElement As mshtml.IHTMLElement = iElement
         While lElement IsNot Nothing
            Dim lKey As String = WADSplitTemplate.MDItemKeyFromHTMLKey(Convert.ToString(lElement.id))
            If lKey.StartsWith("item:") Then
               Dim lItem As XmlElement = GetItemTag(lKey.Substring(5))
               If lItem IsNot Nothing Then
                  Dim lWidth As Integer = BExTextServices.ParseIntSafe(WADsBIXDoc.GetParamValue(lItem, "WIDTH", "0"), 0)
                  Dim lHeight As Integer = BExTextServices.ParseIntSafe(WADsBIXDoc.GetParamValue(lItem, "HEIGHT", "0"), 0)
                  If iElement.offsetWidth > lWidth OrElse iElement.offsetHeight > lHeight Then
                     TouchItemTagNodeSize(lKey.Substring(5), Math.Max(lWidth, iElement.offsetWidth), Math.Max(lHeight, iElement.offsetHeight))
                  End If
               End If
            End If
            lElement = lElement.parentElement
         End While
      End Sub

#End Region

#Region "Default data provider"

      ''' <summary>The data provider that new items get: the template parameter DEFAULT_DATA_PROVIDER, else the first one.</summary>
      Public Function getDefaultDataProvider() As String
         If mXML Is Nothing Then Return Nothing
         Dim lDefault As String = WADsBIXDoc.GetParamValue(GetTemplateParametersCreating(), "DEFAULT_DATA_PROVIDER", "")
         If lDefault <> "" AndAlso FindDataProvByName(lDefault) IsNot Nothing Then Return lDefault
         Dim lFirst As XmlElement = CType(mXML.SelectSingleNode("//bi:data_provider", BINamespaceManager.xmlnsmgr), XmlElement)
         Return If(lFirst Is Nothing, Nothing, lFirst.GetAttribute("name"))
      End Function

      ''' <summary>
      ''' The first data provider of a kind: "DQ" one that starts from a query, query view or
      ''' InfoProvider, "DS" a filter (selector) data provider.
      ''' </summary>
      Public Function getDefaultDataProviderByType(ByVal iKind As String) As String
         Dim lXPath As String = If(iKind = "DS", "//bi:data_provider[@type='SELECTOR_DATA_PROVIDER']", "//bi:data_provider[@type!='SELECTOR_DATA_PROVIDER']")
         Dim lNode As XmlElement = CType(mXML.SelectSingleNode(lXPath, BINamespaceManager.xmlnsmgr), XmlElement)
         Return If(lNode Is Nothing, Nothing, lNode.GetAttribute("name"))
      End Function

      Public Sub setDefaultDataProvider(ByVal iName As String)
         WADsBIXDoc.CreateOverwriteParam(GetTemplateParametersCreating(), "DEFAULT_DATA_PROVIDER", iName, Nothing)
      End Sub

#End Region

   End Class

End Namespace
