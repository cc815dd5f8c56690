' Shows every bi:data_provider element of a template document as a row in the list view
' lsvLayouts. The first row is a fixed "new data provider..." row whose Tag is Nothing; every
' other row's Tag holds its XmlElement. FillLayouts builds the rows, and the template's
' DataproviderAdded, Removed and Renamed events keep them in step. Double click, Return and the
' Properties menu go through MaintainDP to WADdlgMaintainDP, while paste, drop and the "new" row
' all insert through AddDPString and AddDroppedNode. Copy, cut and drag send a row's OuterXml out;
' the pressed row and drag box are shared by the mouse handlers and reset by the delete paths.
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.GlobalConst
Imports com.sap.bi.et.wad.wadconst.GlobalConst.KeyShortCuts
Imports System.Xml.XPath
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADServices
Imports System.Xml
Imports com.sap.bi.et.common

Public Class WADctlViewDPList
    Inherits WADctlBaseViewDelayed

    Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Init()

        ' MouseDown is wired here rather than with Handles; it records the row and box that
        ' ListDragSource_MouseMove needs before a drag can start.
        AddHandler lsvLayouts.MouseDown, AddressOf ListDragSource_MouseDown
    End Sub

    Protected Overloads Overrides Sub RefreshViewForced()

        If MyTemplate IsNot Nothing Then
            Try
                Dim myDocument As BExXMLServices.BExXMLDoc
            Catch ex As Common.BExXMLServices.BExXMLServiceException
                Log.Debug.Exception("$ctlViewGraphics.vb:RefreshViewForced():60$  ", ex)
                Log.Trace.Exception(ex, "$ctlViewGraphics.vb:RefreshViewForced():61$ SetGraphicsError")
            End Try
        Else
            ' Without a template, the cached document and all rows are dropped, including the
            ' "new" row.
            oSrcDocument = Nothing
            lsvLayouts.Clear()
        End If
    End Sub


    Private Sub HandlesDataproviderRenamed(ByVal iNode As XmlElement, ByVal iNewName As String, ByVal iOldName As String) _
        Handles oMyTemplate.DataproviderRenamed
        ' When the list is hidden, the update is skipped, so its rows keep their old text.
        If Not Visible Then
            Exit Sub
        End If
        Log.Trace.Assert(iNode.LocalName = "data_provider", "No information provided")
        Log.Trace.Assert(iNode.GetAttribute("name") <> String.Empty, "No information provided")
        ' Search in list view for node...
        ' Update treenode in list view...
        Dim DPFound As Integer = 0
        Dim LVItemFound As Boolean = False
        For Each myLSVItem As MyListViewItem In lsvLayouts.Items
            ' Rows with no Tag are counted, and the assertion after the loop expects exactly one:
            ' the "new" row that FillListView adds first.
            If myLSVItem.Tag Is Nothing Then
                ' Workaround for disabled, as I do not know a way to discover the first entry...
                DPFound += 1
            Else
                Log.Trace.Assert(CType(myLSVItem.Tag, Xml.XmlElement).LocalName = "data_provider", "No information provided")
                Log.Trace.Assert(CType(myLSVItem.Tag, Xml.XmlElement).GetAttribute("name") <> String.Empty, "No information provided")
                ' A row matches either by its stored old name or by node identity, so it is found
                ' whether or not the element's name attribute has already changed. Every matching
                ' row is refreshed, not only the first.
                If CType(myLSVItem.Tag, Xml.XmlElement).GetAttribute("name") = iOldName _
                Or CType(myLSVItem.Tag, System.Xml.XmlElement) Is iNode Then
                    myLSVItem.UpdateInformationFromNode()
                    LVItemFound = True
                End If
            End If

        Next

        Log.Trace.Assert(DPFound = 1, "No information provided")
        If Not LVItemFound Then
            Log.Debug.Fail("Node not found", "")
        End If

    End Sub



    Private Sub HandlesDataproviderAdded(ByVal sender As Object, ByVal iNode As XmlElement) _
        Handles oMyTemplate.DataproviderAdded
        Dim myLSVItem As MyListViewItem
        For Each myLSVItem In lsvLayouts.Items
            ' The identity check, not a name comparison, keeps an already listed node from getting
            ' a second row. New rows are appended, so the "new" row stays first.
            If myLSVItem.Tag Is iNode Then
                Exit Sub
            End If
        Next
        myLSVItem = MakeListViewItem(iNode)
        lsvLayouts.Items.Add(myLSVItem)
    End Sub

    Private Sub HandlesDataproviderRemoved(ByVal sender As Object, ByVal iTEchName As String) _
        Handles oMyTemplate.DataproviderRemoved
        Dim myLSVItem As MyListViewItem
        For Each myLSVItem In lsvLayouts.Items
            If Not myLSVItem.Tag Is Nothing Then

                ' Matches on the name attribute and removes only the first matching row.
                If CType(myLSVItem.Tag, System.Xml.XmlElement).GetAttribute("name") = iTEchName Then
                    lsvLayouts.Items.Remove(myLSVItem)
                    lsvLayouts.Refresh()
                    ' Leaving right after Remove keeps the For Each from advancing over the
                    ' changed Items collection.
                    Exit Sub
                End If
            End If
        Next
        Log.Debug.Fail("Node not found", "")

    End Sub


    ''' <summary>
    ''' Holds the document last passed to FillLayouts; it is cleared when RefreshViewForced runs
    ''' without a template.
    ''' </summary>
    Protected oSrcDocument As XmlDocument

    ''' <summary>
    ''' Keeps the document and rebuilds all rows from every data_provider below it.
    ''' </summary>
    Friend Sub FillLayouts(ByVal iBExXMLDoc As BExXMLServices.BExXMLDoc)
        oSrcDocument = iBExXMLDoc
        ' Assumption initial depth is 1
        FillListView(iBExXMLDoc, False)
    End Sub

    Private mModeRegistry As Boolean = False
    ''' <summary>
    ''' Maps a shared small-image index, written as a string, to its position in imgSmall;
    ''' SafeSmallImageIndex fills it.
    ''' </summary>
    Private Name2IndexSmall As New Hashtable
    Private Name2IndexLarge As New Hashtable

    Private Sub FillListView(ByVal iNode As XmlNode, Optional ByVal iModeExpert As Boolean = False)
        lsvLayouts.SuspendLayout()
        ' Clear empties the list, so the "new" row must be re-added first. It has no Tag, which is
        ' how the other handlers tell it apart.
        lsvLayouts.Clear()


        ' Insert the "new" element here
        Dim myLVItem As ListViewItem = MakeListViewItem(Nothing)
        lsvLayouts.Items.Add(myLVItem)


        Dim mynodes As XmlNodeList
        ' The ".//" path selects data_provider elements at any depth below iNode, in document
        ' order, with the bi prefix resolved through the shared namespace manager.
        mynodes = iNode.SelectNodes(".//bi:data_provider", BINamespaceManager.xmlnsmgr)
        Dim mynode As XmlElement

        For Each mynode In mynodes
            myLVItem = MakeListViewItem(mynode)
            myLVItem.Tag = mynode
            If Not myLVItem Is Nothing Then
                lsvLayouts.Items.Add(myLVItem)
            End If
        Next
        lsvLayouts.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Row type used for every item. Id is simply the displayed Text, LongText feeds the tooltips,
    ''' and Tag holds the provider element, or Nothing for the "new" row.
    ''' </summary>
    Friend Class MyListViewItem
        Inherits ListViewItem

        Public mID As String
        Public ItemType As String

        Public SmallImage As String
        Public LargeImage As String
        Public LargeImageIndex As Integer
        Public LongText As String
        Public Folder As Boolean
        Public Property Id() As String
            Get
                Return Me.Text
            End Get
            Set(ByVal Value As String)
                Me.Text = Value
            End Set
        End Property


        Sub New(ByVal iID As String, ByVal iSmallImage As String, ByVal iLargeImage As String, _
            ByVal iTypename As String, ByVal iLongText As String, ByVal iFolder As Boolean, _
            ByVal iSmallImageIndex As Integer, ByVal iLargeImageIndex As Integer, _
            ByVal iVisible As Boolean)
            MyBase.New(iID)
            Id = iID
            LargeImage = iLargeImage
            LongText = iLongText
            ItemType = iTypename
            Folder = iFolder
            ' ImageIndex selects from the list view's small image list, so callers pass indexes
            ' already translated by SafeSmallImageIndex.
            ImageIndex = iSmallImageIndex
            LargeImageIndex = iLargeImageIndex
        End Sub

        Friend Sub UpdateInformationFromNode()
            ' Rebuilds the row's text and tooltip from the element in Tag through WebDataProvider,
            ' so Tag must hold an XmlElement.
            Dim myDP As WebDataProvider = New WebDataProvider(CType(Tag, XmlElement))

            Text = myDP.ID
            LongText = myDP.ToolTipLongText
        End Sub

    End Class

    Private Function MakeListViewItem(ByVal iNode As Xml.XmlElement) As MyListViewItem
        ' Nothing produces the fixed "new data provider..." row with localized text and tooltip;
        ' its Tag stays Nothing.
        If iNode Is Nothing Then
            Dim mytxt As String = WADR3Text.WADText("422", "new data provider...")
            Dim myTTTxt As String = WADR3Text.WADText("421", "Double click to create new data provider")
            Return New MyListViewItem(mytxt, "", "", "QUERY_VIEW_DATA_PROVIDER", myTTTxt, False, SafeSmallImageIndex(455), SafeSmallImageIndex(344), True)

        End If
        Dim mySmallImage As String
        ' Name is the qualified name, so only an element written with the bi prefix gets the data
        ' provider icon; any other gets the unknown icon.
        If iNode.Name = "bi:data_provider" Then
            mySmallImage = WADDirectories.WADMDLANGMIMEToURN("STDIMG\data_provider_icon.gif")
        Else
            mySmallImage = WADDirectories.WADMDLANGMIMEToURN("STDIMG\unknown.bmp")
        End If
        ' Folders have no long name which equals they have the name of the form

        ' Fill the listview with lvItems representing the attributions...
        ' But different items for filled and unfilled...
        Dim myiname As String = BExXMLServices.BExXMLShared.ParseAttrStringVal(iNode, "name", "no iname!!!")
        Dim mytype As String = BExXMLServices.BExXMLShared.ParseAttrStringVal(iNode, "type", "no type!!!")
        Dim myDP As WebDataProvider = New WebDataProvider(iNode)
        Dim myLongText As String = myDP.ToolTipLongText
        Dim ismissinginfo As Boolean = BExXMLServices.BExXMLShared.ParseAttrBoolVal(iNode, "iserror", False)
        ' One icon serves both image slots. Its shared-list index from
        ' ImageListIndexOrLoadFromFile is translated into imgSmall by SafeSmallImageIndex.
        MakeListViewItem = New MyListViewItem(myiname, mySmallImage, mySmallImage, mytype, _
                                myLongText, False, _
                    SafeSmallImageIndex(BExSharedImageList.ImageListIndexOrLoadFromFile(mySmallImage)), _
                    SafeSmallImageIndex(BExSharedImageList.ImageListIndexOrLoadFromFile(mySmallImage)), _
                            ismissinginfo)

        MakeListViewItem.Tag = iNode


    End Function


    ''' <summary>
    ''' Copies an image from BExSharedImageList.SmallImageList into this control's imgSmall once and
    ''' returns its local index. Example: a first call with 7, while imgSmall holds 3 images, adds
    ''' the bitmap at index 3 and caches "7" to 3. Later calls with 7 return 3 without adding
    ''' anything.
    ''' </summary>
    Function SafeSmallImageIndex(ByVal iIndex As Integer) As Integer
        Dim myStrIndex As String = iIndex.ToString
        If Name2IndexSmall.ContainsKey(myStrIndex) Then
            Return Name2IndexSmall(myStrIndex)
        End If

        Dim myBMP As Drawing.Bitmap = BExSharedImageList.SmallImageList.Images(iIndex)
        imgSmall.Images.Add(myBMP)
        Dim myIndex As Integer = imgSmall.Images.Count - 1
        Name2IndexSmall.Add(myStrIndex, myIndex)

        Return Name2IndexSmall(myStrIndex)
    End Function


    ' Here potential functionality:
    ' Show the appropriate properties for an elementary property
    Private Sub lsvLayout_AfterSelect(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvLayouts.SelectedIndexChanged
        ' Only the first selected row drives the tooltip; when nothing is selected, the tooltip is
        ' cleared.
        If Not lsvLayouts.SelectedIndices.Count > 0 Then
            ' Reset the tooltiptext of the view.
            WADfrmMainWindow.ToolTip1.SetToolTip(lsvLayouts, "")
        Else
            Dim myLVItem As ListViewItem = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            Try
                WADfrmMainWindow.ToolTip1.SetToolTip(lsvLayouts, CType(myLVItem, MyListViewItem).LongText)
            Catch ex As Exception
                ' A row that is not a MyListViewItem falls back to the localized double-click
                ' hint.
                Log.Debug.Fail("WHY!", "")
                WADfrmMainWindow.ToolTip1.SetToolTip(lsvLayouts, txtDoubleClick)
            End Try
        End If
    End Sub

    Private Shared mtxtDoubleClick As String
    Private Shared ReadOnly Property txtDoubleClick() As String
        Get
            ' In VB, comparing Nothing with String.Empty by = gives True, so the text is fetched
            ' on first access and cached in the shared field for all instances.
            If mtxtDoubleClick = String.Empty Then
                mtxtDoubleClick = WADR3Text.WADText("420", "Doubleclick on an data provider")
            End If
            Return mtxtDoubleClick
        End Get
    End Property

    ' Give a meaningful tooltip
    Private Sub lsvLayout_MouseOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles lsvLayouts.MouseMove


        ' The tooltip follows the row under the pointer. The cast assumes every row is a
        ' MyListViewItem, which holds for rows added by this class.
        Dim myLVItem As ListViewItem = lsvLayouts.GetItemAt(e.X, e.Y)
        If Not myLVItem Is Nothing Then
            WADfrmMainWindow.ToolTip1.SetToolTip(lsvLayouts, CType(myLVItem, MyListViewItem).LongText)
        Else
            WADfrmMainWindow.ToolTip1.SetToolTip(lsvLayouts, "")
        End If

    End Sub


    Private Sub lsvLayout_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lsvLayouts.DoubleClick

        If Not lsvLayouts.SelectedIndices.Count > 0 Then Exit Sub
        Dim myLVItem As ListViewItem = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))

        Try
            ' Errors from maintenance are logged and swallowed, so a failing dialog does not
            ' escape the event handler.
            MaintainDP(myLVItem)
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
        End Try


    End Sub

    Private Sub MaintainDP(ByVal iLSVNode As ListViewItem)
        ' Every path below calls State.Free once for this Busy, including the Catch, which frees
        ' before rethrowing.
        State.Busy([Call].Umbenennen, "Data Provider Maintain", Nothing)
        Try
            Dim myMode As WADdlgMaintainDP.EnumFrmMaintainDPMode = WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle
            Dim myDialogResult As WADdlgMaintainDP.MaintainDPDialogResult
            ' For the "new" row, a placeholder element named '??' is inserted. AddDroppedNode then
            ' calls MaintainDP again for the inserted row, because its name contains '?'.
            If CType(iLSVNode, MyListViewItem).Tag Is Nothing Then
                'Insert a new datarow...
                Dim mystr As String = "<bi:data_provider xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp' name='??' type='QUERY_VIEW_DATA_PROVIDER' />"
                AddDPString(mystr)
                State.Free()
            Else
                If Not CType(iLSVNode, MyListViewItem).Tag Is Nothing Then
                    Dim mytagobj As Object = CType(iLSVNode, MyListViewItem).Tag
                    Dim myTag As Xml.XmlElement = CType(mytagobj, Xml.XmlElement)
                    ' A '?' anywhere in the name marks an unfinished placeholder and opens the
                    ' dialog in Create mode. Example: the name '??' gives IndexOf 0, so Create;
                    ' 'DP_1' gives -1, so ModeSingle.
                    If myTag.HasAttribute("name") AndAlso _
                            myTag.GetAttribute("name").IndexOf("?") > -1 Then
                        myMode = WADdlgMaintainDP.EnumFrmMaintainDPMode.Create
                    Else
                        myMode = WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle
                    End If
                Else
                    myMode = WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeSingle
                End If
                myDialogResult = WADdlgMaintainDP.MaintainDP(CType(iLSVNode.Tag, XmlElement), myMode)

                ' Both dialog results refresh the row from its element, so whatever the node now
                ' holds is shown regardless of the user's choice.
                Select Case myDialogResult
                    Case WADdlgMaintainDP.MaintainDPDialogResult.OK
                        CType(iLSVNode, MyListViewItem).UpdateInformationFromNode()
                    Case Else
                        CType(iLSVNode, MyListViewItem).UpdateInformationFromNode()

                End Select

                State.Free()
            End If
        Catch ex As Exception
            State.Free()
            Throw
        End Try

    End Sub

    Private Function GetSelectedDPItem() As String
        ' Returns the displayed text of the first selected row, or Nothing when nothing is
        ' selected or the row is not a MyListViewItem.
        If lsvLayouts.SelectedIndices.Count > 0 Then
            Dim myLVItem As ListViewItem = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            Try
                Return CType(myLVItem, MyListViewItem).Id
            Catch ex As Exception
            End Try
        End If
        Return Nothing
    End Function

    Private Function GetSelectedListItem() As MyListViewItem
        ' Returns Nothing when nothing is selected or the cast fails; callers must check, as
        ' DelSelectedItem does.
        If lsvLayouts.SelectedIndices.Count > 0 Then
            Dim myLVItem As ListViewItem = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
            Try
                Return CType(myLVItem, MyListViewItem)
            Catch ex As Exception
            End Try
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Searches linearly by the element's name attribute, skipping the "new" row and any row
    ''' without an element Tag. GetAttribute returns an empty string for a missing attribute, which
    ''' is reported as a debug failure instead of being matched. An exception on any row is
    ''' swallowed and the search moves on.
    ''' </summary>
    Private Function GetListItem(ByVal iName As String) As MyListViewItem
        Dim myLSVItem As ListViewItem
        Dim i As Integer
        Dim max As Integer
        max = lsvLayouts.Items.Count
        For i = 0 To max - 1 Step 1
            myLSVItem = lsvLayouts.Items(i)
            Try
                Dim myLSVItemEx As MyListViewItem = CType(myLSVItem, MyListViewItem)
                If TypeOf myLSVItemEx.Tag Is Xml.XmlElement Then
                    Dim myTag As Xml.XmlElement = CType(myLSVItemEx.Tag, Xml.XmlElement)
                    Dim myName As String
                    myName = myTag.GetAttribute("name")
                    If Not myName Is Nothing AndAlso Not myName.Equals(String.Empty) Then
                        If myName = iName OrElse myName.Equals(iName) Then
                            Return myLSVItemEx
                        End If
                    Else
                        Log.Debug.Fail("How is it possible that a DP node does not have a name???", "")
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
        Return Nothing
    End Function

    ' Is needed for multiple selection ;-)
    Private mDragBoxFromMouseDown As Rectangle
    ''' <summary>
    ''' Holds the row pressed last; the delete and context menu paths clear it so a removed row is
    ''' not dragged.
    ''' </summary>
    Private mDDStartLVItemUnderMouseToDrag As ListViewItem

    ''' <summary>
    ''' A press on a row remembers it and a box of the system's drag size around the pointer; a
    ''' move out of that box with the button held starts the drag (ListDragSource_MouseMove).
    ''' </summary>
    Private Sub ListDragSource_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        mDDStartLVItemUnderMouseToDrag = lsvLayouts.GetItemAt(e.X, e.Y)
        If mDDStartLVItemUnderMouseToDrag Is Nothing Then
            mDragBoxFromMouseDown = Rectangle.Empty
        Else
            ' The box is centered on the press point. Example: with a 4x4 DragSize and a press at
            ' (100,50), the box covers x 98 to 101 and y 48 to 51, so moving to (103,50) starts
            ' the drag.
            mDragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
        End If
    End Sub
    Private indexOfItemUnderMouseToDrag As Integer

    Private Sub ListDragSource_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles lsvLayouts.MouseUp
        ' Releasing the button empties the box, so later moves cannot start a drag without a new
        ' press.
        mDragBoxFromMouseDown = Rectangle.Empty
    End Sub

    Private Sub ListDragSource_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles lsvLayouts.MouseMove

        ' Runs alongside lsvLayout_MouseMove, which sets the tooltip on the same event.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            If mDragBoxFromMouseDown <> Rectangle.Empty And
              Not mDragBoxFromMouseDown.Contains(e.X, e.Y) Then
                ' The "new" row has no element to drag.
                If mDDStartLVItemUnderMouseToDrag Is Nothing OrElse mDDStartLVItemUnderMouseToDrag.Tag Is Nothing Then
                    Exit Sub ' No item available
                End If
                ' if ddstartlsvitemundermousetodrag is set then...
                Dim myDropResult As DragDropEffects = Me.DoDragDrop(WADsClipBoardGeneration.GetDataObject(CType(mDDStartLVItemUnderMouseToDrag.Tag, XmlElement).OuterXml, WADsClipBoardGeneration.EnumCBTypes.QUERY_VIEW_DATA_PROVIDER, "", 16, 16), DragDropEffects.Copy)
                If myDropResult = DragDropEffects.Move Then
                    lsvLayouts.Items.Remove(mDDStartLVItemUnderMouseToDrag)
                End If
            End If
        End If
    End Sub

    ' Here potential functionality:
    Private Sub DP_List_OnKeypress(ByVal sender As Object, ByVal iArgs As KeyEventArgs) _
                    Handles lsvLayouts.KeyDown

        ' Return, copy, cut and delete need exactly one selected row; paste below works with any
        ' selection.
        If lsvLayouts.SelectedItems.Count <> 1 Then
            ' Only single layouts are allowed...
        Else
            If cReturn.isKey(iArgs) Then
                Dim myLVItem As ListViewItem = lsvLayouts.Items(lsvLayouts.SelectedIndices(0))
                ' Return on the "new" row creates a placeholder provider, just as double clicking
                ' it does.
                MaintainDP(myLVItem)
            End If
            If cCopy.isKey(iArgs) Then
                CPClipboard(lsvLayouts.SelectedItems(0))
            End If
            If cCut.isKey(iArgs) Then
                ' Cut copies first and then asks for delete confirmation. If the user answers No,
                ' the copy stays on the clipboard and the row stays in place.
                CPClipboard(lsvLayouts.SelectedItems(0))
                DelSelectedItem()
            End If
            If cDelete.isKey(iArgs) Then
                DelSelectedItem()
            End If
        End If
        If cPaste.isKey(iArgs) Then PasteItem()
    End Sub


    Private Sub DelSelectedItem()
        ' Let's first try delete single layouts...
        ' no such layout -> no delete
        Dim myLVItem As MyListViewItem = GetSelectedListItem()
        ' Does nothing when there is no selection, and nothing for the "new" row, which must
        ' always remain.
        If myLVItem Is Nothing Then
            ' No item selected... do nothing
            Exit Sub
        ElseIf myLVItem.Tag Is Nothing Then
            ' This is the "new" dp entry, I can't delete it :-)
            Exit Sub
        End If
        Log.Debug.Assert(myLVItem IsNot Nothing, "No information provided", "")
        Dim myAnswer As MsgBoxResult

        myAnswer = Message.QuestionYesNo(WADR3Text.WADText("X03", "Deletion of Data Provider"), _
            WADR3Text.WADText("X04", "Do you really want to delete this Data Provider?"))

        ' This method does not touch lsvLayouts itself; HandlesDataproviderRemoved drops the row
        ' by name when the template raises DataproviderRemoved.
        If myAnswer = MsgBoxResult.Yes Then
            ' So let's delete the selected layout from the doc
            WADTemplateManipulator.RemoveMItem(CType(myLVItem.Tag, XmlElement))
            ' Berufsmäßig paranoid...
            mLastContextMenuListViewItem = Nothing
            ' References to the deleted row held for dragging and for the context menu are
            ' cleared, so no later move or menu click acts on it.
            mDDStartLVItemUnderMouseToDrag = Nothing
            mDragBoxFromMouseDown = Rectangle.Empty
            ' and let's maintain the document stack
            WADWindowController.ActiveTemplateForm.CheckAndCreateRestorePoint()
        End If
    End Sub

    ''' <summary>
    ''' Adds the data provider whose XML the clipboard holds as text (e.g. after a copy here).
    ''' </summary>
    Private Sub PasteItem()
        Dim myText As String = Clipboard.GetText()
        ' The prefix check is case-sensitive here, unlike the drag checks, which lower-case first.
        ' The text must also pass isBIXMLSubTree before it is inserted.
        If myText.StartsWith("<bi:data_provider") AndAlso WADsBIXDoc.isBIXMLSubTree(myText) Then AddDPString(myText)
    End Sub

    Private Sub CPClipboard(ByVal iLVItem As ListViewItem)
        ' The "new" row has no element to copy.
        If iLVItem Is Nothing OrElse iLVItem.Tag Is Nothing Then
            Exit Sub
        End If
        Dim myDataObject As DataObject = WADsClipBoardGeneration.GetDataObject(CType(iLVItem.Tag, XmlNode).OuterXml, WADsClipBoardGeneration.EnumCBTypes.QUERY_VIEW_DATA_PROVIDER, "", 16, 16)
        ' A Nothing data object leaves the clipboard unchanged.
        If myDataObject Is Nothing Then
            Exit Sub
        End If
        Dim mybool As Boolean = WADsClipBoardGeneration.SystemServices.SetClipboard(myDataObject)
    End Sub

    ' Ok, let's change the cursor in dependence of the drop target.
    Private Sub DPList_OnDragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles lsvLayouts.DragEnter

        ' Text is read with conversion allowed. A Nothing result also counts as empty, because
        ' VB's = treats Nothing as String.Empty.
        Dim myStr As String = e.Data.GetData(DataFormats.Text, True)

        ' When the dragged data carries no text, the text on the clipboard held by SystemServices
        ' is checked instead.
        If myStr = String.Empty _
        AndAlso WADsClipBoardGeneration.SystemServices.GetClipboard IsNot Nothing _
        AndAlso WADsClipBoardGeneration.SystemServices.GetClipboard.GetDataPresent(DataFormats.Text, False) = True Then
            myStr = WADsClipBoardGeneration.SystemServices.GetClipboard.GetData(DataFormats.Text, False)
            Log.Push("Data is : " & myStr)
        End If
        If Not myStr = String.Empty Then
            ' Applies a case-insensitive prefix test and then a structure test; only data that
            ' passes both gets Copy.
            If myStr.ToLower.StartsWith("<bi:data_provider") Then
                ' Check if the string represent a data_provider
                If WadsBIXDoc.isBIXMLSubTree(myStr) Then
                    e.Effect = DragDropEffects.Copy
                    Exit Sub
                End If
            End If
        End If
        ' Any other data gets None, so the list refuses the drop and DragDrop is not raised for
        ' it.
        e.Effect = DragDropEffects.None
    End Sub

    Private Sub DPList_OnDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
    Handles lsvLayouts.DragDrop
        ' Uses the same text source as DPList_OnDragEnter. Only the prefix is rechecked here,
        ' since the structure test ran at DragEnter.
        Dim myStr As String = e.Data.GetData(DataFormats.Text, True)
        If myStr = String.Empty _
        AndAlso WADsClipBoardGeneration.SystemServices.GetClipboard IsNot Nothing _
        AndAlso WADsClipBoardGeneration.SystemServices.GetClipboard.GetDataPresent(DataFormats.Text, False) = True Then
            myStr = WADsClipBoardGeneration.SystemServices.GetClipboard.GetData(DataFormats.Text, False)
        End If
        If Not myStr = String.Empty Then
            If myStr.ToLower.StartsWith("<bi:data_provider") Then
                AddDPString(myStr)
            End If
        End If
    End Sub

    Friend Sub AddDPString(ByVal iDPString As String)
        ' Parsing the string into an element for the template can fail. Nothing from that step, or
        ' from resolving naming conflicts against MyTemplate, ends the add silently.
        Dim myXmlElement As XmlElement = WADTemplateManipulator.PrepareStringForTemplateInsertion(iDPString)
        If myXmlElement Is Nothing Then Exit Sub

        myXmlElement = WADTemplateManipulator.ForceResolveOfNamingConflict(Me.MyTemplate, myXmlElement)
        If myXmlElement Is Nothing Then Exit Sub
        AddDroppedNode(myXmlElement)
    End Sub

    Private Sub AddDroppedNode(ByVal iXMLNode As XmlNode)
        lsvLayouts.SuspendLayout()
        Try
            Dim myDestNode As XmlElement
            ' A whole document is reduced to its first child, so InjectMDItem receives the element
            ' itself.
            If iXMLNode.NodeType = XmlNodeType.Document Then
                iXMLNode = iXMLNode.FirstChild
            End If
            Log.Push(Log.Level.Important, "$AddDroppedNode " & iXMLNode.OuterXml & "$")

            ' Will create the command for me
            myDestNode = Me.MyTemplate.InjectMDItem(CType(iXMLNode, XmlElement))
            ' The element is injected into the template first. The row is then looked up by the
            ' returned node, and the dialog opens only for placeholder names containing '?', such
            ' as the one inserted for the "new" row.
            WADTemplateManipulator.AnnounceNewDataprovider(myDestNode)
            Dim myLVItem As ListViewItem = Me.GetListViewItem(myDestNode)
            ' So, now everthing is ok, we can trigger the maintaindp function
            If myDestNode.HasAttribute("name") AndAlso _
                    myDestNode.GetAttribute("name").IndexOf("?") > -1 Then
                Me.MaintainDP(myLVItem)
            End If
            ' Exit Sub inside Try still runs Finally, so ResumeLayout always follows
            ' SuspendLayout, even when an exception escapes.
            Exit Sub
        Finally
            lsvLayouts.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the item by node identity first, then by comparing mID with the name.
    ''' Returns Nothing when neither matches.
    ''' </summary>
    Private Function GetListViewItem(ByVal iXMLElement As XmlElement) As MyListViewItem
        For Each myLVItem As MyListViewItem In lsvLayouts.Items
            If myLVItem.Tag Is iXMLElement _
            Then
                Return myLVItem
            End If
        Next
        For Each myLVItem As MyListViewItem In lsvLayouts.Items
            If myLVItem.mID = iXMLElement.GetAttribute("name") Then
                Return myLVItem
            End If
        Next
    End Function

    ' Abort displays on Esc or Right Click
    Private Sub lsvLayouts_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) _
    Handles lsvLayouts.QueryContinueDrag

        'First, Check for the Escape key.
        If e.EscapePressed = True Then
            ' Cancel ends the drag without a drop.
            e.Action = DragAction.Cancel
            Exit Sub
        End If

        ' Right mouse button
        If (e.KeyState And 2) <> 0 Then
            e.Action = DragAction.Cancel
        End If
    End Sub

    Private Sub WADctlViewDPList_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) _
        Handles MyBase.Load
        ' Menu captions are localized on load, with English fallbacks.
        Me.cmnDelete.Text = WADR3Text.WADText("025", "Delete")
        Me.cmnProperties.Text = WADR3Text.WADText("034", "Properties...")
    End Sub


    ' Handle context menu events
    Private Sub cmnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnDelete.Click
        ' Acts on the row remembered for the context menu, not on the current selection. It clears
        ' that row and the drag state before the confirmation dialog.
        Dim myLVItem As ListViewItem = mLastContextMenuListViewItem
        mLastContextMenuListViewItem = Nothing
        mDragBoxFromMouseDown = Rectangle.Empty
        mDDStartLVItemUnderMouseToDrag = Nothing

        Log.Debug.Assert(myLVItem IsNot Nothing, "No information provided", "")
        Dim myAnswer As MsgBoxResult
        myAnswer = Message.QuestionYesNo( _
            WADR3Text.WADText("X03", "Deletion of Data Provider"), _
            WADR3Text.WADText("X04", "Do you really want to delete this Data Provider?"))

        If myAnswer = MsgBoxResult.Yes Then
            ' So let's delete the selected layout from the doc
            WADTemplateManipulator.RemoveMItem(CType(myLVItem.Tag, XmlElement))
            ' Paranoja
            mLastContextMenuListViewItem = Nothing
            mDDStartLVItemUnderMouseToDrag = Nothing
            mDragBoxFromMouseDown = Rectangle.Empty
            ' A restore point is taken only when the delete was confirmed.
            WADWindowController.ActiveTemplateForm.CheckAndCreateRestorePoint()
        End If
    End Sub

    Private Sub cmnProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnProperties.Click
        ' Like cmnDelete_Click, takes and clears the remembered row before opening the dialog;
        ' drag state is reset on both sides of MaintainDP.
        Dim myLVItem As ListViewItem = mLastContextMenuListViewItem
        mLastContextMenuListViewItem = Nothing
        mDragBoxFromMouseDown = Rectangle.Empty
        mDDStartLVItemUnderMouseToDrag = Nothing

        Log.Debug.Assert(myLVItem IsNot Nothing, "No information provided", "")

        MaintainDP(myLVItem)

        mDDStartLVItemUnderMouseToDrag = Nothing
        mDragBoxFromMouseDown = Rectangle.Empty

    End Sub

    ''' <summary>
    ''' Holds the row the context menu acts on. ctxMenuDP shows its entries only while this is set,
    ''' and both menu handlers clear it.
    ''' </summary>
    Private mLastContextMenuListViewItem As ListViewItem

    Private Sub ctxMenuDP_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctxMenuDP.Popup
        ' change the context menu according to the selected item.

        ctxMenuDP.MenuItems.Clear()
        ' The menu is rebuilt on each popup; with no remembered row it stays empty.
        If Not mLastContextMenuListViewItem Is Nothing Then
            ctxMenuDP.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnProperties, Me.cmnSep, Me.cmnDelete})
        End If

    End Sub
End Class
