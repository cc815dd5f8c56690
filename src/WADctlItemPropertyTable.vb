' Shows the properties of one selected web item element in the inherited property grid and keeps
' that grid in step with edits to the element's XML document. A caller sets ActWebItemTag. While
' the control is hidden, the element is parked as pending and VisibleChanged loads it later.
' Otherwise FillPropGrid builds a parameter set, hands it to the base grid, then attaches to the
' owner document. Document change events compare the element's XML with a stored snapshot and, on
' a difference, touch the item in its template and push any width or height change to the template
' layout.
#Region " Imports..."
Imports Microsoft.VisualBasic.Compatibility
Imports System.Windows.Forms
Imports System.Drawing
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExXMLServices ' ??? Necessary evil
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.common.BExSB
Imports Header = com.sap.bi.et.wad.wadconst.DialogsConst.frmTemplateHeader ' dialog constants
Imports BHD = com.sap.bi.et.wad.wadconst.DialogsConst.frmBindHistDlg

#End Region

Public Class WADctlItemPropertyTable
	Inherits prop3.WADctlPropertiesTable
#Region "Declarations"

    ''' <summary>
    ''' Declared WithEvents, so assigning a template hooks its ItemTagUpdated event to
    ''' oMyTemplate_ItemTagUpdated, and setting it to Nothing unhooks it.
    ''' </summary>
    Protected WithEvents oMyTemplate As pageobjects.WebTemplate

    Private oTemplateChangedEventCausedByMe As Boolean = False

    ''' <summary>
    ''' Element currently shown in the grid; mNextWebItemTag holds an element chosen while the
    ''' control was hidden, which VisibleChanged loads once the control becomes visible.
    ''' </summary>
    Private mActWebItemTag As Xml.XmlElement
    Private mNextWebItemTag As Xml.XmlElement

#End Region

#Region "Properties"

    Public Property MyTemplate() As pageobjects.WebTemplate
        Get
            Return oMyTemplate
        End Get
        Set(ByVal newvalue As pageobjects.WebTemplate)
            If Not newvalue Is oMyTemplate Then
                oMyTemplate = newvalue
            End If
            oMyTemplate = newvalue
        End Set
    End Property

    Public Property ActWebItemTag() As Xml.XmlElement
        Get
            ActWebItemTag = mActWebItemTag
        End Get
        Set(ByVal Value As Xml.XmlElement)
            ' Assigning the same element again is skipped, except that assigning Nothing while a
            ' pending element exists still runs. Example: while hidden, setting X parks X in
            ' mNextWebItemTag; setting Nothing afterwards clears it and refills an empty grid.
            If mActWebItemTag Is Value AndAlso (Not Value Is Nothing OrElse mNextWebItemTag Is Nothing) Then
                Exit Property
            End If
            mActWebItemTag = Value
            If Not mActWebItemTag Is Nothing Then
                ' A hidden control does not build the grid now: the element moves to
                ' mNextWebItemTag and mActWebItemTag stays Nothing until VisibleChanged loads it.
                If Not Me.Visible Then
                    mNextWebItemTag = mActWebItemTag
                    mActWebItemTag = Nothing
                Else
                    FillPropGrid()
                End If
            Else
                ' Nothing also drops any pending element, and FillPropGrid then empties the
                ' screen.
                mNextWebItemTag = Nothing
                FillPropGrid()
            End If
        End Set
    End Property

#End Region

    '... -------------------------------------------------------------------------------------------------------------------------
    Public Sub FillPropGrid()
        ' The partial block taken here is released with State.Free on every exit path: empty
        ' element, success and exception.
        State.PartlyBlocked([Call].FillPropertyGrid, "Fill Property Grid", Nothing)
        Log.Push("$ctlPropertyTable:FillPropGrid Start")
        Try
            ' Refresh is switched on for the whole fill and switched off again on each path below.
            MyBase.SetRefresh(True)
            ' Clearing the WithEvents document first unhooks its change handlers, so changes made
            ' while the grid is rebuilt or left empty do not reach mXDoc_NodeChanged;
            ' FillPropGridNew reattaches it at the end.
            mXDoc = Nothing
            If mActWebItemTag Is Nothing Then
                Me.ClearScreen()
                State.Free()
                MyBase.SetRefresh(False)
                Exit Sub
            End If
            FillPropGridNew(mActWebItemTag)
            State.Free()
            MyBase.SetRefresh(False)
        Catch ex As Exception
            MyBase.SetRefresh(False)
            Log.Debug.Exception(ex, Nothing)
            State.Free()
        End Try
    End Sub

    Private Sub FillPropGridNew(ByVal litemel As Xml.XmlElement)
        If litemel Is Nothing Then
            Log.Push("$ No Item !? ")
            Log.Debug.Fail("$ No Item!", "")
            State.Free()
            Exit Sub
        End If

        ' The busy indicator started here is stopped in the Finally block, whether or not the fill
        ' throws.
        BExSBMgr.StartBusy("WAD")
        Dim lparset As WADcParameterSet
        Dim manupinprog As Boolean
        ' The owner document's mass-update flag is saved and forced on while the parameter set is
        ' computed, so listeners that check the flag, such as mXDoc_NodeChanged, skip the node
        ' events raised meanwhile.
        If TypeOf litemel.OwnerDocument Is BExXMLServices.BExXMLDoc Then
            manupinprog = DirectCast(litemel.OwnerDocument, BExXMLServices.BExXMLDoc).MassUpdateInProgress
            DirectCast(litemel.OwnerDocument, BExXMLServices.BExXMLDoc).MassUpdateInProgress = True
        End If
        Try
            Dim lcurtemplate As IWebTemplate = pageobjects.WebTemplateFactory.CurTemplate
            lparset = WADcParameterSet.getParameterSet(litemel, wiz.WADPreviousNodeServices.getBIPreviousElement(litemel), lcurtemplate)
            ' The flag is restored between the two phases, then saved and forced on again around
            ' SetParameterset; the Finally block restores the value saved in this second step.
            If TypeOf litemel.OwnerDocument Is BExXMLServices.BExXMLDoc Then
                DirectCast(litemel.OwnerDocument, BExXMLServices.BExXMLDoc).MassUpdateInProgress = manupinprog
            End If
            Log.Debug.Assert(TypeOf litemel.OwnerDocument Is BExXMLServices.BExXMLDoc, "No information provided", "")
            If TypeOf litemel.OwnerDocument Is BExXMLServices.BExXMLDoc Then
                manupinprog = DirectCast(litemel.OwnerDocument, BExXMLServices.BExXMLDoc).MassUpdateInProgress
                DirectCast(litemel.OwnerDocument, BExXMLServices.BExXMLDoc).MassUpdateInProgress = True 'Anfang true to avoid NodeChanged events
            End If

            MyBase.SetParameterset(lparset, -1, 0)
            ' The XML snapshot taken here is the baseline mXDoc_NodeChanged compares against;
            ' assigning mXDoc last attaches the change handlers only once the grid and snapshot
            ' are in place.
            mXEL = litemel
            mlastXELOuterXML = mXEL.OuterXml
            mXDoc = mXEL.OwnerDocument
        Finally
            If TypeOf litemel.OwnerDocument Is BExXMLServices.BExXMLDoc Then
                DirectCast(litemel.OwnerDocument, BExXMLServices.BExXMLDoc).MassUpdateInProgress = manupinprog
            End If

            BExSBMgr.StopBusy("WAD")
        End Try
        ' Reached only when no exception escaped, so a pending element is cleared only after it
        ' was actually loaded.
        mNextWebItemTag = Nothing
        Log.Push("$ctlPropertyTable:End FillPropGrid End")
    End Sub

    '... ----------------------------------------------------------------------------------------------------------------------
    Private Sub WTF_CurrentTemplateChanged(ByVal iNewTemplate As pageobjects.WebTemplate)
        ' Only logs when the new current template is not the bound one; no state changes here.
        If (Not Me.oMyTemplate Is iNewTemplate) Then
            Log.Push("Race condition?" & Me.GetType.Name & " WTC CurrentTemplateChanged")
            Exit Sub
        End If
    End Sub

    '... ----------------------------------------------------------------------------------------------------------------------
    Private Sub WTF_BeforeTemplateGone(ByVal iGoneTemplate As pageobjects.WebTemplate)
        ' Templates other than the bound one are ignored; for the bound one the screen, both
        ' element references and the template are dropped, which also unhooks its ItemTagUpdated
        ' handler.
        If (Not Me.oMyTemplate Is iGoneTemplate) Then
            Exit Sub
        End If
        MyBase.ClearScreen() 'Clear
        mActWebItemTag = Nothing
        mNextWebItemTag = Nothing
        oMyTemplate = Nothing
    End Sub

    '... ----------------------------------------------------------------------------------------------------------------------
    Private Sub LaunchColorDialog(ByVal iRGBValue As String)
        ' The shared main-window colour dialog is configured, preselected from an HTML colour
        ' string such as "#FF0000" when one is given, and shown modally through WADDialogStarter.
        WADfrmMainWindow.DefInstance.ColorDialog.AllowFullOpen = False
        WADfrmMainWindow.DefInstance.ColorDialog.ShowHelp = True

        If Len(iRGBValue) > 0 Then
            WADfrmMainWindow.DefInstance.ColorDialog.Color = ColorTranslator.FromHtml(iRGBValue)
        End If
        WADDialogStarter.ShowDialog(WADfrmMainWindow.DefInstance.ColorDialog, Nothing, Nothing, True)
        On Error GoTo L0
        Exit Sub
L0:
    End Sub

    '... ----------------------------------------------------------------------------------------------------------------------
    ' the calendar form handles the internal date -> external date conversion
    Private Sub LaunchCalendar(ByRef iSAPDate As String, ByRef iDate As String)
        ' The calendar form reads and writes this shared CalendarDate; the ByRef arguments change
        ' only when SelDate is not the literal "Cancel", so a cancelled run leaves the caller's
        ' values untouched.
        Dim calDate As New CalendarDate
        calDate.SAPDate = iSAPDate

        frmCalendar.DefInstance.CalDate = calDate
        frmCalendar.DefInstance.Run()

        If calDate.SelDate <> "Cancel" Then
            iSAPDate = calDate.SAPDate
            iDate = calDate.SelDate
        End If
        calDate = Nothing

    End Sub

#Region "XML Stuff"
    ''' <summary>
    ''' WithEvents, so assigning a document attaches the four handlers below and assigning Nothing
    ''' detaches them.
    ''' </summary>
    Private WithEvents mXDoc As BExXMLDoc
    Private mXEL As Xml.XmlElement
    ''' <summary>
    ''' OuterXml of mXEL as of the last fill or last processed change; an empty string makes
    ''' ForceWidthHeightAlignment treat the old sizes as unset.
    ''' </summary>
    Private mLastXELOuterXML As String
    ''' <summary>
    ''' Re-entrancy guard set while the template item is being touched, so a change event raised
    ''' during that work exits instead of recursing.
    ''' </summary>
    Private mInNodeChangedEvent As Boolean = False

    ''' <summary>
    ''' Insertions, removals and the document's AfterChange all funnel into mXDoc_NodeChanged;
    ''' AfterChange passes Nothing, which bypasses the attribute filter and the mass-update check so
    ''' the snapshot comparison always runs.
    ''' </summary>
    Private Sub mXDoc_NodeInserted(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) Handles mXDoc.NodeInserted
        mXDoc_NodeChanged(sender, e)
    End Sub

    Private Sub mXDoc_NodeRemoved(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) Handles mXDoc.NodeRemoved
        mXDoc_NodeChanged(sender, e)
    End Sub

    Private Sub mXDOc_AfterChange(ByVal sender As Object, ByVal e As EventArgs) Handles mXDoc.AfterChange
        mXDoc_NodeChanged(sender, Nothing)
    End Sub

    Private Function isRootAction(ByVal e As System.Xml.XmlNodeChangedEventArgs) As Boolean

    End Function
    Private Sub mXDoc_NodeChanged(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) Handles mXDoc.NodeChanged
        ' An insertion whose new parent is an attribute named xmlns:xml with no parent node of its
        ' own is ignored.
        If (Not e Is Nothing) Then
            If (e.Action = Xml.XmlNodeChangedAction.Insert) Then
                If (TypeOf e.NewParent Is Xml.XmlAttribute) Then
                    If (e.NewParent.Name = "xmlns:xml") Then
                        If (e.NewParent.ParentNode Is Nothing) Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        Log.Push(Log.Level.Trace, "ctlPropertyTable: Node Changed", Nothing)
        ' Per-node events raised while the owning document has MassUpdateInProgress set are
        ' skipped here without touching the snapshot.
        If (Not e Is Nothing) Then
            If (Not e.Node Is Nothing) Then
                If (Not e.Node.OwnerDocument Is Nothing) Then
                    If (TypeOf e.Node.OwnerDocument Is BExXMLDoc) Then
                        If (CType(e.Node.OwnerDocument, BExXMLDoc)).MassUpdateInProgress Then
                            Log.Push(Log.Level.Trace, "Mass Update in Progress: ", Nothing)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        '###########################
        '      Special Handling for Widths, Heights and Alignment
        If mXEL.OuterXml <> mLastXELOuterXML Then
            ' Work happens only when the element's XML differs from the snapshot, so events that
            ' leave the element unchanged cost one string comparison.
            Log.Push(Log.Level.DebugInfo, "Difference!", Nothing)
            ' A nested event arriving while the outer call touches the item exits without updating
            ' the snapshot; the outer call finishes the resize and snapshot afterwards.
            If mInNodeChangedEvent Then
                Log.Push("Node Changed Event")
                Exit Sub
            End If
            Dim inodechangedeventsave As Boolean = mInNodeChangedEvent
            Try
                mInNodeChangedEvent = True 'avoid recursion    
                If Not mActWebItemTag Is Nothing Then
                    ' Touches the item's node, by item name, in the template that owns the
                    ' currently shown element.
                    CType(pageobjects.WebItemTag.Template(mActWebItemTag), pageobjects.WebTemplate).TouchItemTagNode(pageobjects.WebItemTag.Name(mActWebItemTag))
                End If
            Catch iex As Exception
                Log.Debug.Fail("Node Changed Properties Grid", "")
                If mActWebItemTag Is Nothing Then
                    Log.Debug.Exception("Touch Item TAG node failed ! mActWebItemTag = nothing", iex)
                Else
                    Log.Debug.Exception("Touch Item TAG node failed !" & mActWebItemTag.OuterXml, iex)
                End If
                ' After a failure the snapshot is emptied, so ForceWidthHeightAlignment compares
                ' against an empty item and reads every old size as -1.
                mLastXELOuterXML = ""
            Finally
                mInNodeChangedEvent = inodechangedeventsave
            End Try
            '################################################## End of Special handling ######
            ForceWidthHeightAlignment(mXEL, mLastXELOuterXML)
            mLastXELOuterXML = mXEL.OuterXml
        Else
        End If
        Log.Push("$End of Doc Changed")
    End Sub
    ''' <summary>
    ''' Compares HEIGHT and WIDTH of the previous element XML with those of the current element and,
    ''' if either differs, resizes the named item in the template to the current values; lnew* hold
    ''' the snapshot values and lold* the current ones.
    ''' </summary>
    Private Sub ForceWidthHeightAlignment(ByVal iEL As Xml.XmlElement, ByVal iOldTagXML As String)
        Dim xDoc As New BExXMLDoc
        Dim lnewheight As String, loldwidth As String
        Dim lnewwidth As String, loldheight As String
        Dim DefaultTree As Xml.XmlElement
        Dim mdType As String = iEL.GetAttribute("type")
        Dim mdItem As WADsMDItemMetaDataParameter.MDItem
        Dim litemname As String = iEL.GetAttribute("name")

        ' External resources are not resolved while loading; an empty snapshot loads as a bare
        ' item element whose size parameters then read as -1.
        xDoc.XmlResolver = Nothing
        If iOldTagXML = String.Empty Then
            xDoc.LoadXml("<bi:item xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />")
        Else
            xDoc.LoadXml(iOldTagXML)
        End If

        ' Items without a type or name, or whose type lacks full metadata, are left alone.
        If mdType = String.Empty OrElse litemname = String.Empty Then
            Exit Sub
        End If
        If Not WADcMetadata.hasAllMItem(mdType) Then Exit Sub
        mdItem = WADsMDItemMetaDataParameter.GetMDItem(mdType)
        DefaultTree = mdItem.getDefaultTree
        ' Only item types that declare a height take part; for others both height variables stay
        ' Nothing and compare equal.
        If WADsMDItemMetaDataParameter.GetMDItem(mdType).hasHeight Then
            lnewheight = WADsBIXDoc.GetParamValue(xDoc.DocumentElement, "HEIGHT", "-1")
            loldheight = WADsBIXDoc.GetParamValue(iEL, "HEIGHT", "-1")
            ' An unset current height (-1, %NV% or %NM%) falls back to the type's default tree,
            ' then to the designheight attribute of the cached item XML, finally to 300. Example:
            ' snapshot HEIGHT 200, no HEIGHT in element or default tree, no designheight: height
            ' becomes 300, differs from 200, item is resized.
            If loldheight = "-1" OrElse loldheight = "%NV%" OrElse loldheight = "%NM%" Then
                Dim ldefaultheight As String
                Dim lCachedXML As String, ldoc As BExXMLDoc
                Dim lNodeList As Xml.XmlNode
                Dim lil As String
                ldefaultheight = WADsBIXDoc.GetParamValue(DefaultTree, "HEIGHT", "-1")
                loldheight = ldefaultheight
                If loldheight = "-1" OrElse loldheight = "%NV%" OrElse loldheight = "%NM%" Then
                    Try
                        lCachedXML = WADpnlItemPane.sCBCache.GetTXTSafe(mdType)
                        ldoc = New BExXMLDoc
                        ldoc.XmlResolver = Nothing
                        ldoc.LoadXml(lCachedXML)
                        lNodeList = ldoc.SelectSingleNode("//bi:item", BINamespaceManager.xmlnsmgr)
                        If Not lNodeList Is Nothing Then
                            If Not lNodeList.Attributes.GetNamedItem("designheight") Is Nothing Then
                                lil = lNodeList.Attributes.GetNamedItem("designheight").Value
                                loldheight = lil
                            Else
                                loldheight = "300"
                            End If
                        Else
                            loldheight = "300"
                        End If
                    Catch iex As Exception
                        Log.Debug.Exception(iex, "Probably Metadata for " & mdType & " not defined correctly (ISN)")
                        loldheight = "300"
                    End Try
                End If
            End If
        End If
        ' Width uses the same fallback chain, with the designwidth attribute of the cached item
        ' XML.
        If WADsMDItemMetaDataParameter.GetMDItem(mdType).hasWidth Then
            lnewwidth = WADsBIXDoc.GetParamValue(xDoc.DocumentElement, "WIDTH", "-1")
            loldwidth = WADsBIXDoc.GetParamValue(iEL, "WIDTH", "-1")
            If loldwidth = "-1" OrElse loldwidth = "%NV%" OrElse loldwidth = "%NM%" Then
                Dim ldefaultwidth As String
                Dim lCachedXML As String, ldoc As BExXMLDoc
                Dim lNodeList As Xml.XmlNode
                Dim lil As String
                ldefaultwidth = WADsBIXDoc.GetParamValue(DefaultTree, "WIDTH", "-1")
                loldwidth = ldefaultwidth
                If loldwidth = "-1" OrElse loldwidth = "%NV%" OrElse loldwidth = "%NM%" Then
                    Try
                        lCachedXML = WADpnlItemPane.sCBCache.GetTXTSafe(mdType)
                        ldoc = New BExXMLDoc
                        ldoc.XmlResolver = Nothing
                        ldoc.LoadXml(lCachedXML)
                        lNodeList = ldoc.SelectSingleNode("//bi:item", BINamespaceManager.xmlnsmgr)
                        If Not lNodeList Is Nothing Then
                            If Not lNodeList.Attributes.GetNamedItem("designwidth") Is Nothing Then
                                lil = lNodeList.Attributes.GetNamedItem("designwidth").Value
                                loldwidth = lil
                            Else
                                loldwidth = "300"
                            End If
                        Else
                            loldwidth = "300"
                        End If
                    Catch iex As Exception
                        Log.Debug.Exception(iex, "Probably Metadata for " & mdType & " not defined correctly (ISN)")
                        loldwidth = "300"
                    End Try
                End If
            End If
        End If

        ' A change in either dimension resizes both, passing width before height; each string is
        ' parsed by ParseIntSafe with "-1" as the fallback argument.
        If lnewheight <> loldheight OrElse lnewwidth <> loldwidth Then
            Dim lheight As Integer
            Dim lwidth As Integer
            lheight = BExTextServices.ParseIntSafe(loldheight, "-1")
            lwidth = BExTextServices.ParseIntSafe(loldwidth, "-1")
            WADTemplateManipulator.ResizeItemFromParamResize(litemname, lwidth, lheight)
        End If
    End Sub


#End Region
    '... ----------------------------------------------------------------------------------------------------------------------
    Private Sub WADctlPropertyTable_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        Log.Push("$ctlPropertyTable: VisibleChanged (CurrentVisible=" & Me.Visible.ToString & ")")
        ' Becoming visible loads an element parked while hidden, unless the shown element already
        ' equals it by ItemTagEquals, in which case nothing is refilled and the pending element
        ' stays set.
        If Me.Visible Then
            If Not mNextWebItemTag Is Nothing Then
                If (Not mActWebItemTag Is Nothing) AndAlso pageobjects.WebItemTag.ItemTagEquals(mActWebItemTag, mNextWebItemTag) Then
                Else
                    mActWebItemTag = mNextWebItemTag
                    If Not mActWebItemTag Is Nothing Then
                        Log.Push(" Unnecessary? Reinit via visible changed " & mActWebItemTag.OuterXml)
                    End If
                    FillPropGrid()
                End If
            End If
        End If
    End Sub

    Private Sub WADCtlPropertyTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Handlers on the factory's shared events are added on Load and removed in Disposed, so
        ' the factory stops holding and calling a disposed control; close and delete both go to
        ' WTF_BeforeTemplateGone.
        AddHandler wad.pageobjects.WebTemplateFactory.CurTemplateChanged, AddressOf WTF_CurrentTemplateChanged
        AddHandler wad.pageobjects.WebTemplateFactory.BeforeTemplateClose, AddressOf WTF_BeforeTemplateGone
        AddHandler wad.pageobjects.WebTemplateFactory.BeforeTemplateDelete, AddressOf WTF_BeforeTemplateGone

    End Sub

    Private Sub WADCtlPropertyTable_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        RemoveHandler wad.pageobjects.WebTemplateFactory.CurTemplateChanged, AddressOf WTF_CurrentTemplateChanged
        RemoveHandler wad.pageobjects.WebTemplateFactory.BeforeTemplateClose, AddressOf WTF_BeforeTemplateGone
        RemoveHandler wad.pageobjects.WebTemplateFactory.BeforeTemplateDelete, AddressOf WTF_BeforeTemplateGone
    End Sub

    Private Sub oMyTemplate_ItemTagUpdated(ByVal iWebItemTag As Xml.XmlElement) Handles oMyTemplate.ItemTagUpdated
        ' Reference comparison: only an update to the very element being shown triggers a refill.
        If iWebItemTag Is mActWebItemTag Then
            Me.FillPropGrid()
        End If
    End Sub
End Class
