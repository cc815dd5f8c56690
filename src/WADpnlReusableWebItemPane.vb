' Implements a dockable pane that lists every reusable web library item in a tree, shows a
' description for the selected item, and offers a context menu, keyboard menu and drag-and-drop to
' work with it. The tree is filled from the web library item factory, and the pane listens to that
' factory's delete, update and open events to keep the nodes in step. Each item node uses the
' item's technical name as its key, so all lookups between node and item go through that name.
' Menu actions are thin wrappers that pass the selected item to the web library item controller. A
' shared cache of drag data objects, keyed by technical name, is rebuilt for an item each time its
' node is added or refreshed, so a drag can reuse a prepared object.
Option Explicit On

Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects
Imports System.Xml

Public Class WADpnlReusableWebItemPane
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl
    Implements com.sap.bi.et.wad.wadconst.IWADPane

    Private i As Integer

    ''' <summary>
    ''' Shared by all instances of the pane and handed to the tree in the constructor, so every pane
    ''' creates its nodes through the same factory; the casts to the node type elsewhere depend on
    ''' this.
    ''' </summary>
    Private Shared psNodeFactory As XSAPC1TreeNodeFactory = New XSAPC1TreeNodeFactory

    Public Event WindowStateChanged()

    Public Event WindowFocusChanged()

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Must follow InitializeComponent, because the tree control only exists after the designer
        ' code has run.
        ocxLibraryItemTree.NodeFactory = psNodeFactory
    End Sub

    Const gcTabStandard As Short = 0
    Const gcTabLibrary As Short = 1

    ''' <summary>
    ''' Key of the placeholder node that is shown in place of items when the library is empty; the
    ''' drag and double-click handlers test for this key so they can ignore that node.
    ''' </summary>
    Const gcStdItemsRootKey As String = "STD_ITEMS_ROOT_KEY"
    Const gcLibItemsOpenKey As String = "LIB_ITEMS_OPEN_KEY"

    ''' <summary>
    ''' While False, each item node takes its icon from the renderer's metadata instead of a fixed
    ''' index 0.
    ''' </summary>
    Const gcUseCustomImages As Boolean = False


#Region "menu"
    ''' <summary>
    ''' Loading the control runs the full set-up once: texts, factory event subscriptions, tree
    ''' columns, and then the first fill of the tree.
    ''' </summary>
    Private Sub wdbwebItemTree_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()
    End Sub

#End Region

#Region "Private functions"


    Private gShowDescription As Boolean
    Private gWizardMode As Boolean

    Public WriteOnly Property WizardMode() As Boolean
        Set(ByVal Value As Boolean)
            gWizardMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the item's display text, then a blank line, then its renderer description. The node
    ''' key is treated as the technical name; if no item has that key, for example the placeholder
    ''' node, the box is cleared.
    ''' </summary>
    Private Sub DisplayDescription(ByVal iTab As Int32, ByVal iNode As BExTree.IBExTreeNode)

        If iNode Is Nothing Then Exit Sub

        Dim selNode As XSAPC1TreeNode

        With Me.rtfDescription
            selNode = XSAPC1TreeSimple.ToSAPNode(iNode)

            Dim webItem As WebLibItem = WebLibItemFactory.FindWebLibItemByTechName(selNode.Key)
            If webItem Is Nothing Then
                .Text = ""
            Else
                Dim sDescription As String = webItem.RendDescr
                .Text = com.sap.bi.et.common.BExTextServices.DisplayText(webItem.TechName, webItem.Text) & vbCrLf & vbCrLf & sDescription
            End If
        End With


    End Sub

    ''' <summary>
    ''' True only for items whose renderer is the map layer class; any other renderer gives False.
    ''' </summary>
    Private Function DisableItem(ByVal iItem As WebLibItem) As Boolean

        If iItem.Renderer = "CL_RSR_WWW_ITEM_MAPLAYER" Then
            Return True
        End If
        Return False
    End Function


    ''' <summary>
    '''  Initialisation of the web item pane
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()

        '-- Global Initializations
        InitTexts()
        '-- Treeview specific
        RegisterFactoryEvents()
        InitItemTreeStructure()
        ' Must come after the columns are added, because the rebuild writes into the "Text" column
        ' of each node.
        InitLibItemTab()

    End Sub

    Private Sub InitTexts()

        ' Applies the shared dialog set-up to this control and its children before the menu
        ' captions below are set.
        common.BExGlobal.InitDialog(Me, Controls, True, True, Nothing, Nothing)

        ' Each caption is looked up by text key, and the second argument is the text used when no
        ' translated text is found.
        mnuItemEdit.Text = WADR3Text.WADText("A24", "Edit Web Item")
        mnuItemOpen.Text = WADR3Text.WADText("081", "Open Web Item")
        mnuItemClose.Text = WADR3Text.WADText("082", "Close Web Item")
        mnuItemDelete.Text = WADR3Text.WADText("A25", "Delete Web Item")
        mnuItemDocs.Text = WADR3Text.R3Text("ID_DLG_MNU_DOCUMENTATION", "Documents")
        mnuItemPublish.Text = WADR3Text.WADText("096", "Publish Web Item into role")
        mnuItemRename.Text = WADR3Text.R3Text("ID_WP_TITLE_CHANGE_DESC", "Change description")
        mnuItemSetProps.Text = WADR3Text.R3Text("ID_WP_MNU_ITEM_SETPROPS", "Set properties for current template")

    End Sub

    Private Sub InitItemTreeStructure()
        Me.ocxLibraryItemTree.Columns.Add("TECHNAME")
        Me.ocxLibraryItemTree.Columns.Add("Text")


        With Me.ocxLibraryItemTree
            .Top = 0
            .Left = 0
            ' Hides the highlight of the selected node, so a right click that changes the
            ' selection does not cause a visible jump.
            .HideSelection()
        End With

    End Sub

    Private Function SelectedNode() As XSAPC1TreeNode
        Dim iItem As XSAPC1TreeNode = ocxLibraryItemTree.SelectedNode
        Return iItem

    End Function

    ''' <summary>
    ''' True when the selected node has object type "IL"; with no selection it gives False.
    ''' </summary>
    Private Function IsLibrarySelected() As Boolean
        Dim node As XSAPC1TreeNode = SelectedNode()
        If node Is Nothing Then
            Return False
        End If
        Return node.ObjType = "IL"

    End Function

    ''' <summary>
    ''' Item nodes get the object type "IT" when UpdateItem creates them, so this is False for the
    ''' placeholder node and for an empty selection.
    ''' </summary>
    Private Function IsLibItemSelected() As Boolean
        Dim iNode As XSAPC1TreeNode = SelectedNode()
        If iNode Is Nothing Then
            Return False
        End If

        Return XSAPC1TreeSimple.ToSAPNode(iNode).ObjType = "IT"
    End Function

    ''' <summary>
    ''' Subscribes to the factory's shared events, so the tree follows deletes, edits and opens
    ''' started from any part of the application, not only from this pane.
    ''' </summary>
    Private Sub RegisterFactoryEvents()
        AddHandler WebLibItemFactory.BeforeLibItemDelete, New WebLibItemFactory.BeforeLibItemDeleteEventHandler(AddressOf WTF_BeforeWebItemDelete)
        AddHandler WebLibItemFactory.AfterLibItemDelete, New WebLibItemFactory.AfterLibItemDeleteEventHandler(AddressOf WTF_AfterWebLibItemDelete)
        AddHandler WebLibItemFactory.UpdateLibItem, New WebLibItemFactory.UpdateLibItemEventHandler(AddressOf WTF_UpdateWebLibItem)
        AddHandler WebLibItemFactory.AfterLibItemOpen, New WebLibItemFactory.AfterLibItemOpenEventHandler(AddressOf WTF_AfterWebLibItemOpened)

    End Sub

    ''' <summary>
    ''' Runs before the factory removes the item. The node is found by technical name and taken out
    ''' of the tree; nothing happens when no node has that key.
    ''' </summary>
    Private Sub WTF_BeforeWebItemDelete(ByVal iLibrary As WebLibItem)
        If iLibrary Is Nothing Then
            Exit Sub
        End If

        Dim lBItemNode As BExTree.IBExTreeNode
        With ocxLibraryItemTree
            If .isKey(iLibrary.TechName) Then
                lBItemNode = .GetNodeByKey(iLibrary.TechName)
            End If
        End With
        If lBItemNode Is Nothing Then Exit Sub
        lBItemNode.Remove()
    End Sub

    ''' <summary>
    ''' After a delete the item count may have dropped to zero, so the placeholder node is added or
    ''' removed to match.
    ''' </summary>
    Private Sub WTF_AfterWebLibItemDelete(ByVal iLibraryKey As String)
        UpdateContextMenuNode()

    End Sub

    ''' <summary>
    ''' A technical name that is not yet in the tree leads to a full rebuild, which adds the new
    ''' node. A name that is already there updates only the matching top-level node in place.
    ''' </summary>
    Private Sub WTF_UpdateWebLibItem(ByVal iWebLibItem As WebLibItem)

        If iWebLibItem Is Nothing Then
            Exit Sub
        End If
        With ocxLibraryItemTree
            If Not .isKey(iWebLibItem.TechName) Then
                RebuildTree()
                Exit Sub
            End If
            Dim lItemNode As BExTree.IBExTreeNode

            For Each lItemNode In .Nodes
                If lItemNode.Key = iWebLibItem.TechName Then
                    RefreshNode(lItemNode, iWebLibItem)
                    Exit Sub
                End If
            Next
        End With
    End Sub


    ''' <summary>
    ''' Writes the same display text both to the node label and to its "Text" column, then selects
    ''' the node so it becomes the current item.
    ''' </summary>
    Private Sub RefreshNode(ByVal iItemNode As BExTree.IBExTreeNode, ByVal iWebLibItem As WebLibItem)
        '-- Set Text
        iItemNode.Text = common.BExTextServices.DisplayText(iWebLibItem.TechName, iWebLibItem.Text)
        iItemNode.Items("Text").Text = common.BExTextServices.DisplayText(iWebLibItem.TechName, iWebLibItem.Text)

        '-- Set active node as selected
        iItemNode.Selected = True
    End Sub

    Private Sub WTF_UpdateLibrary(ByVal iLibrary As WebLibItem)
        WTF_UpdateWebLibItem(iLibrary)

    End Sub
    ''' <summary>
    ''' The placeholder is adjusted first, because opening the first item means the placeholder has
    ''' to go before the item node is added or refreshed.
    ''' </summary>
    Private Sub WTF_AfterWebLibItemOpened(ByVal iLibrary As WebLibItem)
        UpdateContextMenuNode()
        WTF_UpdateWebLibItem(iLibrary)

    End Sub

#Region "Weblibitem Menu"

    ''' <summary>
    ''' Opening this menu entry runs its click handler, so both paths go through the same
    ''' blocked-state check.
    ''' </summary>
    Public Sub mnuItemDelete_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemDelete.Popup
        mnuItemDelete_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuItemDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemDelete.Click
        ' While the application reports a blocked state, every menu action and tree handler
        ' returns at once and does nothing.
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Delete Item'")
        DoDeleteWebLibItem()

    End Sub

    Public Sub mnuItemDocs_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemDocs.Popup
        mnuItemDocs_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuItemDocs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemDocs.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Item docs'")
        DoDisplayItemDocs()

    End Sub

    Public Sub mnuItemEdit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemEdit.Popup
        mnuItemEdit_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuItemEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemEdit.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Edit Item'")
        DoEditItem()

    End Sub

    Public Sub mnuItemSetProps_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemSetProps.Popup
        mnuItemSetProps_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuItemSetProps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemSetProps.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Set Template properties'")
        DoSetTemplateProperties()

    End Sub

    Public Sub mnuItemClose_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemClose.Popup
        mnuItemClose_Click(eventSender, eventArgs)
    End Sub

    Public Sub mnuItemClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemClose.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Close WebLibItem'")
        DoCloseWebLibItem()

    End Sub

    Public Sub mnuItemOpen_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemOpen.Popup
        mnuItemOpen_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuItemOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemOpen.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Open Library'")
        DoOpenWebLibItem()

    End Sub

    Public Sub mnuItemPublish_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemPublish.Popup
        mnuItemPublish_Click(eventSender, eventArgs)
    End Sub
    Public Sub mnuItemPublish_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemPublish.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Publish WebLibItem'")
        DoPublishWebLibItem()

    End Sub

    Public Sub mnuItemRename_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemRename.Popup
        mnuItemRename_Click(eventSender, eventArgs)
    End Sub


    Public Sub mnuItemRename_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuItemRename.Click
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        BExTrace.TraceLog("User selected menu 'Change Library Description'")
        DoRenameWebLibItem()

    End Sub

    '-- MouseDown for Popup (Right Mouse Btn)
    Private Sub ocxLibraryItemTree_MouseDown(ByVal Sender As Object, ByVal iArgs As System.Windows.Forms.MouseEventArgs) Handles ocxLibraryItemTree.MouseDown
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        ' The node under the pointer is selected before the menu is built, so the menu state and
        ' the action both refer to that node; a click on empty space leaves no selection, and the
        ' item actions are then disabled.
        If iArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            ''-- Get Item which is on right mouse position (very precise) and Select this
            ocxLibraryItemTree.SelectedNode = ocxLibraryItemTree.GetNodeAt(New System.Drawing.Point(iArgs.X, iArgs.Y))

            Me.UpdateItemMenus()

            Me.mnuItem.Show(ocxLibraryItemTree, New System.Drawing.Point(iArgs.X, iArgs.Y))

        End If

    End Sub
    '-- NodeDblClick for Treeview
    Private Sub ocxItemTree_NodeDblClick(ByRef Index As Short, ByVal Node As XSAPC1TreeNode)
        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        ' Only a double click with the first button on the placeholder node opens a library item.
        If Index = 1 Then             '-- only Button1 is allowed
            If Node.Key = gcLibItemsOpenKey Then     '-- Library Node is selected

                DoOpenWebLibItem()

            End If

        End If
    End Sub

#End Region

#Region "All from LibItems"

    ''' <summary>
    ''' Looks the item up by the node's Techname field. For item nodes this equals the key, because
    ''' UpdateItem sets both from the same technical name.
    ''' </summary>
    Private Function SelectedWebLibItem() As WebLibItem
        Dim iNode As XSAPC1TreeNode = SelectedNode()
        If iNode Is Nothing Then
            Return Nothing
        End If
        Return WebLibItemFactory.FindWebLibItemByTechName(iNode.Techname)
    End Function

    Private Sub DoOpenWebLibItem()
        WADWebLibItemController.DoOpenWebLibItem()

        Dim lWebLibItem As WebLibItem
        If Not lWebLibItem Is Nothing Then
            UpdateItem(lWebLibItem)
        End If

    End Sub

    Private Sub DoPublishWebLibItem()
        Dim lWebLibItem As WebLibItem = Me.SelectedWebLibItem()

        WADWebLibItemController.DoPublishWebLibItem(lWebLibItem)

    End Sub

    Private Sub DoRenameWebLibItem()
        WADWebLibItemController.DoRenameWebLibItem(Me.SelectedWebLibItem())

    End Sub

    Private Sub DoSetTemplateProperties()

    End Sub

    Private Sub DoDeleteWebLibItem()
        Dim iWebLibItem As WebLibItem = Me.SelectedWebLibItem()
        WADWebLibItemController.DoDeleteWebLibItem(iWebLibItem)

    End Sub

    Private Sub DoCloseWebLibItem()
        WADWebLibItemController.DoCloseWebLibItem(SelectedWebLibItem())
    End Sub

    Private Sub DoDisplayItemDocs()

        WADWebLibItemController.DoDisplayItemDocs(SelectedWebLibItem())
    End Sub

    ''' <summary>
    ''' The controller returns a copy of the edited item, or Nothing when there is no result; only a
    ''' copy is written back into the tree, which also rebuilds its cached drag object.
    ''' </summary>
    Private Sub DoEditItem()
        Dim lLibItem As WebLibItem = SelectedLibItem()
        If lLibItem Is Nothing Then Exit Sub

        Dim lLibItemCopy As WebLibItem = WADWebLibItemController.DoEditItem(lLibItem)
        If Not lLibItemCopy Is Nothing Then


            UpdateItem(lLibItemCopy)
        End If
    End Sub

    ''' <summary>
    ''' Builds the drag payload for an item node. The placeholder node, names with no item behind
    ''' them, and items whose XML node the factory rejects cannot be dragged.
    ''' </summary>
    Private Sub ocxLibraryItemTree_DragSourceFill(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ocxLibraryItemTree.ItemDrag

        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        Dim lNode As XSAPC1TreeNode = e.Item
        If lNode.Key = gcLibItemsOpenKey Then

            Exit Sub
        End If
        Dim iLibraryItem As WebLibItem
        iLibraryItem = WebLibItemFactory.FindWebLibItemByTechName(lNode.Techname)
        If iLibraryItem Is Nothing Then Exit Sub
        If Not WebLibItemFactory.isValidWebLibItemType(iLibraryItem.pNode) Then Exit Sub



        appl.Log.Push("User drags Library Item '" & iLibraryItem.TechName & "'")
        Dim lDataObject As System.Windows.Forms.DataObject
        Dim isClipboardSet As Boolean


        lDataObject = New System.Windows.Forms.DataObject()
        ' Takes the prepared object from the shared cache, which UpdateItem filled beforehand; the
        ' same object is also put on the system clipboard.
        lDataObject = sCBCache.GetDataObjSafe(iLibraryItem)
        isClipboardSet = WADServices.WADsClipBoardGeneration.SystemServices.SetClipboard(lDataObject)

        'keep the grey rectangle on UI
        ocxLibraryItemTree.DoDragDrop(lDataObject, Windows.Forms.DragDropEffects.Copy Or Windows.Forms.DragDropEffects.Move)


        WADBackend.WADBackendUIServices.DnDObject = iLibraryItem
    End Sub

    Private Sub ocxLibraryItemTree_AfterSelect(ByVal iSender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ocxLibraryItemTree.AfterSelect

        If appl.State.isBlocked(False) Then
            Exit Sub
        End If

        DisplayDescription(gcTabStandard, e.Node)

    End Sub

    ''' <summary>
    ''' The shared small image list must be assigned before nodes are added, because nodes refer to
    ''' images by index.
    ''' </summary>
    Private Sub InitLibItemTab()

        '-- Add Images to root nodes
        ocxLibraryItemTree.ImageList = BExSharedImageList.SmallImageList
        ocxLibraryItemTree.ClearButHeader()

        Me.RebuildTree()

    End Sub


    ''' <summary>
    ''' Clears every node except the header, then adds one node per library item. When the factory
    ''' returns Nothing or an empty list, only the placeholder node is shown.
    ''' </summary>
    Private Sub RebuildTree()
        ocxLibraryItemTree.ClearButHeader()
        Dim iWebLibItems As IList = WebLibItemFactory.getAllLibItems
        If Not iWebLibItems Is Nothing AndAlso iWebLibItems.Count <> 0 Then
            Dim webItem As WebLibItem
            For Each webItem In iWebLibItems
                UpdateItem(webItem)
            Next
        Else
            AddContextMenuNode()
        End If

    End Sub

    ''' <summary>
    ''' When the placeholder already exists it is just expanded, so calling this again never adds a
    ''' second node with the same key.
    ''' </summary>
    Private Sub AddContextMenuNode()

        With ocxLibraryItemTree
            If .isKey(gcLibItemsOpenKey) Then
                Dim lNode As BExTree.IBExTreeNode = .GetNodeByKey(gcLibItemsOpenKey)
                lNode.Expanded = True
            Else
                Dim lText As String = Communication.BExTextPool.R3Text("ID_WP_LIB_ITEMS_OPEN", "<Context menu>")
                ' Fixed image index of the placeholder icon in the shared image list.
                Dim iWebLibViewAllItemsImageIndex As Integer = 545
                .NodesAddEx(Nothing, BExTree.BExTreeConst.TreeAddType.NODE_LAST, gcLibItemsOpenKey, lText, iWebLibViewAllItemsImageIndex, _
                                            iWebLibViewAllItemsImageIndex, BExTree.BExTreeConst.TreeNodeType.BLS_NODE)

            End If
        End With
    End Sub

    ''' <summary>
    ''' Does nothing when the placeholder is missing, so it can be called safely whether or not the
    ''' node is there.
    ''' </summary>
    Private Sub RemoveContextMenuNode()

        With ocxLibraryItemTree
            If Not .isKey(gcLibItemsOpenKey) Then Exit Sub
            Dim lNode As BExTree.IBExTreeNode = .GetNodeByKey(gcLibItemsOpenKey)
            lNode.Expanded = True
            lNode.Remove()
        End With

    End Sub

    ''' <summary>
    ''' Keeps the rule that the placeholder is shown only while the factory holds no library items.
    ''' </summary>
    Private Sub UpdateContextMenuNode()
        If WebLibItemFactory.getAllLibItems.Count > 0 Then
            Me.RemoveContextMenuNode()
        Else
            Me.AddContextMenuNode()
        End If

    End Sub

    ''' <summary>
    ''' Adds the item's node when its key is missing, or reuses the existing node, then rebuilds the
    ''' item's cached drag object and refreshes the node text. Calling it twice for the same item
    ''' therefore only refreshes and never creates a duplicate.
    ''' </summary>
    Private Sub UpdateItem(ByVal iWebLibItem As WebLibItem)
        If iWebLibItem Is Nothing Then
            Exit Sub
        End If

        Dim lItemNode As BExTree.IBExTreeNode

        With ocxLibraryItemTree
            If .isKey(iWebLibItem.TechName) Then lItemNode = .GetTNodeByKey(iWebLibItem.TechName)
            If lItemNode Is Nothing Then
                '-- when new node is added add to star node
                With iWebLibItem
                    Dim iTechName As String = .TechName
                    Dim iText As String

                    iText = com.sap.bi.et.common.BExTextServices.DisplayText(.TechName, .Text)


                    Dim lNodeIndex As Integer
                    If gcUseCustomImages Then
                        lNodeIndex = 0
                    Else
                        lNodeIndex = WADServices.WADsMDItemMetaDataParameter.MDITEMIconIndex(.Renderer)
                    End If


                    ' New nodes are placed in sorted order by their display text, with the
                    ' technical name as key.
                    lItemNode = ocxLibraryItemTree.NodesAddEx(Nothing, BExTree.BExTreeConst.TreeAddType.NODE_SORT_TEXT, iTechName, iText, lNodeIndex, _
                                                lNodeIndex, BExTree.BExTreeConst.TreeNodeType.BLS_NODE)

                    '-- save special data in node 
                    XSAPC1TreeSimple.ToSAPNode(lItemNode).Techname = iWebLibItem.TechName
                    XSAPC1TreeSimple.ToSAPNode(lItemNode).IID = iWebLibItem.TechName
                    ' The type "IT" is what IsLibItemSelected checks for, so the item menus only
                    ' count nodes that were created here.
                    XSAPC1TreeSimple.ToSAPNode(lItemNode).ObjType = "IT"
                End With

            End If

        End With

        ' Any change of the item can alter its type or size parameters, so the cached drag object
        ' is thrown away and built again at once.
        sCBCache.Invalidate(iWebLibItem)

        Me.RefreshNode(lItemNode, iWebLibItem)

    End Sub

    ''' <summary>
    ''' Public lookup for a wizard. It gives the item behind the selected node's key, and Nothing
    ''' when no node is selected.
    ''' </summary>
    Public Function Wizard_Selected_Item() As WebLibItem
        Dim iNode As XSAPC1TreeNode = SelectedNode()
        If Not iNode Is Nothing Then
            Return WebLibItemFactory.FindWebLibItemByTechName(iNode.Key)
        End If
    End Function

    Private Function SelectedLibItem() As WebLibItem
        Dim iNode As XSAPC1TreeNode = SelectedNode()
        If iNode Is Nothing Then
            Return Nothing
        End If

        Dim lItemTechName As String = iNode.Techname
        Return WebLibItemFactory.FindWebLibItemByTechName(iNode.Key)

    End Function


#End Region

#End Region

#Region " Set Properties for Menu Element "
    ''' <summary>
    ''' Resets the library-related entries to hidden and then shows delete, close and the separator
    ''' only when a node of type "IL" is selected.
    ''' </summary>
    Private Sub UpdateLibraryMenus()

        mnuItemDelete.Visible = False
        mnuItemClose.Visible = False
        mnuItemSep2.Visible = False

        mnuItemPublish.Visible = False
        mnuItemRename.Visible = False
        mnuItemDocs.Visible = False

        If IsLibrarySelected() Then
            mnuItemDelete.Visible = True
            mnuItemClose.Visible = True
            mnuItemSep2.Visible = True
            mnuItemPublish.Visible = False
            mnuItemSep3.Visible = False

            mnuItemRename.Visible = False

            If WADBackend.WADBackendServices.DocumentationEnabled Then
                mnuItemDocs.Visible = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the menu state on every right click or menu key. Open stays visible, while close,
    ''' delete and edit are enabled only when an item node with a matching item is selected. When
    ''' the item lookup fails, the method returns before the enable flags are set.
    ''' </summary>
    Private Sub UpdateItemMenus()

        Dim lSelItem As WebLibItem
        'bEnable shows whether anything is selected on the tree at all
        Dim bEnable As Boolean = False

        ' always visible
        mnuItemOpen.Visible = True
        mnuItemSep1.Visible = True
        mnuItemSetProps.Visible = False
        mnuItemDocs.Visible = False

        If IsLibItemSelected() Then
            lSelItem = SelectedLibItem()
            If lSelItem Is Nothing Then
                Exit Sub
            End If
            ' Only items whose render type is the template-properties class show the Set
            ' properties entry and its separator.
            If lSelItem.RendType = "CL_RSR_WWW_TEMPLATE_PROPERTIES" Then
                mnuItemSep3.Visible = True
                mnuItemSetProps.Visible = True
            End If

            If com.sap.bi.et.wad.WADBackend.WADBackendServices.DocumentationEnabled Then
                'Documentation no longer supported, will be replaced xml based documentation. 
                mnuItemDocs.Visible = False
            End If
            bEnable = True
        Else
            bEnable = False
        End If

        mnuItemClose.Enabled = bEnable
        mnuItemDelete.Enabled = bEnable

        '-- No documentation for WebLibItem
        mnuItemDocs.Visible = False

        mnuItemPublish.Visible = False
        ' The separator follows the Set properties entry, so it appears only when that entry is
        ' shown.
        mnuItemSep3.Visible = mnuItemSetProps.Visible

        mnuItemPublish.Visible = False

        mnuItemRename.Visible = False

        mnuItemEdit.Enabled = bEnable

    End Sub

#End Region

#Region " Interface IBisPPane "

    ''' <summary>
    ''' Every assignment raises WindowStateChanged, even when the value stays the same.
    ''' </summary>
    Public Property UserVisible() As Boolean Implements com.sap.bi.et.wad.wadconst.IWADPane.UserVisible
        Get
            Return mUserVisible
        End Get
        Set(ByVal Value As Boolean)
            mUserVisible = Value
            RaiseEvent WindowStateChanged()
        End Set
    End Property

    Private mUserVisible As Boolean


    Private Event IntendedFutureVisibilityChanged As com.sap.bi.et.wad.wadconst.IWADPane.IntendedVisibilityChangedEventHandler Implements com.sap.bi.et.wad.wadconst.IWADPane.IntendedVisibilityChanged


    Public Property IntendedFutureVisibility() As Boolean Implements com.sap.bi.et.wad.wadconst.IWADPane.IntendedFutureVisibility
        Get
            Return mIntendedFutureVisibility
        End Get
        Set(ByVal Value As Boolean)
            ' The change event fires only when the value actually changes, so setting the same
            ' value twice raises it once.
            If Value <> Me.mIntendedFutureVisibility Then
                mIntendedFutureVisibility = Value
                RaiseEvent IntendedFutureVisibilityChanged(mIntendedFutureVisibility)
            End If
        End Set
    End Property

    Private mIntendedFutureVisibility As Boolean
#End Region

    ''' <summary>
    ''' Together with the UserVisible setter, this means both a user change and a real visibility
    ''' change report a window state change to listeners.
    ''' </summary>
    Private Sub WADpnlReusableWebItemPane_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        RaiseEvent WindowStateChanged()

    End Sub

    ''' <summary>
    ''' Gaining focus and losing focus raise the same event; listeners have to query the focus state
    ''' themselves.
    ''' </summary>
    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        RaiseEvent WindowFocusChanged()
    End Sub

    Private Sub MeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        RaiseEvent WindowFocusChanged()
    End Sub

    Private Sub ocxLibraryItemTree_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ocxLibraryItemTree.KeyDown

        ' Space, Return and the Applications key open the item menu from the keyboard at the
        ' tree's top-left corner, using the same menu set-up as a right click.
        If GlobalConst.KeyShortCuts.cSpace.isKey(e) OrElse GlobalConst.KeyShortCuts.cReturn.isKey(e) OrElse GlobalConst.KeyShortCuts.cApplications.isKey(e) Then

            If True OrElse IsLibItemSelected() Then

                Me.UpdateItemMenus()

                Me.mnuItem.Show(Me.ocxLibraryItemTree, New System.Drawing.Point())
            End If
        End If
    End Sub

    'static clipboard cache for speed purposes
    Private Shared sCBCache As ClipBoardCacheItem = New ClipBoardCacheItem
    ''' <summary>
    ''' Cache of drag data objects keyed by technical name, shared by all panes, so an item's
    ''' payload is built once and reused until Invalidate is called.
    ''' </summary>
    Private Class ClipBoardCacheItem
        Private mDataObjDic As Hashtable
        Public Sub New()
            mDataObjDic = New Hashtable
        End Sub

        'creates a dataobj if it doesn't exist yet
        'and adds this to the cache
        'item will be created even for empty web items, the code copes with that...
        Friend Function GetDataObjSafe(ByVal iWebLibItem As WebLibItem) As System.Windows.Forms.DataObject
            ' A cached object is returned as it is; a new one is built only on a miss.
            If mDataObjDic.ContainsKey(iWebLibItem.TechName) Then
                Return CType(mDataObjDic(iWebLibItem.TechName), System.Windows.Forms.DataObject)
            End If

            Dim InsertXML As com.sap.bi.et.common.BExXMLServices.BExXMLDoc = New common.BExXMLServices.BExXMLDoc()
            ' The payload is a single item element whose type comes from the item's XML node, with
            ' the technical name in the "webitem" attribute.
            InsertXML.LoadXml("<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp""/>")

            InsertXML.DocumentElement.SetAttribute("type", iWebLibItem.pNode.GetAttribute("type"))
            InsertXML.DocumentElement.SetAttribute("name", "??")

            InsertXML.DocumentElement.SetAttribute("webitem", iWebLibItem.TechName)

            Dim txt_width As Integer = DetermineRealParameterValueInt(iWebLibItem, "WIDTH")
            ' A missing parameter (-999), zero or a negative size falls back to 300. For example,
            ' no WIDTH gives 300, "0" gives 300 and "450" gives 450. A value that cannot be parsed
            ' leaves 0, which also becomes 300.
            If txt_width = -999 Or txt_width <= 0 Then txt_width = 300

            Dim txt_height As Integer = DetermineRealParameterValueInt(iWebLibItem, "HEIGHT")
            If txt_height = -999 Or txt_height <= 0 Then txt_height = 300

            InsertXML.DocumentElement.SetAttribute("designwidth", txt_width.ToString)
            InsertXML.DocumentElement.SetAttribute("designheight", txt_height.ToString)

            Dim iXMLString As String = InsertXML.DocumentElement.OuterXml

            '-- get data object (for X and D typed)
            Dim dObj As System.Windows.Forms.DataObject
            ' The XML string, the preview image for the item type, and the chosen width and height
            ' make up the clipboard and drag object for the item type.
            dObj = WADServices.WADsClipBoardGeneration.GetDataObject(iXMLString, WADServices.WADsClipBoardGeneration.EnumCBTypes.eCBType_Item, _
                                          wadconst.Resources.WADImages.WADMDItemPreviewPath(iWebLibItem.pNode.GetAttribute("type")), txt_width, txt_height)
            ' The containment check above keeps this Add from running for a key that is already in
            ' the cache.
            mDataObjDic.Add(iWebLibItem.TechName, dObj)
            Return dObj

        End Function

        'invalidates one item in the cache and pre-caches the leading data object
        Friend Sub Invalidate(ByVal iWebLibItem As WebLibItem)
            ' Removing and then building again means the next drag sees the item's current type
            ' and size, not the values from before an edit.
            If mDataObjDic.ContainsKey(iWebLibItem.TechName) Then
                mDataObjDic.Remove(iWebLibItem.TechName)
            End If
            GetDataObjSafe(iWebLibItem)
        End Sub

        ''' <summary>
        ''' Turns the parameter text into a number. A missing parameter gives -999, and a parse
        ''' failure is logged and leaves 0; callers treat both as no usable size.
        ''' </summary>
        Private Function DetermineRealParameterValueInt(ByVal iLibraryItem As WebLibItem, ByVal iParamName As String) As Int32
            Dim par_value As Int32
            Dim width As Integer = 0
            Try
                Dim str_value As String = Nothing
                str_value = DetermineRealParameterValue(iLibraryItem, iParamName)
                If Not str_value Is Nothing Then
                    par_value = Int32.Parse(str_value)
                Else
                    par_value = -999
                End If
            Catch exc As System.Exception
                common.appl.Log.Debug.Exception(exc, Nothing)
            End Try
            Return par_value
        End Function


        ''' <summary>
        ''' The value starts from the item type's default tree and is then overridden by the item's
        ''' own parameter. For example, a default WIDTH of 300 and an item WIDTH of 500 give "500".
        ''' With neither present the result is Nothing, and Nothing is also returned when the type
        ''' has no metadata.
        ''' </summary>
        Private Function DetermineRealParameterValue(ByVal iLibraryItem As WebLibItem, ByVal iParamName As String) As String

            Dim mdItem As WADServices.WADsMDItemMetaDataParameter.MDItem = WADServices.WADsMDItemMetaDataParameter.GetMDItem(iLibraryItem.pNode.GetAttribute("type"))
            If mdItem Is Nothing Then
                '-- If no type is set (no data type was set)
                common.appl.Log.Trace.Fail("no item with type", "")
                Return Nothing
            End If
            Dim refNode As XmlElement = Nothing
            Dim objNode As XmlElement = Nothing
            Try
                ' Because the path starts with //, the search covers the whole document that owns
                ' the default tree, and the first matching parameter is used.
                refNode = mdItem.getDefaultTree.SelectSingleNode("//bi:param[@name='" & iParamName & "']", WADConst.BINamespaceManager.xmlnsmgr)
            Catch exc As Exception
                '-- Ignore Exceptions here because this function can not validate the xpath
            End Try

            Try
                objNode = iLibraryItem.pNode.SelectSingleNode("//bi:param[@name='" & iParamName & "']", WADConst.BINamespaceManager.xmlnsmgr)
            Catch exc As Exception
                '-- Ignore Exceptions here because this function can not validate the xpath
            End Try

            '-- Determine value for a parameter name based on the fact that param is set or not
            Dim ivalue As String = Nothing
            If Not refNode Is Nothing Then
                ivalue = refNode.GetAttribute("value")
            End If
            ' Checked last, so a parameter set on the item itself always wins over the type's
            ' default.
            If Not objNode Is Nothing Then
                ivalue = objNode.GetAttribute("value")
            End If

            Return ivalue
        End Function

    End Class
End Class
