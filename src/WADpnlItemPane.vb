' Builds a palette of Web items from the item-tree XML resource and turns drags or menu clicks on
' those items into template insertions. Load reads each GROUP and its ITEM descendants into one
' GroupBarItem with a GroupView, and the shared BuildMenu reads the same tree into insert-menu
' entries whose clicks call WADTemplateManipulator.CreateItem. A press on an item arms a drag box,
' and a move out of it with the left button held puts text, RTF and HTML snippets on the clipboard
' and into a DoDragDrop. The snippets come from the shared ItemClipBoardCache, which parses
' snippet files into one dictionary per format on the first miss. The two IWADPane visibility
' properties raise events that tell listeners about pane state.
Option Explicit On 
Option Strict On
Option Infer Off

Imports System.Xml
Imports System.ComponentModel
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.ui

Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExFileServices
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices


Partial Public Class WADpnlItemPane
    Implements wadconst.IWADPane


    ''' <summary>
    ''' Shared, so every pane instance and the shared SetClipboardByType read the same dictionaries
    ''' and load each snippet file into the same cache.
    ''' </summary>
    Public Shared sCBCache As New ItemClipBoardCache


#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        mInitializing = True
        ' mLoaded starts False so that the Load handler builds the groups; it becomes True only
        ' once Load has processed a group that is not skipped.
        mLoaded = False
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mInitializing = False

        ' A press on the bar itself has a GroupBar sender, not a GroupView, so the handler clears
        ' the drag item and the box, and no drag starts.
        AddHandler grpWebItems.MouseDown, AddressOf ListDragSource_MouseDown
    End Sub 'New
#End Region

#Region "Members"
    Private mInitializing As Boolean
    Private i As Integer
#End Region

    ''' <summary>
    ''' Raised on every UserVisible assignment and on every VisibleChanged of the control.
    ''' </summary>
    Public Event WindowStateChanged()
    ''' <summary>
    ''' Raised on both GotFocus and LostFocus, so listeners must read the focus state themselves.
    ''' </summary>
    Public Event WindowFocusChanged()

    Private Sub wdbWebItemList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtAccessibility.Text = WADR3Text.WADText("965", "If you want to insert Web items into the active Web Template, use the Insert menu")
        Dim IT As New BExXMLDoc
        ' A second Load logs a failure and returns before Init or the group building, so groups
        ' are not added twice.
        If mLoaded Then
            Log.Debug.Fail("Multi", "")
            Exit Sub
        End If

        Init()

        ' BuildMenu loads the same resource with the same XPath, so the palette and the insert
        ' menu list the same groups.
        IT.LoadFile(Resources.ItemTree0xml)
        Dim ItemGroupNodes As XmlNodeList = IT.SelectNodes("//bi:ITEMTAB/bi:GROUP", BINamespaceManager.xmlnsmgr)
        If ItemGroupNodes Is Nothing Then
            Exit Sub
        End If

        For Each ln As XmlElement In ItemGroupNodes
            'CUSTOMIZING HIDDEN ITEMS
            Dim szMDITEMNAME As String = ln.GetAttribute("MDITEMNAME")
            ' Only a group named exactly IGR_HIDDEN_ITEMS is skipped here, while BuildMenu skips
            ' any group whose name contains HIDDEN; the UnhideHidden setting turns off both
            ' checks.
            If szMDITEMNAME = "IGR_HIDDEN_ITEMS" AndAlso PubSettings.AppSettings.UnhideHidden = False Then

            Else
                Dim GbItem As New GroupBarItem
                Dim iGroup As New GroupView
                iGroup.BackColor = Color.White

                GbItem.BackColor = Color.White
                GbItem.Text = ln.GetAttribute("MDITEMNAME")
                GbItem.BackColor = Color.White
                iGroup.BackColor = Color.White

                'CUSTOMIZING CAPTIONS
                Dim customCaption As String = WADcMetadata.getNonMItem(GbItem.Text).Caption
                ' Falls back to the raw MDITEMNAME when the metadata caption is empty.
                GbItem.Text = HelperFunctions.IIfString(customCaption = String.Empty, GbItem.Text, customCaption)
                'CUSTOMIZING CAPTIONS

                GbItem.Client = iGroup
                iGroup.SmallImageList = BExSharedImageList.SmallImageList
                iGroup.ImageSpacing = 1
                iGroup.ItemYSpacing = 1
                iGroup.ItemXSpacing = 1
                iGroup.ThemesEnabled = True
                grpWebItems.VisualStyle = Syncfusion.Windows.Forms.VisualStyle.Office2003
                grpWebItems.ThemesEnabled = True
                ' Groups with no ITEM descendants are not added to the bar and get no mouse or
                ' selection handlers. cnt is then reused for the index that Add returns.
                Dim cnt As Integer = AddItems(ln, iGroup)
                If cnt > 0 Then
                    iGroup.SmallImageView = True
                    cnt = grpWebItems.GroupBarItems.Add(GbItem)
                    AddHandler iGroup.MouseDown, AddressOf ListDragSource_MouseDown
                    AddHandler iGroup.MouseMove, AddressOf ListDragSource_MouseMove
                    AddHandler iGroup.MouseUp, AddressOf ListDragSource_MouseUp
                    AddHandler iGroup.GroupViewItemSelected, AddressOf GroupView_GroupViewItemSelected
                End If
                Log.Push("Load ctlItemList2!")
                mLoaded = True
                iGroup.Font = Font
                iGroup.Refresh()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects ITEM elements at any depth below the group, not only direct children. Each
    ''' GroupViewItem's Tag holds the MDITEMNAME, which the drag and the description lookups read
    ''' back later. Returns the number of selected nodes, and Load uses it to decide whether the
    ''' group is shown.
    ''' </summary>
    Private Function AddItems(ByVal ln As XmlElement, ByVal iGroup As GroupView) As Integer
        Dim xnLeaveEl As XmlNodeList = ln.SelectNodes(".//bi:ITEM", BINamespaceManager.xmlnsmgr)

        For Each el As XmlElement In xnLeaveEl
            Dim mdName As String = el.GetAttribute("MDITEMNAME")
            Dim GroupViewItem As New GroupViewItem(WADsMDItemMetaDataParameter.GetMDItem(mdName).Caption, WADsMDItemMetaDataParameter.MDITEMIconIndex(mdName), mdName)

            iGroup.GroupViewItems.Add(GroupViewItem)
        Next
        Return xnLeaveEl.Count
    End Function

    ''' <summary>
    ''' Called from Load before any groups are built.
    ''' </summary>
    Friend Sub Init()
        InitTexts()
        grpWebItems.ThemesEnabled = True
        grpWebItems.VisualStyle = Syncfusion.Windows.Forms.VisualStyle.Office2003
    End Sub

    Private Sub InitTexts()
        ' Each menu text comes from the text pool by key, with the English string as the fallback.
        BExGlobal.InitDialog(Me, Me.Controls, True, True, Nothing, Nothing)
        Me.mnuItemEdit.Text = BExTextPool.R3Text("ID_WP_MNU_ITEM_EDIT", "Edit Web item")
        Me.mnuItemDelete.Text = BExTextPool.R3Text("ID_WP_MNU_ITEM_DELETE", "Delete Web item")
        Me.mnuItemDocs.Text = BExTextPool.R3Text("ID_DLG_MNU_DOCUMENTATION", "Documents")
        Me.mnuItemSetProps.Text = BExTextPool.R3Text("ID_WP_MNU_ITEM_SETPROPS", "Set properties for current template")
    End Sub

    ''' <summary>
    ''' Gets the three snippet formats for the type name, puts them on the clipboard and then runs a
    ''' blocking DoDragDrop that allows Copy or Move. Any exception, including a failure to read a
    ''' snippet file, is logged and swallowed so the mouse handler keeps running.
    ''' </summary>
    Private Function StartDragOperation(ByVal iTypename As String, ByVal igrV As GroupView) As Boolean

        Dim sSave As String = iTypename
        Dim sText As String = iTypename


        ' The result is discarded, but on the first call this call loads the RTF dictionary.
        sCBCache.GetRTFSafe(sSave)
        Dim da As New DataObject
        Try
            'creates a dataobject
            da.SetData(DataFormats.Text, True, sCBCache.GetTXTSafe(sSave))
            da.SetData(DataFormats.Rtf, False, sCBCache.GetRTFSafe(sText))
            da.SetData(DataFormats.Html, False, sCBCache.GetHTMLSafe(sSave))
            ' The clipboard is set before the drag, so the item can still be pasted after a drop
            ' is cancelled.
            Dim bret As Boolean = WADsClipBoardGeneration.SystemServices.SetClipboard(da)

            Dim effekt As DragDropEffects = igrV.DoDragDrop(da, DragDropEffects.Copy Or DragDropEffects.Move)

            Select Case effekt
                Case DragDropEffects.Copy, DragDropEffects.Move
                Case Else
            End Select

        Catch exp As Exception
            Log.Debug.Exception("$ Do the D&D crashed: ", exp)
        End Try


    End Function

#Region "Interface implementation"
    '0 = PaneHidden, 1= PaneShown
    Dim mUserVisible As Boolean
    ''' <summary>
    ''' Raises WindowStateChanged on every set, even when the value does not change, while
    ''' IntendedFutureVisibility raises its event only on a change.
    ''' </summary>
    Public Property UserVisible() As Boolean Implements wadconst.IWADPane.UserVisible
        Set(ByVal Value As Boolean)
            mUserVisible = Value
            RaiseEvent WindowStateChanged()
        End Set
        Get
            Return mUserVisible
        End Get
    End Property

    ''' <summary>
    ''' Private, so listeners can attach only through the IWADPane interface.
    ''' </summary>
    Private Event IntendedFutureVisibilityChanged As wadconst.IWADPane.IntendedVisibilityChangedEventHandler Implements wadconst.IWADPane.IntendedVisibilityChanged

    '0 = PaneHidden, 1= PaneShown
    Dim mIntendedFutureVisibility As Boolean
    Public Property IntendedFutureVisibility() As Boolean Implements wadconst.IWADPane.IntendedFutureVisibility
        Set(ByVal Value As Boolean)
            If Value <> mIntendedFutureVisibility Then
                mIntendedFutureVisibility = Value
                ' Passes the new value to the handlers.
                RaiseEvent IntendedFutureVisibilityChanged(mIntendedFutureVisibility)
            End If
        End Set
        Get
            Return mIntendedFutureVisibility
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Set by MouseDown and read by MouseMove; it holds Nothing when the press did not hit an item.
    ''' </summary>
    Private mDDStartLVItemUnderMouseToDrag As GroupViewItem
    Private indexOfItemUnderMouseToDrag As Integer
    ''' <summary>
    ''' Rectangle.Empty means no drag is armed, and MouseMove starts a drag only when this box is
    ''' not empty.
    ''' </summary>
    Private mDragBoxFromMouseDown As Rectangle

    ''' <summary>
    ''' A press on a Web item of a group remembers it and a box of the system's drag size around the pointer; a
    ''' move out of that box with the button held starts the drag (ListDragSource_MouseMove).
    ''' </summary>
    Private Sub ListDragSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Example: if DragSize is 4 by 4, a press at (100,50) gives a box from (98,48) with size 4
        ' by 4, so a move to (102,50) is outside the box and starts a drag.
        mDDStartLVItemUnderMouseToDrag = If(TypeOf sender Is GroupView, TryCast(CType(sender, GroupView).GetItemAt(e.X, e.Y), GroupViewItem), Nothing)
        If mDDStartLVItemUnderMouseToDrag Is Nothing Then
            mDragBoxFromMouseDown = Rectangle.Empty
        Else
            mDragBoxFromMouseDown = New Rectangle(New Point(e.X - SystemInformation.DragSize.Width \ 2, e.Y - SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
        End If
    End Sub


    Private Sub grpWebItems_DragDrop(ByVal sender As Object, _
         ByVal e As System.Windows.Forms.DragEventArgs) _
         Handles grpWebItems.DragDrop


    End Sub

    Private Sub grpWebItems_DragEnter(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.DragEventArgs) _
           Handles grpWebItems.DragEnter
    End Sub

    Private Sub grpWebItems_DragOver(ByVal sender As Object, _
          ByVal e As System.Windows.Forms.DragEventArgs) _
          Handles grpWebItems.DragOver
    End Sub

    ''' <summary>
    ''' Disarms the drag, so a later move with the left button held does nothing until another press
    ''' on an item. The handler is attached to the bar through Handles and to each GroupView in
    ''' Load.
    ''' </summary>
    Private Sub ListDragSource_MouseUp(ByVal sender As Object, _
  ByVal e As System.Windows.Forms.MouseEventArgs) _
  Handles grpWebItems.MouseUp

        mDragBoxFromMouseDown = Rectangle.Empty
    End Sub


    ''' <summary>
    ''' Has two roles. With the left button held it may start a drag, and otherwise it shows the
    ''' description of the hovered item.
    ''' </summary>
    Private Sub ListDragSource_MouseMove(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles grpWebItems.MouseMove

        ' Proceed only if the left button is pressed.
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then

            'If the mouse moves outside the rectangle, start the drag.
            If mDragBoxFromMouseDown <> Rectangle.Empty And _
                Not mDragBoxFromMouseDown.Contains(e.X, e.Y) Then
                ' Proceed with the drag-and-drop, passing in the list item.
                If mDDStartLVItemUnderMouseToDrag Is Nothing Then
                    ' MouseDown sets the item and a non-empty box together, so this check only
                    ' guards a box that is armed without an item.
                    Exit Sub
                End If

                ' The Tag holds the MDITEMNAME that AddItems stored, and the drag starts from the
                ' GroupView that owns the item.
                StartDragOperation(CStr(mDDStartLVItemUnderMouseToDrag.Tag), mDDStartLVItemUnderMouseToDrag.GroupView)

                Dim result As DragDropEffects
                If result = DragDropEffects.Move Then
                End If

            End If
        Else
            ' The hover description is tied to the HighlightedItem of the GroupView under the
            ' pointer; over anything else the text and the tooltip are cleared.
            If TypeOf (sender) Is GroupView Then
                Dim iIndex As Integer = CType(sender, GroupView).HighlightedItem
                If iIndex > -1 Then
                    txtItemInformation.Text = WADsMDItemMetaDataParameter.GetMDItem(CType(CType(sender, GroupView).GroupViewItems(iIndex).Tag, String)).Description
                Else
                    txtItemInformation.Text = ""
                End If
                ' The tooltip is set on the bar here, while selection sets it on the GroupView.
                toolTip.SetToolTip(grpWebItems, txtItemInformation.Text)
            Else
                txtItemInformation.Text = ""
                toolTip.SetToolTip(grpWebItems, txtItemInformation.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Updates the description only when an item is highlighted, and leaves the old text in place
    ''' otherwise.
    ''' </summary>
    Private Sub GroupView_GroupViewItemSelected(ByVal sender As Object, ByVal e As EventArgs)
        Dim iIndex As Integer = CType(sender, GroupView).HighlightedItem
        If iIndex > -1 Then
            txtItemInformation.Text = WADsMDItemMetaDataParameter.GetMDItem(CType(CType(sender, GroupView).GroupViewItems(iIndex).Tag, String)).Description
            toolTip.SetToolTip(CType(sender, GroupView), txtItemInformation.Text)
        End If
    End Sub

    Private mTTCTL As Object
    Private mTTTxt As String
    Private DelegClicked As EventHandler

    ''' <summary>
    ''' Shared, so the insert menu can be built without a pane. Each non-empty group becomes a
    ''' ParentBarItem that is registered in the manager's item list and added under iMnu; the assert
    ''' expects iMnu to start empty.
    ''' </summary>
    Friend Shared Sub BuildMenu(ByVal mfb As Syncfusion.Windows.Forms.Tools.XPMenus.MainFrameBarManager, ByVal iMnu As ParentBarItem)
        Dim IT As New BExXMLDoc
        Log.Debug.Assert(iMnu.Items Is Nothing OrElse iMnu.Items.Count = 0, "No information provided", "")
        IT.LoadFile(Resources.ItemTree0xml)
        Dim ItemGroupNodes As XmlNodeList = IT.SelectNodes("//bi:ITEMTAB/bi:GROUP", BINamespaceManager.xmlnsmgr)
        If ItemGroupNodes Is Nothing Then
            Exit Sub
        End If
        ' Read once, so the whole menu uses one setting value.
        Dim UnhideHidden As Boolean = PubSettings.AppSettings.UnhideHidden
        For Each ln As XmlElement In ItemGroupNodes
            Dim xnLeaveEl As XmlNodeList = ln.SelectNodes(".//bi:ITEM", BINamespaceManager.xmlnsmgr)
            ' Groups without ITEM descendants get no menu entry.
            If xnLeaveEl IsNot Nothing AndAlso xnLeaveEl.Count > 0 Then
                Dim gpname As String = ln.GetAttribute("MDITEMNAME")
                'Hidden Tab nicht einbauen
                If gpname.IndexOf("HIDDEN") = -1 OrElse UnhideHidden Then
                    Dim nametext As String = WADcMetadata.getNonMItem(gpname).Caption
                    Dim gpcaption As String = HelperFunctions.IIfString(nametext = String.Empty, gpname, nametext)
                    'Fill Groups
                    Dim cmi As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem = New ParentBarItem(gpcaption)
                    cmi.ID = "GROUP_IMAGE" + gpname
                    ' This overwrites the previous ID, so the group's effective ID is
                    ' INSERT_ITEM__ followed by the group name.
                    cmi.ID = "INSERT_ITEM__" + gpname
                    cmi.Tag = gpname
                    cmi.CategoryIndex = 2
                    cmi.ImageList = BExSharedImageList.SmallImageList
                    cmi.MergeOrder = 1

                    mfb.Items.Add(cmi)

                    iMnu.Items.Add(cmi)
                    Dim c As Integer = AddItemsToMenu(ln, cmi)
                End If

            End If
        Next
        Log.Push("Loaded WADpnlItemPane")


    End Sub

    ''' <summary>
    ''' Each item becomes a BarItem wired to MnuClicked whose Tag holds the MDITEMNAME. Each BarItem
    ''' is registered in the parent's manager and shown under the parent, with a caption, icon and
    ''' tooltip from the item metadata.
    ''' </summary>
    Private Shared Function AddItemsToMenu(ByVal ln As XmlElement, ByVal iparentMenu As ParentBarItem) As Integer
        Dim xnLeaveEl As XmlNodeList = ln.SelectNodes(".//bi:ITEM", BINamespaceManager.xmlnsmgr)

        For Each el As XmlElement In xnLeaveEl
            Dim mdName As String = el.GetAttribute("MDITEMNAME")
            Dim nmCMI As BarItem = New BarItem(WADsMDItemMetaDataParameter.GetMDItem(mdName).Caption, AddressOf MnuClicked)
            nmCMI.ID = "INSERT_ITEM__" + mdName
            nmCMI.Tag = mdName
            nmCMI.CategoryIndex = 2
            nmCMI.ImageList = BExSharedImageList.SmallImageList
            nmCMI.MergeOrder = 1
            nmCMI.ImageIndex = WADsMDItemMetaDataParameter.MDITEMIconIndex(mdName)
            nmCMI.Tooltip = WADsMDItemMetaDataParameter.MDItemText(mdName)
            iparentMenu.Manager.Items.Add(nmCMI)
            iparentMenu.Items.Add(nmCMI)
        Next
        Return xnLeaveEl.Count
    End Function

    ''' <summary>
    ''' Expects the sender to be a BarItem built by AddItemsToMenu; the cast fails for any other
    ''' sender.
    ''' </summary>
    Public Shared Sub MnuClicked(ByVal eSender As Object, ByVal eArgs As EventArgs)
        Dim iName As String = CStr(CType(eSender, BarItem).Tag)
        WADTemplateManipulator.CreateItem(iName)
    End Sub

    ''' <summary>
    ''' Puts the same three formats on the clipboard as a drag does, without a drag, and returns the
    ''' result of SetClipboard. Unlike StartDragOperation it does not catch exceptions.
    ''' </summary>
    Friend Shared Function SetClipboardByType(ByVal iTypeName As String) As Boolean

        Dim sSave As String = iTypeName
        Dim sText As String = iTypeName


        Dim da As New DataObject
        da.SetData(DataFormats.Text, True, sCBCache.GetTXTSafe(sSave))
        da.SetData(DataFormats.Rtf, False, sCBCache.GetRTFSafe(sText))
        da.SetData(DataFormats.Html, False, sCBCache.GetHTMLSafe(sSave))
        Return WADsClipBoardGeneration.SystemServices.SetClipboard(da)

    End Function

    Private Sub WADpnlItemPane_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        RaiseEvent WindowStateChanged()
    End Sub

    Private Sub MeGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        RaiseEvent WindowFocusChanged()
    End Sub

    Private Sub MeLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        RaiseEvent WindowFocusChanged()
    End Sub

    ''' <summary>
    ''' Toggles the splitter and the description box together, and keeps the tooltip active only
    ''' while the box is hidden, so the description shows in one place.
    ''' </summary>
    Private Sub ShowTextInformation()
        splItemsSplitter.Visible = Not splItemsSplitter.Visible
        txtItemInformation.Visible = Not txtItemInformation.Visible
        toolTip.Active = Not txtItemInformation.Visible
    End Sub

#Region "Members"
    Private mLoaded As Boolean
#End Region

    ''' <summary>
    ''' Keeps one StringDictionary per clipboard format, keyed by item type name. StringDictionary
    ''' stores keys in lower case, so lookups ignore case.
    ''' </summary>
    Public Class ItemClipBoardCache
        Private mRTFDic As New Specialized.StringDictionary
        Private mHTMLDic As New Specialized.StringDictionary
        Private mTXTDic As New Specialized.StringDictionary


        ''' <summary>
        ''' On a miss it rereads the whole RTF file, which keeps existing keys and adds new ones,
        ''' and then tries again. If the key is still missing it logs and returns Nothing. Returned
        ''' values are trimmed, which removes the trailing CR that the parser leaves.
        ''' </summary>
        Friend Function GetRTFSafe(ByVal key As String) As String
            If mRTFDic.ContainsKey(key) Then
                Return mRTFDic.Item(key).Trim
            Else

                LoadDictFile(mRTFDic, rules.ClipboardContent.txtRTF)
                If mRTFDic.ContainsKey(key) Then
                    Return mRTFDic.Item(key).Trim
                End If
                Log.Push("$ Could not find D&D RTF Key: " + key)
                Return Nothing
            End If
        End Function

        Friend Function GetHTMLSafe(ByVal key As String) As String
            If mHTMLDic.ContainsKey(key) Then
                Return mHTMLDic.Item(key).Trim
            Else
                ' The HTML file is the only one parsed with iTrim set. If the key is still missing
                ' after the reload, the function reaches its end and returns Nothing.
                LoadDictFile(mHTMLDic, rules.ClipboardContent.txtHTML, True)
                If mHTMLDic.ContainsKey(key) Then
                    Return mHTMLDic.Item(key).Trim
                End If
                Log.Push("$ Could not find D&D HTML Key: " + key)

            End If
        End Function

        Friend Function GetTXTSafe(ByVal key As String) As String
            If mTXTDic.ContainsKey(key) Then
                Return mTXTDic.Item(key).Trim
            Else
                LoadDictFile(mTXTDic, rules.ClipboardContent.txtTXT)
                If mTXTDic.ContainsKey(key) Then
                    Return mTXTDic.Item(key).Trim
                End If
                ' A missing text key reports a debug failure, not a log entry, and the function
                ' returns Nothing.
                Log.Debug.Fail("Could not load: " + key, "")

            End If
        End Function

        ''' <summary>
        ''' Parses records of the form TYPE=key, CRLF, body, then CRLF--ENDSNIPPET--CRLF. Records
        ''' with an empty key or body are skipped, and the first record with a given key wins.
        ''' </summary>
        Private Shared Function LoadDictFile(ByVal cStringDic As Specialized.StringDictionary, ByVal iFN As String, Optional ByVal iTrim As Boolean = False) As Boolean
            Dim sr As IO.StreamReader = New IO.StreamReader(ResolveFilename(iFN))
            Dim inp As String = sr.ReadToEnd()
            Dim bodyPos As Integer = 0
            Dim endPos As Integer
            Dim startPos As Integer
            Dim rowPos As Integer
            sr.Close()
            'Split String in Parts
            startPos = inp.IndexOf("TYPE=", bodyPos)
            While startPos > -1
                startPos += "TYPE=".Length
                If startPos > 0 Then
                    ' Finds the end marker after the key. Its index points at the CR that starts
                    ' the marker.
                    endPos = inp.IndexOf(vbCrLf & "--ENDSNIPPET--" & vbCrLf, startPos)
                Else
                    endPos = inp.IndexOf(vbCrLf & "--ENDSNIPPET--" & vbCrLf)
                End If
                If endPos = -1 Then
                    ' A record with no end marker takes its body up to the last character of the
                    ' file, and the next search from there finds no TYPE=.
                    endPos = inp.Length - 1
                End If
                If startPos > 0 Then
                    rowPos = inp.IndexOf(vbCrLf, startPos)
                Else
                    rowPos = inp.IndexOf(vbCrLf)
                End If
                If rowPos = -1 Then
                    rowPos = inp.Length
                    bodyPos = rowPos
                Else
                    bodyPos = rowPos + vbCrLf.Length
                End If
                ' Example: in "TYPE=A" CRLF "xy" CRLF "--ENDSNIPPET--" CRLF, startPos is 5, rowPos
                ' is 6 and bodyPos is 8, so the key is "A". endPos is 10, so the body is
                ' Substring(8, 3), which is "xy" plus a CR.
                Dim Rowvalue As String = inp.Substring(startPos, rowPos - startPos)
                Dim sValue As String
                ' Math.Max covers a record whose end marker directly follows the key line. There
                ' rowPos and endPos are both 6 and bodyPos is 8, so the length is 6-8+1 = -1, the
                ' body becomes empty and the record is skipped.
                sValue = inp.Substring(bodyPos, Math.Max(0, endPos - bodyPos + 1))
                ' The next search starts after this body, so a TYPE= inside a body that has an end
                ' marker is not read as a new record.
                bodyPos = endPos
                If iTrim AndAlso sValue <> String.Empty Then
                    sValue = sValue.Trim
                End If
                If Rowvalue <> "" AndAlso sValue <> "" Then
                    If Not cStringDic.ContainsKey(Rowvalue) Then
                        cStringDic.Add(Rowvalue, sValue)
                    End If
                End If
                startPos = inp.IndexOf("TYPE=", bodyPos)
            End While
        End Function

    End Class

End Class
