' Shows the properties of the current web template in a dockable pane: a combo box lists the
' template-parameters entry followed by the template's web items, and the XML element of the
' selected entry is handed to the child property controls. Template and factory events (template
' switch, property changes, items added, removed, renamed or resized, highlight requests) lead
' into UpdateAll, UpdateItemTagCombo or HighLightItem, which rebuild the combo and reselect an
' entry. Choosing an entry in the combo attaches the children through
' UpdatePropertyGridForSelectedItem and then raises HighLightItem on the template, with
' oTemplateChangedEventCausedByMe set so the echoed highlight does not rebuild the combo. Shared
' default-instance fields keep one lazily created pane, and the factory handlers are added in Init
' and Load and removed in the Disposed handler.
Imports System.Windows.Forms
Imports WAI = com.sap.bi.et.wad.PageObjects
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.common.BExControls2
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.pageobjects.WebTemplate
Imports System.Xml
Imports System.Drawing.Image
Imports com.sap.bi.et.wad.ui.Forms

Partial Public Class WADpnlItemPropertiesPane
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl
    Implements IWADPane

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Creates a new pane when none is stored or the stored one is disposed;
    ''' m_InitializingDefInstance stays True during that construction so the constructor registers
    ''' the new object itself.
    ''' </summary>
    Public Shared Property DefInstance() As WADpnlItemPropertiesPane
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New WADpnlItemPropertiesPane
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As WADpnlItemPropertiesPane)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Registers itself as default instance when created through DefInstance, or when its type
    ''' declares the assembly's entry point; the reflection check sits in an empty Catch, so any
    ''' exception there (for example a missing entry point) just leaves no default set.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'add any initialization after the InitializeComponent() call

        Init()

    End Sub

    Private Shared m_vb6FormDefInstance As WADpnlItemPropertiesPane
    Private Shared m_InitializingDefInstance As Boolean

#End Region

    ''' <summary>
    ''' WithEvents makes every Handles oMyTemplate clause follow whatever template is assigned:
    ''' assigning a new value detaches the handlers from the old template and attaches them to the
    ''' new one.
    ''' </summary>
    Protected WithEvents oMyTemplate As WAI.WebTemplate
    Protected mInitialized As Boolean

    'weitere Aufzählungstypen definieren- sind die Prozedurübergreifend:
    Friend Enum EPropType
        eptNone = 0
        eptItemTag = 1
        eptTemplate = 2
    End Enum

    Private Const cTabGeneral As Short = (0)
    Private Const cTabItem As Short = (1)
    ''' <summary>
    ''' -1 means no selection has been recorded yet; afterwards it holds the last index seen by
    ''' cmbItemTags_SelectedIndexChanged, which ignores a repeat of the same index.
    ''' </summary>
    Private mLastSelectedIndex As Integer = -1
    ''' <summary>
    ''' True only while cmbItemTags_SelectedIndexChanged raises HighLightItem on the template, so
    ''' HighLightItem can tell that the request came from this pane.
    ''' </summary>
    Protected oTemplateChangedEventCausedByMe As Boolean = False
    Private mClearComboByMeSemafor As Boolean = False
    Private mUserVisible As Boolean

    ''' <summary>
    ''' Raised only from the IntendedFutureVisibility setter, and only when the value actually
    ''' changes.
    ''' </summary>
    Private Event IntendedFutureVisibilityChanged As IWADPane.IntendedVisibilityChangedEventHandler Implements IWADPane.IntendedVisibilityChanged
    Private mIntendedFutureVisibility As Boolean

    ''' <summary>
    ''' Element currently attached to the child controls; Nothing after a reattaching UpdateAll
    ''' until a combo entry is selected again. Rename and resize handling work on it.
    ''' </summary>
    Private mActWebItemTag As XmlElement

    Public Property MyTemplate() As WAI.WebTemplate
        Get
            Return oMyTemplate
        End Get

        Set(ByVal Value As WAI.WebTemplate)
            ' Only a different template is pushed to the three child controls and triggers a full
            ' rebuild with reattach; assigning the same template does nothing more than store it
            ' again.
            If Not Value Is oMyTemplate Then
                oMyTemplate = Value

                ctlPropertyTableForm.MyTemplate = Value

                ctlItemPropGeneral.MyTemplate = Value
                ctlTemplateProps.MyTemplate = Value
                UpdateAll(True)
            End If
            oMyTemplate = Value

        End Set
    End Property

    Public Sub Init()
        ' The factory event is shared, so this handler keeps the pane referenced until the
        ' Disposed handler removes it again.
        AddHandler WAI.WebTemplateFactory.CurTemplateChanged, AddressOf WTF_CurTemplateChanged
        mInitialized = True
    End Sub

#Region "Reaktion auf Ereignisse vom Web Template"

    ''' <summary>
    ''' When the factory reports no current template, only the field is cleared and the setter is
    ''' bypassed, so the child controls are not updated and no rebuild runs.
    ''' </summary>
    Private Sub WTF_CurrentTemplateChanged(ByVal iNewTemplate As WebTemplate)
        If oMyTemplate Is iNewTemplate Then
            Exit Sub
        End If
        If iNewTemplate Is Nothing Then oMyTemplate = Nothing : Exit Sub
        MyTemplate = iNewTemplate
    End Sub

    ''' <summary>
    ''' Closing or deleting the shown template goes through the setter, which passes Nothing to the
    ''' children and rebuilds with an empty, disabled combo.
    ''' </summary>
    Private Sub WTF_BeforeTemplateGone(ByVal iGoneTemplate As WebTemplate)
        If oMyTemplate Is iGoneTemplate Then MyTemplate = Nothing
    End Sub

#Region "Ereignisse vom Dokument"

    Private Sub oMyTemplate_TemplateRepresentationChanged(ByVal Sender As WebTemplate, ByVal iAlternative As Boolean) Handles oMyTemplate.TemplateRepresentationChanged
        If Me.Disposing Or Me.IsDisposed Then Exit Sub
        Log.Push("TemplateRepresentationChanged")
    End Sub
    ''' <summary>
    ''' A secondary-view update always causes a full rebuild with reattach.
    ''' </summary>
    Private Sub oMyTemplate_UpdateSecondaryView(ByVal iSender As WebTemplate) Handles oMyTemplate.UpdateSecondaryView
        If Me.Disposing Or Me.IsDisposed Then Exit Sub
        Log.Push("UpdateSecondaryView")
        OnTemplateChanged(True)
    End Sub

    ''' <summary>
    ''' Only PropertiesChanged notifications from the shown template cause a rebuild; all other
    ''' change types are ignored here.
    ''' </summary>
    Private Sub oMyTemplate_Changed(ByVal iWebTemplate As WAI.WebTemplate, ByVal iArgs As WAI.WebTemplate.TemplateChangedEventArgs) Handles oMyTemplate.TemplateChanged
        If Me.Disposing Or Me.IsDisposed Then Exit Sub
        If iWebTemplate Is oMyTemplate Then
            Log.Push("Template_Changed!")
            If iArgs.ChangeType = WebTemplate.TemplateChangedEventArgs.EnumTemplateChangedEventType.PropertiesChanged Then
                OnTemplateChanged(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Overridable, so a derived pane can replace or extend the refresh that follows template
    ''' changes.
    ''' </summary>
    Protected Overridable Sub OnTemplateChanged(ByVal iXMLReAttach As Boolean)
        UpdateAll(iXMLReAttach)
    End Sub

    Public Sub Template_GotoLine(ByVal e As WebTemplate, ByVal args As WebTemplate.GotoLineEventArgs) Handles oMyTemplate.GotoLine
        If me.Disposing or  me.IsDisposed Then Exit Sub
    End Sub

#End Region

    ''' <summary>
    ''' Handles both data-provider and item additions, but only elements named "item" pass. An item
    ''' already in the combo is just selected. A new one is appended at the end with indent 0 rather
    ''' than under its parent; for example a new item "CHART_1" becomes the last entry, with key and
    ''' text both "CHART_1".
    ''' </summary>
    Private Sub oMyTemplate_AnnounceNewMDItem(ByVal iSender As Object, ByVal iMDItemNode As System.Xml.XmlElement) Handles oMyTemplate.DataproviderAdded, oMyTemplate.ItemAdded
        If me.Disposing or  me.IsDisposed Then Exit Sub
        If iMDItemNode.LocalName <> "item" Then Exit Sub
        'erst mal sehen, ob schon drueber, dann nur highlighten. Noetig, weil bei Stylesheetwechsel aufgrund von Templateänderungen so ein Event auftritt.
        Dim varItemMain As Object
        ' Items are untyped here, so Key is resolved late-bound on each combo item.
        For Each varItemMain In cmbItemTags.Items
            If varItemMain.Key = iMDItemNode.GetAttribute("name") Then
                SelectItemTagInCombo(iMDItemNode.GetAttribute("name"))
                Exit Sub
            End If
        Next
        Dim iChildNodeName As String = iMDItemNode.GetAttribute("name")
        cmbItemTags.Add(-1, iChildNodeName, iChildNodeName, GetIconImageForType(iMDItemNode), 0)
        cmbItemTags.Enabled = True
        SelectItemTagInCombo(iMDItemNode.GetAttribute("name"))
        cmbItemTags.Invalidate()
    End Sub


    Private Sub MyTemplate_HighLighItemTag(ByVal iTemplate As WAI.WebTemplate, ByVal iEvArgs As WAI.WebTemplate.HighLightItemEventArgs) Handles oMyTemplate.HighLightItem
        If Me.Disposing Or Me.IsDisposed Then Exit Sub
        ' The highlight runs while the state is partly blocked, and Free must follow each
        ' PartlyBlocked; there is no Try, so an exception in HighLightItem skips Free.
        State.PartlyBlocked([Call].LayoutViewSelection, "Highlight Web Item in Layout View", Nothing)
        HighLightItem(iEvArgs.ItemName)
        State.Free()
    End Sub

    Private Sub HighLightItem(ByVal iItemName As String)
        ' The combo is rebuilt and reselected by name only for highlights raised elsewhere; the
        ' title and tab headers are refreshed in both cases.
        If Not oTemplateChangedEventCausedByMe Then UpdateItemTagCombo(iItemName)
        UpdateTitle()
        UpdateTabHeaders()
    End Sub

    Sub WTF_CurTemplateChanged(ByVal iNewCurTemplate As WAI.WebTemplate)
        ' Returns early when both templates are Nothing or when the template is already shown;
        ' otherwise the setter runs and then another reattaching UpdateAll.
        If iNewCurTemplate Is Nothing And oMyTemplate Is Nothing Then Exit Sub
        If iNewCurTemplate Is oMyTemplate Then Exit Sub
        MyTemplate = iNewCurTemplate
        UpdateAll(True)
    End Sub

    Private Sub cmbItemTags_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmbItemTags.SelectedIndexChanged
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' The index is recorded before the visibility and block checks, so a change made while
        ' hidden or blocked is still remembered. For example, index 3 chosen while hidden stores
        ' 3, and a later event with index 3 exits at the first check.
        If (mLastSelectedIndex <> -1) AndAlso (cmbItemTags.SelectedIndex = mLastSelectedIndex) Then Exit Sub
        mLastSelectedIndex = cmbItemTags.SelectedIndex
        If Not cmbItemTags.Visible Then Exit Sub
        If State.isBlocked(False) Then Exit Sub 'either busy or empty

        ' The flag is set only around the raise so that HighLightItem, reached through the
        ' template's event, skips rebuilding the combo; if the raise throws, the flag stays True.
        Dim iSelItem As String = UpdatePropertyGridForSelectedItem()
        oTemplateChangedEventCausedByMe = True
        oMyTemplate.RaiseEventHighLightItem(iSelItem)
        oTemplateChangedEventCausedByMe = False
    End Sub

    ''' <summary>
    ''' Returns Nothing when no entry is selected. Otherwise it resolves the selected key to an
    ''' element, attaches it to the general and table controls and to mActWebItemTag, and returns
    ''' the key for the highlight request. ctlTemplateProps is not given the element here.
    ''' </summary>
    Private Function UpdatePropertyGridForSelectedItem() As String
        If cmbItemTags.SelectedItem Is Nothing Then Exit Function
        Dim lstr As String = cmbItemTags.SelectedItem.Key
        Dim xitem As XmlElement = oMyTemplate.GetItemTag(lstr)

        ' The template-parameters entry is resolved through GetTemplateParametersCreating instead
        ' of an item lookup, and renaming is disabled for it.
        If lstr = "TEMPLATE_PARAMETERS" Then
            xitem = oMyTemplate.GetTemplateParametersCreating()
            lstr = "TEMPLATE_PARAMETERS" 'make the view legal (key of template parameters tag is not key of template parameters)
            btnRename.Enabled = False
        Else
            btnRename.Enabled = True
            xitem = oMyTemplate.GetItemTag(lstr)
        End If
        ' Clears any text selection in the combo's edit portion.
        cmbItemTags.Select(0, 0)
        ctlPropertyTableForm.ActWebItemTag = xitem
        ctlItemPropGeneral.ActWebItemTag = xitem
        mActWebItemTag = xitem
        Return lstr
    End Function

    Private Sub PubPropertiesForm_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If me.Disposing Or  me.IsDisposed Then Exit Sub

        ' Controls are labelled here; tbpItem first shows the template-parameters title, and
        ' UpdateTabHeaders relabels it once an item is selected.
        BExGlobal.InitDialog(Me, Nothing, True, True, False, False)
        ocxPropTab.SelectedIndex = cTabGeneral
        btnRename.ImageList = BExSharedImageList.SmallImageList
        btnRename.ImageIndex = 450
        btnRename.AccessibleName = WADR3Text.WADText("140", "Rename item")
        ToolTip1.SetToolTip(btnRename, WADR3Text.WADText("140", "Rename item"))
        cmbItemTags.AccessibleName = WADR3Text.WADText("966", "Web Items List")
        tbpGeneral.Text = WADR3Text.WADText("093", "General")
        tbpItem.Text = WADR3Text.WADText("030", "Web Template Parameters")

    End Sub

    Private Sub PubPropertiesForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' The global help shortcut opens a fixed help topic for this pane.
        If GlobalConst.KeyShortCuts.cHelpGlobal.isKey(eventArgs) Then
            WADBackend.WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Alles von oben kommend, UP, updaten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateAll(ByVal iReAttach As Boolean)
        Log.Push("$ Update All")
        ' Reattach detaches the children and disables the combo and rename button;
        ' UpdateItemTagCombo enables the combo again, and its reselection reattaches an element
        ' through UpdatePropertyGridForSelectedItem.
        If iReAttach Then
            ctlPropertyTableForm.ActWebItemTag = Nothing
            ctlItemPropGeneral.ActWebItemTag = Nothing
            mActWebItemTag = Nothing
            cmbItemTags.Enabled = False
            btnRename.Enabled = False
        End If
        ' For a template whose view cannot host the property grid, nothing below runs, so after a
        ' reattach the controls stay detached and disabled.
        If MyTemplate Is Nothing OrElse MyTemplate.isPropertyGridCapableView Then
            UpdateTitle()
            UpdateItemTagCombo("")
            UpdateTabHeaders()
            ' Both tab pages are disabled when there is no template.
            ocxPropTab.TabPages.Item(0).Enabled = Not (MyTemplate Is Nothing)
            ocxPropTab.TabPages.Item(1).Enabled = Not (MyTemplate Is Nothing)
        End If
    End Sub

    Private Sub UpdateTitle()
        ' Caption is the localized prefix plus the template's TxtLG when a template is shown.
        Me.Text = BExTextPool.R3Text("ID_WP_PROPCAPTION", "Properties:")
        If oMyTemplate IsNot Nothing Then
            Me.Text += " " & oMyTemplate.TxtLG
        End If
    End Sub
    Private Sub UpdateTabHeaders()
        ' Any selected key other than TEMPLATE_PARAMETERS counts as an item view; no selection is
        ' treated like the template view.
        If cmbItemTags.SelectedItem IsNot Nothing AndAlso _
           CType(cmbItemTags.SelectedItem, BExComboItem).Key <> "TEMPLATE_PARAMETERS" Then
            tbpGeneral.Text = " " & WADR3Text.WADText("093", "General")
            tbpItem.Text = " " & WADR3Text.WADText("029", "Web Item Parameters")
            'Reihenfolge beachten wegen Überlagerung der Bezeichnungen:
            ctlItemPropGeneral.Visible = True
            ctlTemplateProps.Visible = False
            ctlTemplateProps.Enabled = False
        Else
            tbpGeneral.Text = " " & WADR3Text.WADText("093", "General")
            tbpItem.Text = " " & WADR3Text.WADText("030", "Web Template Parameters")
            'Reihenfolge beachten wegen Überlagerung der Bezeichnungen:
            ctlItemPropGeneral.Visible = False
            ctlTemplateProps.Visible = True
            ctlTemplateProps.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' aktuellen Wert festhalten
    ''' Liste aufbauen und holen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateItemTagCombo(ByVal iItemName As String)
        ' Rebuild order: remember the current key and index, clear the combo, add the template
        ' entry at index 0, append the items from the item list document, then select. Example:
        ' "TABLE_1" was at index 4 and has been removed; the key lookup fails, index 4 is used
        ' when more than four entries remain, otherwise entry 0.
        Dim lLastKey As String
        Dim lLastIndex As Int16 = -1
        If oMyTemplate Is Nothing Then
            ClearItemTagCombo()
            cmbItemTags.Enabled = False
            Exit Sub
        Else
            cmbItemTags.Enabled = True
            If Not cmbItemTags.SelectedItem Is Nothing Then
                lLastKey = cmbItemTags.SelectedItem.Key
                lLastIndex = cmbItemTags.SelectedIndex
            End If
        End If
        ' Set only for the duration of the clear.
        mClearComboByMeSemafor = True
        ClearItemTagCombo()
        mClearComboByMeSemafor = False

        If MyTemplate Is Nothing Then
            Exit Sub
        End If


        ' Repainting is suspended until EndUpdate near the end of this method.
        cmbItemTags.BeginUpdate()
        With cmbItemTags
            ' Root items start at indent 0; each level of recursion adds one.
            Dim lAttachNode As Int16 = 0
            AddTmplPropsItemToCombo()

            Dim itemListDoc As XmlDocument = MyTemplate.GetItemListDoc(False)
            If itemListDoc IsNot Nothing Then
                Dim lDocItemNode As XmlElement = itemListDoc.FirstChild 'first child is item tag, aber wenn leere Liste, kein Kind da!
                Dim rootdevicetag As XmlNode
                ' Only XmlException is caught per root child, so a bad child is logged and
                ' skipped; any other exception leaves UpdateItemTagCombo.
                For Each rootdevicetag In lDocItemNode.ChildNodes
                    Try
                        Dim rootitemtag As XmlElement = rootdevicetag
                        RecursiveAddItemTagToCombo2(rootitemtag, lAttachNode)
                    Catch Exc As XmlException
                        Log.Trace.Exception(Exc, "Property Panel: Items Combo Box filling")
                        Log.Debug.Exception("$ Error During AddItemTagtoCombo", Exc)
                    End Try
                Next
            End If
        End With
        'Combobox nur Template passend oeffnen
        '10 untere Grenze
        cmbItemTags.MaxDropDownItems = 10

        ' A named request takes priority. If it is not found, SelectItemTagInCombo has already
        ' fallen back to entry 0, and the previous key or index is then tried in its place.
        If Not iItemName = String.Empty Then
            If Not SelectItemTagInCombo(iItemName) Then
                SelectItemTagInCombo(lLastKey, lLastIndex)
            End If
        Else
            SelectItemTagInCombo(lLastKey, lLastIndex)
        End If

        cmbItemTags.MaxDropDownItems = 10
        cmbItemTags.EndUpdate()
        cmbItemTags.Invalidate()
    End Sub

    ''' <summary>
    ''' Adds the template-parameters entry, its text made by substituting the template's TxtLG for
    ''' &amp;1. Callers run it first, so it sits at index 0, the entry every selection fallback
    ''' uses. It needs oMyTemplate set, and when ET_INQUIRESOURCE is defined nothing is added.
    ''' </summary>
    Private Sub AddTmplPropsItemToCombo()
        ' Atomares einfügen der Templateparameter in die Properties Combo Box
        Dim iImgIndex As Integer
        Dim cKey As String = "TEMPLATE_PARAMETERS" 'Template Nodes don’t have tag
        Dim lText As String = WADR3Text.WADText("021", "Web Template: &1", oMyTemplate.TxtLG)
        iImgIndex = 459
        If cKey Is Nothing Or cKey = "" Then
        Else
#If Not ET_INQUIRESOURCE Then
            cmbItemTags.Add(-1, cKey, lText, com.sap.bi.et.common.BExSharedImageList.SmallImageList.Images.Item(iImgIndex), 0)
#End If
        End If
    End Sub

    ''' <summary>
    ''' Walks the item tree depth first and adds each node before its children. Template-parameter
    ''' nodes and data_provider elements are not listed, but their children are still visited one
    ''' level deeper. A listed node without a name stops the whole subtree. Example: item A
    ''' containing item B gives A at indent 0 and B at indent 1.
    ''' </summary>
    Private Sub RecursiveAddItemTagToCombo2(ByVal iItemNode As XmlElement, ByVal iIndent As Integer)
        Dim iChildNode As XmlNode
        Dim iChildNodeName As String
        Dim iChildNodeTech As String = com.sap.bi.et.common.BExXMLServices.BExXMLShared.ParseAttrStringVal(iItemNode, "name", "????")
        If iItemNode.GetAttribute("type") <> "TEMPLATE_PARAMETERS" AndAlso iItemNode.LocalName <> "data_provider" Then
            iChildNodeName = iItemNode.GetAttribute("name")
            If iChildNodeName Is Nothing Or iChildNodeName = "" Then
                Exit Sub
            Else

#If Not ET_INQUIRESOURCE Then
                cmbItemTags.Add(-1, iChildNodeName, iChildNodeTech, GetIconImageForType(iItemNode), iIndent)
#End If

            End If
        End If

        Dim item As Object
        For Each item In iItemNode.ChildNodes
            Try
                ' Non-element children such as text or comments fail this cast; the exception is
                ' logged and that child is skipped.
                iChildNode = CType(item, XmlElement)
                RecursiveAddItemTagToCombo2(CType(iChildNode, XmlElement), iIndent + 1)
            Catch Exc As System.Exception
                Log.Debug.Exception("Add Recursive", Exc)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Uses the icongif attribute, or "unknown.bmp" when it is absent. Any path containing
    ''' "unknown" in any letter case is replaced by a path built from the type attribute; for type
    ''' "CHART" that is "MDITEM\CHART\CHART_ICON.gif". The path is converted to a URN, loaded into
    ''' the shared image list if needed, and the image at the returned index is used.
    ''' </summary>
    Private Function GetIconImageForType(ByVal iItemNode As XmlElement) As Image
        Dim strIconpath As String = com.sap.bi.et.common.BExXMLServices.BExXMLShared.ParseAttrStringVal(iItemNode, "icongif", "unknown.bmp")
        Dim strIconpath_URN As String
        If strIconpath.ToLower.IndexOf("unknown") > -1 Then
            Dim lstrTypeName As String = iItemNode.GetAttribute("type")
            strIconpath = "MDITEM\" + lstrTypeName + "\" + lstrTypeName + "_ICON.gif"
            strIconpath_URN = WADDirectories.WADMDLANGToURN(strIconpath)
        Else
            strIconpath_URN = WADDirectories.WADMDLANGToURN(strIconpath)
        End If
        Dim iLen As Integer = com.sap.bi.et.common.BExSharedImageList.ImageListIndexOrLoadFromFile(strIconpath_URN)
        Return com.sap.bi.et.common.BExSharedImageList.SmallImageList.Images.Item(iLen)
    End Function

    Private Sub ClearAll()
        Me.Text = BExTextPool.R3Text("ID_WP_PROPCAPTION", "Properties: ")
        ClearItemTagCombo()
    End Sub

    ''' <summary>
    ''' Removes all entries and the edit text, leaving no selection.
    ''' </summary>
    Private Sub ClearItemTagCombo()
        With cmbItemTags
            .Items.Clear()
            .Text = ""
        End With
    End Sub

    ''' <summary>
    ''' Tries the key first, then the index if it is in range, then falls back to entry 0. Returns
    ''' True only when the key or index was found, or when neither was given and the list is not
    ''' empty. Every path that selects an entry also attaches it. Example with five entries: missing
    ''' key and index 2 select index 2 and return True; index 7 selects entry 0 and returns False.
    ''' </summary>
    Private Function SelectItemTagInCombo(ByVal iKey As String, Optional ByVal iIndex As Short = -1) As Boolean
        'Versuche iKey-selection
        If iKey Is Nothing And iIndex = -1 Then
            If cmbItemTags.Items.Count > 0 Then
                cmbItemTags.SelectedItem = cmbItemTags.Items.Item(0)
                UpdatePropertyGridForSelectedItem()
                Return True
            Else
                Return False
            End If
        End If

        If Not iKey Is Nothing Then
            Dim ltmpItem As BExComboItem = cmbItemTags.ItemSafe(iKey)
            If Not ltmpItem Is Nothing Then
                cmbItemTags.SelectedItem = ltmpItem
                UpdatePropertyGridForSelectedItem()
                Return True
            End If
        End If
        'Wenn ein Index angegeben wurde, diesen testen
        If Not iIndex = -1 And iIndex < cmbItemTags.Items.Count Then
            cmbItemTags.SelectedIndex = iIndex
            UpdatePropertyGridForSelectedItem()
            Return True
        Else
            'erstbestes nehmen
            If cmbItemTags.Items.Count > 0 Then
                cmbItemTags.SelectedItem = cmbItemTags.Items.Item(0)
                UpdatePropertyGridForSelectedItem()
            End If
            Return False
        End If
    End Function

    Private Sub HideForm()
        Me.Hide()
    End Sub

    Private Sub ocxPropTab_Switch(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles ocxPropTab.TabIndexChanged
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Raises WindowStateChanged on every assignment, even when the value does not change.
    ''' </summary>
    Public Property UserVisible() As Boolean Implements IWADPane.UserVisible
        Get
            Return mUserVisible
        End Get
        Set(ByVal Value As Boolean)
            mUserVisible = Value
            RaiseEvent WindowStateChanged()
        End Set
    End Property
    Public Event WindowStateChanged()

    ''' <summary>
    ''' Raises the interface event only on a real change, so setting the same value twice notifies
    ''' once.
    ''' </summary>
    Public Property IntendedFutureVisibility() As Boolean Implements IWADPane.IntendedFutureVisibility
        Get
            Return mIntendedFutureVisibility
        End Get
        Set(ByVal Value As Boolean)
            If Value <> mIntendedFutureVisibility Then
                mIntendedFutureVisibility = Value
                RaiseEvent IntendedFutureVisibilityChanged(mIntendedFutureVisibility)
            End If
        End Set
    End Property

#End Region
    Private Sub oMyTemplate_ItemsRemoved(ByVal iSender As Object) Handles oMyTemplate.ItemsRemoved
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' No reattach beforehand, but the reselection after the combo rebuild still attaches the
        ' children to whichever entry ends up selected.
        UpdateAll(False)
    End Sub

    Private Sub oMyTemplate_ItemRemoved(ByVal eSender As Object, ByVal iTechName As String) Handles oMyTemplate.ItemRemoved
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Only logs; the combo refresh comes with the ItemsRemoved notification.
        Log.Push("Item removed : " & iTechName & " Expecting Items Removed")
    End Sub

    Private Sub WADCtlPropertyTable_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Together with PubPropertiesForm_Load this is the second Load handler; all three
        ' subscriptions are removed again in the Disposed handler along with Init's.
        AddHandler WAI.WebTemplateFactory.CurTemplateChanged, AddressOf WTF_CurrentTemplateChanged
        AddHandler WAI.WebTemplateFactory.BeforeTemplateClose, AddressOf WTF_BeforeTemplateGone
        AddHandler WAI.WebTemplateFactory.BeforeTemplateDelete, AddressOf WTF_BeforeTemplateGone
    End Sub

    Private Sub WADCtlPropertyTable_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler WAI.WebTemplateFactory.CurTemplateChanged, AddressOf WTF_CurTemplateChanged
        RemoveHandler WAI.WebTemplateFactory.CurtemplateChanged, AddressOf WTF_CurrentTemplateChanged
        RemoveHandler WAI.WebTemplateFactory.BeforeTemplateClose, AddressOf WTF_BeforeTemplateGone
        RemoveHandler WAI.WebTemplateFactory.BeforeTemplateDelete, AddressOf WTF_BeforeTemplateGone
    End Sub

    Private Sub oMyTemplate_ItemRenamed(ByVal eItemNode As System.Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String) Handles oMyTemplate.ItemRenamed
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Rebuilds the combo, then selects the new name through HighLightItem, which rebuilds once
        ' more unless this pane raised the highlight.
        UpdateAll(False)
        HighLightItem(iNewTechName)
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        Dim lRenamedTag As XmlElement
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Without an attached element, for example right after a reattach with no selection, the
        ' button does nothing; otherwise the rename dialog opens with deletion disabled and works
        ' on the technical name.
        If Not mActWebItemTag Is Nothing Then
            lRenamedTag = WADdlgRenameObject.RenameObject(mActWebItemTag, WADdlgRenameObject.EnumRenameObjectMode.DisableDelete, WADsBIXDoc.EnumNameType.Tech, False)
        End If
    End Sub

    Private Sub oMyTemplate_ItemResized(ByVal eSender As Object, ByVal iArgs As WebTemplate.ItemResizedEventArgs) Handles oMyTemplate.ItemResized
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Vorsicht!  Automatismus:
        '            Parameter werden immer gesetzt, auch wenn sie auf
        '            Defaultwerten stehen
        If mActWebItemTag Is Nothing Then
            ' A hidden pane with no attached element returns silently; a visible one logs a debug
            ' assertion first.
            If Not Me.Visible Then Return
            Log.Debug.Assert(False, "Unattached act item", "")
            'schon mal aufgefallen in der UltraChart items
            Exit Sub
        End If

        ' Only a resize of the attached item is applied, and only when metadata exists for its
        ' type.
        If mActWebItemTag.GetAttribute("name") = iArgs.Name Then
            Dim liTag As String = mActWebItemTag.GetAttribute("type")
            If WADcMetadata.hasAllMItem(liTag) Then
                Dim lChanged As Boolean = False
                ' Width is written when it is zero or more, height only when above zero. Example:
                ' a resize to 0 by 0 sets WIDTH to "0" if that differs from the stored value and
                ' leaves HEIGHT unchanged; the Or keeps lChanged True when either write happened.
                If iArgs.NewWidth >= 0 AndAlso WADsMDItemMetaDataParameter.GetMDItem(liTag).hasWidth Then
                    lChanged = WADsBIXDoc.Simple.setParameterIfDistinct(mActWebItemTag, "WIDTH", iArgs.NewWidth.ToString())
                End If
                If iArgs.NewHeight > 0 AndAlso WADsMDItemMetaDataParameter.GetMDItem(liTag).hasHeight Then
                    lChanged = lChanged Or WADsBIXDoc.Simple.setParameterIfDistinct(mActWebItemTag, "HEIGHT", iArgs.NewHeight.ToString())
                End If
                If lChanged Then OnTemplateChanged(True)
                Call OnTemplateChanged(True)
            End If
        End If
    End Sub

    Private Sub WADpnlItemPropertiesPane_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Reports the same WindowStateChanged event as the UserVisible setter.
        RaiseEvent WindowStateChanged()
    End Sub
    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Gaining and losing focus raise the same event, and so does leaving the pane.
        RaiseEvent WindowFocusChanged()

    End Sub
    Public Event WindowFocusChanged()

    Private Sub MeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        RaiseEvent WindowFocusChanged()
    End Sub

    Private Sub ocxPropTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ocxPropTab.SelectedIndexChanged

        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        ' Only the tab being shown is filled, so each child control reloads its content when its
        ' tab is selected.
        If ocxPropTab.SelectedTab Is tbpGeneral AndAlso Not ctlItemPropGeneral Is Nothing Then
            ctlItemPropGeneral.FillProperties()
        ElseIf ocxPropTab.SelectedTab Is tbpItem AndAlso Not ctlPropertyTableForm Is Nothing Then
            ctlPropertyTableForm.FillPropGrid()
        End If
    End Sub

    Private Sub WADpnlItemPropertiesPane_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If Me.Disposing Or  Me.IsDisposed Then Exit Sub
        RaiseEvent WindowFocusChanged()

    End Sub
End Class
