' Lists the template's item, data provider and command elements in a list view. Three check boxes
' filter the kinds shown and a combo box picks the order, and all four settings are saved in the
' registry. UpdateView rebuilds the list from the template XML through the two AddItems overloads,
' and it runs again after every filter change, drop and template add, remove or rename event, with
' a flag blocking nested rebuilds. The selected row, kept in mSelectedMItem, drives the delete
' button, edit dialogs, help, context menu and the copy, cut, paste and delete handlers hooked to
' a shared keyboard-menu echo at load. Dragging out passes the element's XML; drops and pastes
' parse text, settle name clashes and inject the result into the template.
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.common.appl


	''' <summary>
	''' Displays a deatails view of the MItems and allows to drag drop,
	''' cut copy paste, rename, delete and edit MItems
	''' </summary>
	''' <remarks></remarks>
Public Class WADctlEditViewTabularView

    Public Sub New()
        ' The MouseDown handler is attached here with AddHandler instead of a Handles clause, so
        ' each press on the list reaches ListDragSource_MouseDown and records where a possible
        ' drag began.
        MyBase.New()
        InitializeComponent()
        AddHandler lsvMItems.MouseDown, AddressOf ListDragSource_MouseDown
    End Sub

	Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
         
	End Sub
    ''' <summary>
    ''' A forced refresh of the view. Must noramlly executed things. 
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub RefreshViewForced()
        ' Goes straight to the full rebuild; if a rebuild is already running, the guard in
        ' UpdateView makes this call return without doing anything.
        UpdateView()
    End Sub
    ''' <summary>
    ''' An actual obtain representation, delayed or not is not called 
    ''' but remains here for compatability with other controls.
    ''' Idea NOT to put the heavy long runtime code here but into 
    ''' UpdateView.
    ''' </summary>
    ''' <param name="iValidAcceptedXML"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ObtainRepresentationAT(ByVal iValidAcceptedXML As Boolean) As Boolean
        ' Reports success without doing any work; the list is built in UpdateView instead.
        Return True 'not used
    End Function
    ''' <summary>
    ''' Not to be called directly
    ''' </summary>
    ''' <remarks>This is bad but it helps in preformance improvements</remarks>
    Public Sub UpdateView()
        ' Changing a check box below raises CheckedChanged, whose handler calls UpdateView again;
        ' the flag makes those nested calls return at once instead of rebuilding twice.
        If mRunningUpdate Then
            Exit Sub 'don't do anything here
        End If
        mRunningUpdate = True
        If Not chkCommands.Checked AndAlso Not chkItems.Checked AndAlso Not chkDataProviders.Checked Then
            ' With all three filters off, the flag is cleared before chkItems is ticked. The
            ' CheckedChanged handler then calls UpdateView, which passes the guard and does the
            ' real rebuild with items shown. During Load, that handler does nothing yet.
            mRunningUpdate = False
            chkItems.Checked = True
            Exit Sub
        End If
        ' Both image lists are set to the same small list, so the large icon layout also shows the
        ' small images.
        lsvMItems.LargeImageList = com.sap.bi.et.common.BExSharedImageList.SmallImageList
        lsvMItems.SmallImageList = com.sap.bi.et.common.BExSharedImageList.SmallImageList

        ' BeginUpdate and EndUpdate hold back repainting while the rows are cleared and added
        ' again, so the list draws once at the end.
        lsvMItems.BeginUpdate()
        lsvMItems.Items.Clear()
        ' The indices follow the three combo entries added in Load. 0 (grouped) adds every data
        ' provider, then every item, then every command, as separate blocks. 1 lists all kinds in
        ' document order. 2 is handled inside AddItems as the hierarchical tree.
        If cmbOrder.SelectedIndex > 0 Then
            AddItems(EnumMItemType.ALL)
        Else
            AddItems(EnumMItemType.DATAPROVIDER)
            AddItems(EnumMItemType.ITEM)
            AddItems(EnumMItemType.COMMAND)
        End If
        lsvMItems.EndUpdate()
        lsvMItems.Refresh()
        Dim lItem As WADItemListViewItem
        Try
            ' After the rebuild, the first row whose TypeName is "TEMPLATE_PARAMETERS" is checked
            ' and selected, and the loop stops there. If a row cannot be cast to
            ' WADItemListViewItem, the exception is only logged, and the flag below is still
            ' cleared.
            If lsvMItems.Items.Count > 0 Then
                For i As Integer = 0 To lsvMItems.Items.Count - 1
                    lItem = CType(lsvMItems.Items(i), WADItemListViewItem)
                    If lItem.TypeName = "TEMPLATE_PARAMETERS" Then
                        lsvMItems.Items(i).Checked = True
                        lsvMItems.Items(i).Selected = True
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Log.Debug.Fail("Selection failed", "")
        End Try
        ' Clearing the flag lets later filter, template and drop events rebuild the list again.
        mRunningUpdate = False
    End Sub
	' Might get replaced by controller as well or by manager holding
	Private Sub AddItems(ByVal iType As EnumMItemType)
        ' Without a template nothing is added, so the list stays empty after the Clear in
        ' UpdateView.
        If oMyTemplate Is Nothing Then Exit Sub
        ' The hierarchical order hands off to the recursive overload, starting at the document
        ' element with indent 0.
        If iType = EnumMItemType.ALL AndAlso cmbOrder.SelectedIndex = 2 Then
            AddItems(iType, _
                     oMyTemplate.XML.DocumentElement, _
                      0)
            Exit Sub
        End If
        ' The XPath //bi:* returns every element in the bi prefix's namespace, at any depth and in
        ' document order. Every row added from this pass gets indent 0.
        Dim mAllData As System.Xml.XmlNodeList = oMyTemplate.XML.SelectNodes("//bi:*", wadconst.BINamespaceManager.xmlnsmgr)
        Dim mNode As System.Xml.XmlElement

        ' Each node matches at most one local name. iType ALL admits every kind, which gives one
        ' mixed pass in document order. A specific iType admits only its own kind, which is how
        ' the grouped order builds its three blocks.
        For Each mNode In mAllData
            If mNode.LocalName = "item" AndAlso chkItems.Checked Then
                Select Case iType
                    Case EnumMItemType.ALL, EnumMItemType.ITEM
                        lsvMItems.Items.Add(New WADItemListViewItem(mNode, 0))
                End Select
            End If
            If mNode.LocalName = "data_provider" AndAlso chkDataProviders.Checked Then
                Select Case iType
                    Case EnumMItemType.ALL, EnumMItemType.DATAPROVIDER
                        lsvMItems.Items.Add(New WADItemListViewItem(mNode, 0))
                End Select
            End If
            If mNode.LocalName = "command" AndAlso chkCommands.Checked Then
                Select Case iType
                    Case EnumMItemType.ALL, EnumMItemType.COMMAND
                        lsvMItems.Items.Add(New WADItemListViewItem(mNode, 0))
                End Select
            End If
        Next
	End Sub
	''' <summary>
	''' Walks the tree depth first and adds a parent before its children. The indent grows only
	''' under a node that produced a row. For example, an item at indent 0 holding an unlisted
	''' wrapper that holds a command: the item is added with lAdds 1, the wrapper is visited at 1
	''' but adds nothing, and the command is added at indent 1.
	''' </summary>
	Private Sub AddItems(ByVal iType As EnumMItemType, _
                          ByVal mNode As System.Xml.XmlElement, _
                          ByVal iIndent As Integer)
		Dim lAdds As Integer = 0
		' Only elements in this namespace can become rows. The loop over children below runs for
		' every element, so listed elements nested inside foreign ones are still found.
		If mNode.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp" Then
			If mNode.LocalName = "item" AndAlso chkItems.Checked Then
				Select Case iType
                    Case EnumMItemType.ALL, EnumMItemType.ITEM
						lsvMItems.Items.Add(New WADItemListViewItem(mNode, iIndent))
						lAdds = 1
				End Select
			End If
			If mNode.LocalName = "data_provider" AndAlso chkDataProviders.Checked Then
				Select Case iType
                    Case EnumMItemType.ALL, EnumMItemType.DATAPROVIDER
						lsvMItems.Items.Add(New WADItemListViewItem(mNode, iIndent))
						lAdds = 1
				End Select
			End If
			If mNode.LocalName = "command" AndAlso chkCommands.Checked Then
				Select Case iType
                    Case EnumMItemType.ALL, EnumMItemType.COMMAND
						lsvMItems.Items.Add(New WADItemListViewItem(mNode, iIndent))
						lAdds = 1
				End Select
			End If
		End If

		Dim ncNode As System.Xml.XmlNode
		For Each ncNode In mNode.ChildNodes
			' Only element children are followed; text, comment and other node types are skipped.
			If ncNode.NodeType = System.Xml.XmlNodeType.Element Then
				AddItems(iType, CType(ncNode, System.Xml.XmlElement), iIndent + lAdds)
			End If
		Next
	End Sub

	''' <summary>
	''' Labels take localized texts, with the second argument as fallback. The registry then
	''' restores the order (default 0) and the filters: items and data providers default to checked,
	''' commands to unchecked. The cmbOrder and chkItems handlers do nothing until mInitialized is
	''' set at the end.
	''' </summary>
	Private Sub WADctlEditViewTabularView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		chkItems.Text = wadconst.WADR3Text.WADText("027", "Items")
		chkDataProviders.Text = wadconst.WADR3Text.WADText("026", "Data Providers")
		chkCommands.Text = wadconst.WADR3Text.WADText("028", "Commands")

		cmbOrder.Items.Add(wadconst.WADR3Text.WADText("123", "Grouped"))
		cmbOrder.Items.Add(wadconst.WADR3Text.WADText("021", "Web Template"))
		' The third entry joins two texts with a comma, for example "Web Template,
		' (hierarchical)".
		cmbOrder.Items.Add(wadconst.WADR3Text.WADText("021", "Web Template") & ", " & wadconst.WADR3Text.WADText("871", "(hierarchical)"))

		' The stored value is used directly as an index into the three entries just added.
		cmbOrder.SelectedIndex = com.sap.bi.et.common.BExRegistryServices.RegistryGetInt("WAD", "TABLEVIEWORDER", 0)
		btnDelete.Text = wadconst.WADR3Text.WADText("025", "Delete")

		lcoName.Text = wadconst.WADR3Text.WADText("024", "Item name")
		lcoDataProvider.Text = wadconst.WADR3Text.WADText("020", "data provider")
		lcoLibItem.Text = wadconst.WADR3Text.WADText("022", "Web item")

		chkItems.Checked = com.sap.bi.et.common.BExRegistryServices.RegistryGetBool("WAD", "TABLEVIEWCHKITEMS", True)
		chkDataProviders.Checked = com.sap.bi.et.common.BExRegistryServices.RegistryGetBool("WAD", "TABLEVIEWCHKDATAPROVIDERS", True)
		chkCommands.Checked = com.sap.bi.et.common.BExRegistryServices.RegistryGetBool("WAD", "TABLEVIEWCHKCOMMANDS", False)

		lblOrder.Text = wadconst.WADR3Text.WADText("872", "Sorting")
		lblOrder.TextAlign = System.Drawing.ContentAlignment.MiddleRight

		btnHelp.Text = wadconst.WADR3Text.cHELP

		mnuRename.Text = wadconst.WADR3Text.WADText("905", "Rename")
		mnuEdit.Text = wadconst.WADR3Text.WADText("510", "Edit ...")
		mnuDelete.Text = wadconst.WADR3Text.WADText("025", "Delete")

		' RegisterMenuEchoEvents keeps its own flag, so hooking the shared menu events happens
		' once per instance even if Load runs again.
		RegisterMenuEchoEvents()

		mInitialized = True
	End Sub
    ''' <summary>
	''' The current tag a WebItem or DataProvider that is selected
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public ReadOnly Property mActWebItemTag() As System.Xml.XmlElement
		Get
			' Returns Nothing when no row is remembered; otherwise returns the element stored in
			' the row's Tag.
			If mSelectedMItem Is Nothing Then Return Nothing
			Return CType(mSelectedMItem.Tag, System.Xml.XmlElement)
		End Get
	End Property
	''' <summary>
	''' Takes the currently selectd mitem and finds all the NAMES of
	''' object that needs to be echoed.
	''' </summary>
	''' <remarks>
	''' It also tells the template manager that the currently active item
	''' has changed. 
	''' </remarks>
	Private Sub UpdateSelectedItem()
		' When several rows are selected, only the first one is used.
		If lsvMItems.SelectedItems Is Nothing OrElse lsvMItems.SelectedItems.Count = 0 Then
			mSelectedMItem = Nothing
		Else
			mSelectedMItem = CType(lsvMItems.SelectedItems(0), WADItemListViewItem)
		End If
		' With no selection, or when a command is selected, the delete button is disabled. For a
		' data provider or item it is enabled only when isTnTFixed is false; otherwise it is left
		' as it was.
		If mSelectedMItem Is Nothing Then
			btnDelete.Enabled = False
			Exit Sub
		End If

		Select Case mSelectedMItem.TokenType
			Case Is = WADctlEditViewTabularView.EnumMItemType.COMMAND
				btnDelete.Enabled = False
			Case Is = WADctlEditViewTabularView.EnumMItemType.DATAPROVIDER
				If Not CType(mSelectedMItem, WADItemListViewItem).isTnTFixed() Then
					btnDelete.Enabled = True
				End If
			Case Is = WADctlEditViewTabularView.EnumMItemType.ITEM
				If Not CType(mSelectedMItem, WADItemListViewItem).isTnTFixed() Then
					btnDelete.Enabled = True
				End If
			Case Else
				Log.Debug.Fail("Unkown type", "")
		End Select

	End Sub
	Private Sub lsvMItems_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMItems.DoubleClick
		' The selection is read again before editing, because a double click can land on a row
		' that was not selected before.
		UpdateSelectedItem()
		If mSelectedMItem Is Nothing Then Exit Sub
		If lsvMItems.SelectedItems Is Nothing OrElse lsvMItems.SelectedItems.Count = 0 Then
			Exit Sub
		End If
		mSelectedMItem = CType(lsvMItems.SelectedItems(0), WADItemListViewItem)
		CallEditSelectedItem()
	End Sub
	''' <summary>
	''' mSelectedMItem must be set before this is called, because it is read directly. Delete is
	''' disabled first and turned back on per type below.
	''' </summary>
	Private Sub CallEditSelectedItem()
		btnDelete.Enabled = False
		Select Case mSelectedMItem.TokenType

			Case Is = WADctlEditViewTabularView.EnumMItemType.COMMAND
				btnDelete.Enabled = False
				' A command is edited through its parent element, so the sequence dialog works on
				' the whole sequence. The row is refreshed from its node only when OK is pressed.
				Dim lSeq As System.Xml.XmlElement = CType(mActWebItemTag.ParentNode, System.Xml.XmlElement)
				Select Case wiz.WADdlgCommandSequence.Run(lSeq, ParentForm, Nothing)
					Case wiz.WADdlgCommandSequence.EnumCommandEditResult.ButtonOKPressed
						mSelectedMItem.UpdateInformationFromNode()
					Case wiz.WADdlgCommandSequence.EnumCommandEditResult.ButtonCancelPressed
						Log.Trace.Fail("Should not happen", "")
					Case wiz.WADdlgCommandSequence.EnumCommandEditResult.NoButtonPressed
						'do nothing, not possible to be here
					Case Else
						Log.Debug.Fail("NIY", "")
				End Select

			Case Is = WADctlEditViewTabularView.EnumMItemType.DATAPROVIDER
				' As on selection, delete is allowed only for rows where isTnTFixed is false. The
				' data provider dialog then runs in single mode on the row's element.
				If Not CType(mSelectedMItem, WADItemListViewItem).isTnTFixed() Then
					btnDelete.Enabled = True
				End If
				If WADdlgMaintainDP.MaintainDP(CType(CType(mSelectedMItem, WADItemListViewItem).Tag, System.Xml.XmlElement), WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle) = WADdlgMaintainDP.MaintainDPDialogResult.Deleted Then
				End If
			Case Is = WADctlEditViewTabularView.EnumMItemType.ITEM
				If Not CType(mSelectedMItem, WADItemListViewItem).isTnTFixed() Then
					btnDelete.Enabled = True
				End If
				If mActWebItemTag Is Nothing Then
					Exit Sub
				End If
				Dim lType As String
				lType = mActWebItemTag.GetAttribute("type")
				' The item is highlighted before its dialog opens. After the dialog returns true,
				' the row text is refreshed, the item is highlighted by its new text, and
				' ItemTagUpdated is raised with the edited element.
				MyTemplate.RaiseEventHighLightItem(CType(CType(mSelectedMItem, WADItemListViewItem).Tag, System.Xml.XmlElement))
				If WADdlgMaintainMItem.MaintainItem(mActWebItemTag, ParentForm) Then
                    mSelectedMItem.UpdateInformationFromNode()
					oMyTemplate.RaiseEventHighLightItem(mSelectedMItem.Text)
					oMyTemplate.RaiseEventItemTagUpdated(mActWebItemTag)
				End If

			Case Else
				Log.Debug.Fail("Unkown type", "")

		End Select
	End Sub
	Private Sub lsvMItems_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMItems.Resize
		' The name column takes the width left after the web item and data provider columns, minus
		' 18. For example, list 400, columns 100 and 120: 180 is left, which is over 15, so the
		' name column becomes 162. If 15 or less is left, the name column keeps its width.
		Dim lWidth As Integer = lsvMItems.Width
		lWidth -= lcoLibItem.Width
		lWidth -= lcoDataProvider.Width
		If lWidth > 15 Then lcoName.Width = lWidth - 18
	End Sub
	Private Sub lsvMItems_SelectedIndexChanged(ByVal sender As System.Object, ByVal eargs As System.EventArgs) Handles lsvMItems.SelectedIndexChanged
        ' While the control is hidden, selection changes are ignored, and mSelectedMItem keeps its
        ' earlier value.
        If Not Visible Then Exit Sub

		If lsvMItems.SelectedItems Is Nothing OrElse lsvMItems.SelectedItems.Count = 0 Then
			btnDelete.Enabled = False
			mSelectedMItem = Nothing
			Exit Sub
		End If
		mSelectedMItem = CType(lsvMItems.SelectedItems(0), WADItemListViewItem)
		btnDelete.Enabled = False
		Select Case mSelectedMItem.TokenType
			Case Is = WADctlEditViewTabularView.EnumMItemType.COMMAND
				btnDelete.Enabled = False
			Case Is = WADctlEditViewTabularView.EnumMItemType.DATAPROVIDER
				If Not CType(mSelectedMItem, WADItemListViewItem).isTnTFixed() Then
					btnDelete.Enabled = True
				End If
			Case Is = WADctlEditViewTabularView.EnumMItemType.ITEM
				If Not CType(mSelectedMItem, WADItemListViewItem).isTnTFixed() Then
					btnDelete.Enabled = True
				End If
				' Only item selections raise the highlight event; data provider and command
				' selections do not.
				MyTemplate.RaiseEventHighLightItem(CType(mSelectedMItem.Tag, System.Xml.XmlElement))
			Case Else
				Log.Debug.Fail("Unkown type", "")
		End Select
	End Sub
	Private Sub btnHelp_Click(ByVal sender As Object, ByVal ex As System.EventArgs) Handles btnHelp.Click
		' Help opens the documentation for the row's TypeName, called the same way for all three
		' kinds. The key handler calls this with Nothing arguments, which are never read.
		If mSelectedMItem Is Nothing Then Exit Sub
		Select Case mSelectedMItem.TokenType
			Case Is = WADctlEditViewTabularView.EnumMItemType.COMMAND
				wad.WADBackend.WADBackendServices.LaunchBIDocu(mSelectedMItem.TypeName, WADBackend.WADBackendServices.EnumHelpServiceType.RAW)
			Case Is = WADctlEditViewTabularView.EnumMItemType.DATAPROVIDER
				wad.WADBackend.WADBackendServices.LaunchBIDocu(mSelectedMItem.TypeName, WADBackend.WADBackendServices.EnumHelpServiceType.RAW)
			Case Is = WADctlEditViewTabularView.EnumMItemType.ITEM
				wad.WADBackend.WADBackendServices.LaunchBIDocu(mSelectedMItem.TypeName, WADBackend.WADBackendServices.EnumHelpServiceType.RAW)
			Case Else
				Log.Debug.Fail("Unkown", "")
		End Select
	End Sub
	Private Sub cmbOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOrder.SelectedIndexChanged
		' Skipped during Load so that restoring the saved index does not write it back and
		' rebuild. After that, the choice is saved and the list rebuilt.
		If Not mInitialized Then Exit Sub
		com.sap.bi.et.common.BExRegistryServices.RegistrySetInt("WAD", "TABLEVIEWORDER", cmbOrder.SelectedIndex)
		UpdateView()
	End Sub
	Private Sub chkItems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkItems.CheckedChanged
		If Not mInitialized Then Exit Sub
		com.sap.bi.et.common.BExRegistryServices.RegistrySetBool("WAD", "TABLEVIEWCHKITEMS", chkItems.Checked)
		UpdateView()
    End Sub

    Private Sub chkDataProviders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDataProviders.CheckedChanged
		' Saves the new check state under its registry key and rebuilds the list.
		com.sap.bi.et.common.BExRegistryServices.RegistrySetBool("WAD", "TABLEVIEWCHKDATAPROVIDERS", chkDataProviders.Checked)
		UpdateView()
    End Sub

	Private Sub chkCommands_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCommands.CheckedChanged
		com.sap.bi.et.common.BExRegistryServices.RegistrySetBool("WAD", "TABLEVIEWCHKCOMMANDS", chkCommands.Checked)
		UpdateView()
    End Sub

    ''' <summary>
    ''' The help shortcut reuses the help button handler, and the layout shortcut cycles the list
    ''' view layout.
    ''' </summary>
    Private Sub lsvMItems_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lsvMItems.KeyDown
        If wadconst.GlobalConst.KeyShortCuts.cReturn.isKey(e) Then
        End If
        If wadconst.GlobalConst.KeyShortCuts.cHelpGlobal.isKey(e) Then
            btnHelp_Click(Nothing, Nothing)
        End If
        If wadconst.GlobalConst.KeyShortCuts.cChangeListViewLayout.isKey(e) Then
            ToggleDisplayState()
        End If
    End Sub
    ''' <summary>
    ''' Cycles the list view through its display layouts
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ToggleDisplayState()
        ' The order is Details, LargeIcon, List, SmallIcon, then back to Details. Each line exits
        ' after its change, so one call moves exactly one step. Any other view value matches no
        ' line and stays as it is.
        If lsvMItems.View = View.Details Then lsvMItems.View = View.LargeIcon : Exit Sub
        If lsvMItems.View = View.LargeIcon Then lsvMItems.View = View.List : Exit Sub
        If lsvMItems.View = View.List Then lsvMItems.View = View.SmallIcon : Exit Sub
        If lsvMItems.View = View.SmallIcon Then lsvMItems.View = View.Details : Exit Sub
    End Sub

    Private Sub cmnuObject_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmnuObject.Popup
        ' With nothing selected, every entry of the context menu is hidden.
        If mSelectedMItem Is Nothing Then
            'First no item selected
            Dim lMenu As System.Windows.Forms.MenuItem
            For Each lMenu In Me.cmnuObject.MenuItems
                lMenu.Visible = False
            Next
            Exit Sub
        End If
        Me.mnuEdit.Visible = True
        Me.mnuRename.Visible = True
        ' Edit and rename are shown first. A command then hides rename, and the separator and
        ' delete are hidden for every known kind.
        Select Case mSelectedMItem.TokenType
            Case Is = WADctlEditViewTabularView.EnumMItemType.COMMAND
                Me.mnuSep.Visible = False
                Me.mnuDelete.Visible = False
                Me.mnuRename.Visible = False
            Case Is = WADctlEditViewTabularView.EnumMItemType.DATAPROVIDER, WADctlEditViewTabularView.EnumMItemType.ITEM
                Me.mnuSep.Visible = False
                Me.mnuDelete.Visible = False
            Case Else
                Log.Debug.Fail("Wow", "")
        End Select


    End Sub
    Private Sub mnuRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRename.Click
        ' Opens the rename dialog in optional mode on the selected element. The row is refreshed
        ' from its node afterwards whether or not a rename took place.
        Dim retval As System.Xml.XmlElement = WADdlgRenameObject.RenameObject(CType(mSelectedMItem.Tag, System.Xml.XmlElement), WADdlgRenameObject.EnumRenameObjectMode.OptionalRename, wad.WADServices.WADsBIXDoc.EnumNameType.IDMapping, False)

        mSelectedMItem.UpdateInformationFromNode()
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        CallEditSelectedItem()
    End Sub

#Region "Drag and Drop"


	Private Sub ListDragSource_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvMItems.MouseUp
		' Clearing the box means a later mouse move without a new press cannot start a drag.
		mDragBoxFromMouseDown = System.Drawing.Rectangle.Empty
    End Sub

    Private Sub ListDragSource_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lsvMItems.MouseMove
        If ((e.Button And MouseButtons.Left) = MouseButtons.Left) Then
            ' A drag starts only while the left button is held and the pointer has left the box
            ' recorded on mouse down.
            If (mDragBoxFromMouseDown <> Rectangle.Empty) And _
            (Not mDragBoxFromMouseDown.Contains(e.X, e.Y)) Then

                ' Proceed with the drag and drop, passing in the list item.                     
                Dim dropEffect As DragDropEffects
                If mDDStartLVItemUnderMouseToDrag Is Nothing Then Exit Sub
                ' Only data provider and item rows can be dragged. For anything else the
                ' remembered row is cleared, so further moves in the same press stop at the
                ' Nothing test above.
                If CType(mDDStartLVItemUnderMouseToDrag, WADItemListViewItem).TokenType <> EnumMItemType.DATAPROVIDER AndAlso CType(mDDStartLVItemUnderMouseToDrag, WADItemListViewItem).TokenType <> EnumMItemType.ITEM Then
                    mDDStartLVItemUnderMouseToDrag = Nothing
                    Exit Sub ' Is pure nonsense
                End If
                ' The drag carries the element's outer XML through the clipboard data object and
                ' offers only Copy, so dragging out leaves the template as it is.
                dropEffect = Me.DoDragDrop( _
                    wad.WADServices.WADsClipBoardGeneration.GetDataObject( _
                        CType(mDDStartLVItemUnderMouseToDrag.Tag, System.Xml.XmlElement).OuterXml, wad.WADServices.WADsClipBoardGeneration.EnumCBTypes.All, "", 16, 16), _
                        DragDropEffects.Copy)
                ' If the drag operation was a move then remove the item.
                If dropEffect = DragDropEffects.Move Then
                    lsvMItems.Items.Remove(mDDStartLVItemUnderMouseToDrag)
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' The row under the pointer when the button went down, or Nothing.
    ''' </summary>
    Private mDDStartLVItemUnderMouseToDrag As com.sap.bi.et.wad.ui.Forms.ListViewItem
    Private indexOfItemUnderMouseToDrag As Integer
    ''' <summary>
    ''' The area the pointer must leave before a drag starts; empty when the press was not on a row.
    ''' </summary>
    Private mDragBoxFromMouseDown As Rectangle

    ''' <summary>
    ''' A press on a row remembers it and a box of the system's drag size around the pointer; a
    ''' move out of that box with the button held starts the drag (ListDragSource_MouseMove).
    ''' </summary>
    Private Sub ListDragSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' GetItemAt returns Nothing off the rows, which empties the box so MouseMove ignores the
        ' press.
        mDDStartLVItemUnderMouseToDrag = TryCast(lsvMItems.GetItemAt(e.X, e.Y), com.sap.bi.et.wad.ui.Forms.ListViewItem)
        If mDDStartLVItemUnderMouseToDrag Is Nothing Then
            mDragBoxFromMouseDown = Rectangle.Empty
        Else
            ' The box is centered on the press point. For example, a 4 by 4 drag size pressed at
            ' (100, 50) gives a box at (98, 48) sized 4 by 4.
            mDragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
        End If
    End Sub

    Private Sub DP_List_OnKeypress(ByVal sender As Object, ByVal iArgs As System.Windows.Forms.KeyEventArgs) Handles lsvMItems.KeyDown
    End Sub
    Private Sub DelSelectedItem()
    End Sub
    Private Sub PasteItem()

    End Sub
    Private Sub CPClipboard(ByVal iLVItem As ListViewItem)
        ' A missing row or Tag means there is nothing to copy. Otherwise the row's element XML is
        ' placed on the clipboard.
        If iLVItem Is Nothing OrElse iLVItem.Tag Is Nothing Then Exit Sub
        Dim lDataObject As DataObject
        lDataObject = wad.WADServices.WADsClipBoardGeneration.GetDataObject(CType(iLVItem.Tag, System.Xml.XmlNode).OuterXml, wad.WADServices.WADsClipBoardGeneration.EnumCBTypes.All, "", 16, 16)
        If lDataObject Is Nothing Then Exit Sub
        Dim lCopied As Boolean
        lCopied = com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.SetClipboard(lDataObject)
    End Sub

    Private Sub lsvMItems_OnDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lsvMItems.DragEnter
        ' The dragged text is read with conversion allowed. When it is empty or missing and the
        ' clipboard holds text, the clipboard text is tested instead. The effect is Copy only when
        ' that text is droppable.
        Dim lDataValue As String = CStr(e.Data.GetData(System.Windows.Forms.DataFormats.Text, True))
        If lDataValue = String.Empty AndAlso Not com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.GetClipboard() Is Nothing AndAlso com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.GetClipboard().GetDataPresent(System.Windows.Forms.DataFormats.Text, False) Then
            lDataValue = CType(com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.GetClipboard().GetData(System.Windows.Forms.DataFormats.Text, False), String)
            Log.Push("Data is : " & lDataValue)
        End If

        If isDroppableString(lDataValue) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Function isDroppableString(ByVal ls As String) As Boolean
        ' Tests case-insensitively that the text starts with "<bi:data_provider" or "<bi:item",
        ' then checks the original text with isBIXMLSubTree. Empty text, or any other start such
        ' as "<bi:command", falls through, and the function returns its default, False.
        If ls = String.Empty Then Return False
        Dim lls As String = ls.ToLower
        If lls.StartsWith("<bi:data_provider") OrElse lls.StartsWith("<bi:item") Then
            Return wad.WADServices.WADsBIXDoc.isBIXMLSubTree(ls)
        Else
        End If
    End Function

    Private Sub lsvMItemsList_OnDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lsvMItems.DragDrop
        ' On drop, only the dragged text is used, not the clipboard. The list is rebuilt whether
        ' or not anything was added.
        Dim lDataValue As String = CStr(e.Data.GetData(System.Windows.Forms.DataFormats.Text, True))

        If isDroppableString(lDataValue) Then
            AddMItemString(lDataValue)
        End If
        UpdateView()
    End Sub
    Private Sub AddMItemString(ByVal iString As String)
        Dim lDOC As System.Xml.XmlElement
        ' Text that cannot be prepared for insertion returns Nothing and ends the drop.
        lDOC = WADTemplateManipulator.PrepareStringForTemplateInsertion(iString)
        If lDOC Is Nothing Then Exit Sub
        Dim lType As String = lDOC.GetAttribute("type")
        Dim lName As String = lDOC.GetAttribute("name")
        ' A name of "??" is replaced by a name generated from the element's type attribute against
        ' the template XML.
        If lName = "??" Then
            Dim retval As String
            retval = wad.WADServices.WADsBIXDoc.GenerateInitialName(CType(MyTemplate.XML, System.Xml.XmlDocument), wad.WADServices.WADsBIXDoc.EnumNameType.IDMapping, lType)
            Log.Debug.Assert(retval <> String.Empty, "No information provided", "")
            lDOC.SetAttribute("name", retval)
        End If
        Log.Debug.Assert(lDOC.NodeType = System.Xml.XmlNodeType.Element, "No information provided", "")
        ' A Nothing result from conflict resolution stops the insert before anything reaches the
        ' template.
        lDOC = ForceResolveOfNamingConflict(lDOC)
        If lDOC Is Nothing Then Exit Sub
        AddDroppedNode(lDOC)
    End Sub
    Private Function ForceResolveOfNamingConflict(ByVal iNode As System.Xml.XmlElement) As System.Xml.XmlElement
        ' The node is returned unchanged when there is no template, when its name still contains
        ' "?", or when its name is unique in CurrentBIXML. Otherwise the forced rename dialog's
        ' result is returned, and the caller treats Nothing as ending the insert.
        Dim lName As String = iNode.GetAttribute("name")
        If MyTemplate Is Nothing Then 'Nothing exists
            Return iNode
        End If
        If lName.IndexOf("?") > -1 Then 'Nothing exists
            Return iNode
        End If
        If wad.WADServices.WADsBIXDoc.IsUniqueName(CType(MyTemplate.CurrentBIXML, System.Xml.XmlDocument), wad.WADServices.WADsBIXDoc.EnumNameType.IDMapping, lName, iNode) Then
            Return iNode
        Else
            Dim retval As System.Xml.XmlElement
            retval = WADdlgRenameObject.ForceRenameObjectPriorInjection(MyTemplate, iNode)
            Return retval

        End If
    End Function
    Private Sub AddDroppedNode(ByVal iXMLNode As System.Xml.XmlNode)
        lsvMItems.SuspendLayout()
        ' A whole document is replaced by its first child, so InjectMDItem always receives the top
        ' element.
        If iXMLNode.NodeType = System.Xml.XmlNodeType.Document Then
            iXMLNode = iXMLNode.FirstChild
        End If
        Log.Push(Log.Level.Temp, "$AddDroppedNode " & iXMLNode.OuterXml, Nothing)

        Log.Debug.Assert(iXMLNode.NodeType = System.Xml.XmlNodeType.Element, "No information provided", "")
        Dim retval As System.Xml.XmlElement
        ' The element returned by InjectMDItem is announced: as a data provider when its local
        ' name is data_provider, otherwise as an item.
        retval = MyTemplate.InjectMDItem(CType(iXMLNode, System.Xml.XmlElement))
        If retval.LocalName = "data_provider" Then
            WADTemplateManipulator.AnnounceNewDataprovider(retval)
        Else
            WADTemplateManipulator.AnnounceNewItem(retval)
        End If
        Dim lItemLVI As WADItemListViewItem
        lItemLVI = GetListViewItem(retval)
    End Sub

    Private Function GetListViewItem(ByVal iXMLElement As System.Xml.XmlElement) As WADItemListViewItem
        Dim lWADItemLVI As WADItemListViewItem
        ' Looks for the row first by the reference stored in its Tag, then by mID equal to the
        ' element's name attribute. With no match, the function returns its default, Nothing.
        For Each lWADItemLVI In lsvMItems.Items
            If lWADItemLVI.Tag Is iXMLElement Then Return lWADItemLVI
        Next
        For Each lWADItemLVI In lsvMItems.Items
            If lWADItemLVI.mID = iXMLElement.GetAttribute("name") Then Return lWADItemLVI
        Next
    End Function

    Private Sub lsvMItems_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles lsvMItems.QueryContinueDrag
        ' Escape cancels the drag, and so does bit 2 of KeyState, the right mouse button flag.
        If e.EscapePressed Then
            e.Action = DragAction.Cancel
        ElseIf (e.KeyState And 2) <> 0 Then
            e.Action = DragAction.Cancel
        End If
    End Sub

#End Region

    Private Sub aMyTemplate_ItemRemoved(ByVal eSender As Object, ByVal iTechName As String) Handles oMyTemplate.ItemRemoved
        ' Each template add, remove and rename event rebuilds the whole list; the guard in
        ' UpdateView absorbs nested calls.
        UpdateView()
    End Sub
    Private Sub aMyTemplate_ItemsRemoved(ByVal iSender As Object) Handles oMyTemplate.ItemsRemoved
        UpdateView()
    End Sub
    Private Sub aMyTemplate_DataproviderRemoved(ByVal eSender As Object, ByVal iTechName As String) Handles oMyTemplate.DataproviderRemoved
        UpdateView()
    End Sub
    Private Sub aMyTemplate_DataproviderRenamed(ByVal eDPNode As System.Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String) Handles oMyTemplate.DataproviderRenamed
        UpdateView()
    End Sub
    Private Sub aMyTemplate_ItemAdded(ByVal eSender As Object, ByVal eDPNode As System.Xml.XmlElement) Handles oMyTemplate.ItemAdded
        UpdateView()
    End Sub
    Private Sub aMyTemplate_ItemRenamed(ByVal eDPNode As System.Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String) Handles oMyTemplate.ItemRenamed
        UpdateView()
    End Sub
#Region "Menu Handle"

    Private Sub RegisterMenuEchoEvents()
        ' These four events are shared with other views, so each handler first checks
        ' IAmEventTarget before acting. Close removes these same handlers.
        If mMenuEventsRegistered Then Exit Sub
        mMenuEventsRegistered = True
        AddHandler WADEchoKeyBoardMenu.Copy, AddressOf Me.OnMenuEvents_Copy
        AddHandler WADEchoKeyBoardMenu.Cut, AddressOf Me.OnMenuEvents_Cut
        AddHandler WADEchoKeyBoardMenu.Delete, AddressOf Me.OnMenuEvents_Delete
        AddHandler WADEchoKeyBoardMenu.Paste, AddressOf Me.OnMenuEvents_Paste
    End Sub
    Private mMenuEventsRegistered As Boolean = False

    Private Function IAmEventTarget() As Boolean
        ' True only when this control is visible, its hosting form is the active MDI child of that
        ' form's own parent form, and the parent's active control has the hosting form's name.
        If ParentForm Is Nothing Then Return False
        If ParentForm.ParentForm Is Nothing Then Return False
        If ParentForm.ParentForm.ActiveControl Is Nothing OrElse ParentForm.ParentForm.ActiveControl.Name <> ParentForm.Name Then Return False
        If ParentForm.ParentForm.ActiveMdiChild IsNot ParentForm Then Return False
        If Visible Then Return True
        Return False
    End Function
    Private Sub OnMenuEvents_Cut()
        If IAmEventTarget() Then
            ' Acts only on the active view with a selected element. Both branches put the
            ' element's XML on the clipboard and then remove the element through RemoveMItem.
            If mActWebItemTag Is Nothing Then Exit Sub
            If wad.WADServices.WADsBIXDoc.isItemNode(mActWebItemTag, False) OrElse wad.WADServices.WADsBIXDoc.isDPNode(mActWebItemTag, False) Then
                Dim lCopied As Boolean
                lCopied = com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.SetClipboard(com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.GetDataObject(mActWebItemTag.OuterXml, com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.EnumCBTypes.All, "", 16, 16))
                WADTemplateManipulator.RemoveMItem(mActWebItemTag)
            Else
                Dim lCopied As Boolean
                lCopied = com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.SetClipboard(com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.GetDataObject(mActWebItemTag.OuterXml, com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.EnumCBTypes.All, "", 16, 16))
                WADTemplateManipulator.RemoveMItem(mActWebItemTag)
            End If
        End If
    End Sub

    Private Sub OnMenuEvents_Copy()
        ' Puts the selected element's XML on the clipboard; the template is not changed.
        If IAmEventTarget() Then
            If mActWebItemTag Is Nothing Then Exit Sub
            Dim lCopied As Boolean
            lCopied = com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.SetClipboard(com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.GetDataObject(mActWebItemTag.OuterXml, com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.EnumCBTypes.All, "", 16, 16))
        End If
    End Sub
    Private Sub OnMenuEvents_Paste()
        If IAmEventTarget() Then
            ' The clipboard text goes through the same steps as a drop: prepare, settle name
            ' conflicts, inject, then announce as a data provider or item. A Nothing at any stage
            ' ends the paste.
            Dim lText As String = CType(com.sap.bi.et.wad.WADServices.WADsClipBoardGeneration.SystemServices.GetClipboard().GetData(System.Windows.Forms.DataFormats.Text), String)
            If lText Is Nothing Then Exit Sub
            Dim lXMLElement As System.Xml.XmlElement
            lXMLElement = WADTemplateManipulator.PrepareStringForTemplateInsertion(lText)
            If lXMLElement Is Nothing Then Exit Sub
            lXMLElement = WADTemplateManipulator.ForceResolveOfNamingConflict(MyTemplate, lXMLElement, wad.WADServices.WADsBIXDoc.EnumNameType.IDMapping)
            If lXMLElement Is Nothing Then Exit Sub

            lXMLElement = MyTemplate.InjectMDItem(lXMLElement)
            If lXMLElement.LocalName = "data_provider" Then
                WADTemplateManipulator.AnnounceNewDataprovider(lXMLElement)
            Else
                WADTemplateManipulator.AnnounceNewItem(lXMLElement)
            End If
        End If
    End Sub
    Private Sub OnMenuEvents_Delete()
        If IAmEventTarget() Then
            ' Removes the selected element through RemoveMItem. Both paths make the same call; the
            ' first just returns early.
            If mActWebItemTag Is Nothing Then Exit Sub
            If wad.WADServices.WADsBIXDoc.isItemNode(mActWebItemTag, False) OrElse wad.WADServices.WADsBIXDoc.isDPNode(mActWebItemTag, False) Then
                WADTemplateManipulator.RemoveMItem(mActWebItemTag)
                Exit Sub
            End If

            WADTemplateManipulator.RemoveMItem(mActWebItemTag)
        End If
    End Sub
    Public Overrides Sub Close()
        ' After the base close, the four shared menu handlers are removed, so echo events no
        ' longer reach this closed view.
        MyBase.Close()
        RemoveHandler WADEchoKeyBoardMenu.Copy, AddressOf Me.OnMenuEvents_Copy
        RemoveHandler WADEchoKeyBoardMenu.Cut, AddressOf Me.OnMenuEvents_Cut
        RemoveHandler WADEchoKeyBoardMenu.Delete, AddressOf Me.OnMenuEvents_Delete
        RemoveHandler WADEchoKeyBoardMenu.Paste, AddressOf Me.OnMenuEvents_Paste

    End Sub

#End Region

    Private Sub lsvMItems_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsvMItems.ItemActivate

    End Sub

#Region "Member"
	''' <summary>
	''' ALL is used only as an argument to AddItems, meaning any kind; the other three values are
	''' compared against each row's TokenType.
	''' </summary>
	Friend Enum EnumMItemType
		ALL
		ITEM
		DATAPROVIDER
		COMMAND
	End Enum

	''' <summary>
	''' Set while UpdateView runs, to block nested rebuilds.
	''' </summary>
	Private mRunningUpdate As Boolean = False
	''' <summary>
	''' The row last taken from the selection, read by edit, help, the context menu, rename and the
	''' clipboard handlers.
	''' </summary>
	Private mSelectedMItem As WADItemListViewItem
	''' <summary>
	''' Set at the end of Load so handlers can tell restored settings apart from user changes.
	''' </summary>
	Private mInitialized As Boolean = False
#End Region
End Class
