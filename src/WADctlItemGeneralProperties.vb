' Shows the general properties of the web item highlighted in a web template: its name, type and
' icon, the data provider assignment, the bound data provider and any reusable library item it is
' based on. The control follows the current template through factory events it hooks on Load and
' unhooks on Disposed, and learns the selected item from the template's HighLightItem event, which
' sets the item element and calls FillProperties. FillProperties rebuilds the panels from the
' item's XML and then subscribes to the item's owner document. Later node changes in that document
' are reported to the template through TouchItemTagNode. An outer-XML snapshot skips reports when
' the item markup is unchanged, and a flag blocks nested handling.
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExTrace
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.WADconst
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wiz.WADsF4GUIServices
Imports com.sap.bi.et.common.BExXMLServices
Imports System.Xml

''' <summary>
''' User Control Displaying general properties of the current Webitem
''' </summary>
''' <remarks></remarks>
Public Class WADctlItemGeneralProperties
    Dim oTemplateChangedEventCausedByMe As Boolean = False
    ''' <summary>
    ''' Item element whose properties are shown; Nothing makes FillProperties show only the
    ''' no-properties panel. Handlers below often assign this field directly, which does not refill
    ''' the panels.
    ''' </summary>
    Private mActWebItemTag As XmlElement
    Private mItemEditMode As Boolean
    Private mWizardMode As Boolean
    Private mSuppressLocalEvents As Boolean
    Private mLastBarePS As String
    Private mIgnoreDocChange As Boolean = False

    ''' <summary>
    ''' The constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub


#Region "eventhandlers for changes in template"

    ''' <summary>
    ''' returns the template to which the properties belong
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected WithEvents oMyTemplate As WebTemplate

    ''' <summary>
    ''' The template to which the properties belong
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property MyTemplate() As WebTemplate
        Get
            Return oMyTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            ' Reference comparison, so reassigning the same template does no event rewiring at
            ' all.
            If Value Is oMyTemplate Then Exit Property
            If Not oMyTemplate Is Nothing Then
                RemoveHandler oMyTemplate.DataproviderRenamed, _
                    AddressOf oMyTemplate_DataproviderChanged
            End If

            ' Assigning the WithEvents field also moves every Handles oMyTemplate subscription in
            ' this class from the old template to the new one.
            oMyTemplate = Value

            If Not oMyTemplate Is Nothing Then
                AddHandler oMyTemplate.DataproviderRenamed, _
                    AddressOf oMyTemplate_DataproviderChanged
            End If

        End Set
    End Property

    ''' <summary>
    ''' currently highlighted item
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property ActWebItemTag() As XmlElement
        Get
            Return mActWebItemTag
        End Get
        Set(ByVal Value As XmlElement)
            ' Identity check: the same element instance is not refilled even if its markup
            ' changed, while a different element with identical markup is refilled.
            If mActWebItemTag Is Value Then Exit Property
            mActWebItemTag = Value
            FillProperties()
        End Set
    End Property

   

    ''' <summary>
    ''' When an item is renamed this property needs to be changged
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private WriteOnly Property ItemEditMode() As Boolean
        Set(ByVal Value As Boolean)
            ' Enables or disables the whole control together with all its child controls.
            Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' save all thiugs that have beeen touched
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveEdits()
    End Sub

    ''' <summary>
    ''' The properties that need to bee filled
    ''' </summary>
    ''' <remarks></remarks>
    Sub FillProperties()
        ' Setting the WithEvents document to Nothing detaches the document handlers for the
        ' duration of the fill, so changes made while the panels are being set up are not reported
        ' as item edits.
        mXDoc = Nothing
        pnlMainNoProperties.Visible = False
        ' With no item, both snapshots are emptied and mXDoc stays Nothing, so no document events
        ' arrive until an item is filled again.
        If mActWebItemTag Is Nothing Then
            mLastDocUpdateOuterXML = ""
            mLastFillOuterXML = ""
            pnlMainDataProviderAssignment.Visible = False
            pnlMainDataProvider.Visible = False
            pnlMainReusableWebItem.Visible = False
            lblDescription.Text = ""
            lblDataProviderTechnicalName.Text = ""
            pnlMainNoProperties.Visible = True
            btnCustomEditor.Visible = False
            grpDataProviderAssignment.Text = WADR3Text.WADText("P01", _
                                                               "Data provider assignment:")
            Return
        End If

        ' Both snapshots start from the current markup so that the first document event compares
        ' against the state just displayed.
        mLastDocUpdateOuterXML = mActWebItemTag.OuterXml
        mLastFillOuterXML = mActWebItemTag.OuterXml


        pnlMainItemInformation.Visible = False
        Dim XEL As XmlElement = mActWebItemTag
        If XEL Is Nothing Then
            Log.Push("$ No Item !? ")
            Log.Debug.Fail("$ No Item!")
            Return
        End If
        txtName.Text = mActWebItemTag.GetAttribute("name")
        lblType.Text = mActWebItemTag.GetAttribute("type")

        ' Icon is looked up by the item's type name, not by its technical name.
        picIcon.Image = WADsMDItemMetaDataParameter.MDITEMIcon(WebItemTag.ItemTypeName(mActWebItemTag))
       
        ' The custom editor button appears only for item types that have their own dialog, opened
        ' by btnCustomEditor_Click.
        If isCustomDialogItem(mActWebItemTag) Then
            btnCustomEditor.Visible = True
        Else
            btnCustomEditor.Visible = False
        End If

        ' Program logic: Assignemnt --> Inofrmation about used DP via Assignemtn, if none exists --> RED
        '                DP --> information appropriatlly, if no DP exist is red one exists -->Blue + Enable Change Button

        If WADsMDItemMetaDataParameter.IsDataproviderBoundItem(mActWebItemTag.GetAttribute("type")) Then

            ' Data-provider-bound item types show both provider sections; ItemNode gives the
            ' assignment control the same element so its edits apply to this item.
            pnlMainDataProviderAssignment.Visible = True
            pnlDataProviderAssignment.Visible = True
            pnlMainNoProperties.Visible = False
            ctlDPAssignment.ItemNode = mActWebItemTag

            ' Resolved here, before the title is computed; a Nothing result drives the red
            ' unassigned state further down.
            Dim oDataProv As IWebDataProvider = WebItemTag.DataProv(mActWebItemTag)
            ' evaluate target object type

            '------------------DPAssignment calcuation-----------------------
            If Not mActWebItemTag Is Nothing Then
                Dim xnParam As XmlNode
                ' The descendant axis finds a DATA_PROVIDER_REF parameter at any depth below the
                ' item, using the shared namespace manager for the bi prefix.
                xnParam = mActWebItemTag.SelectSingleNode(".//bi:param[@name='DATA_PROVIDER_REF']", BINamespaceManager.xmlnsmgr)
                ' An item without a DATA_PROVIDER_REF parameter skips the assignment title, and
                ' the fill continues with the remaining sections.
                If xnParam Is Nothing Then
                    ' may happen for items!!!! 
                ElseIf TypeOf xnParam Is XmlElement Then
                    Dim xelParam As XmlElement = xnParam
                    ' The parameter metadata gives the default F4 type; a non-Nothing override
                    ' from the help provider replaces it. Example: metadata "DP" with override
                    ' "DQ" gives the title "Data provider assignment: Type: Query View".
                    Dim oP As WADcParameterInstance = WADcParameterInstance.createParameterInstance(xelParam, WebTemplateFactory.CurTemplate)
                    Dim sF4Type1 As String
                    Dim sF4Type2 As String
                    sF4Type1 = oP.MDParam.F4TYPE
                    sF4Type2 = WADF4HelpProvider.GetF4TypeOverwriteIfProvided(oP)
                    If Not sF4Type2 Is Nothing Then
                        sF4Type1 = sF4Type2
                    End If
                    Dim w As String = sF4Type1
                    Select Case w
                        Case "DP"
                            grpDataProviderAssignment.Text = WADR3Text.WADText("P01", _
                                                               "Data provider assignment:") & " " & WADR3Text.WADText("P06", "All Types")
                        Case "DS"
                            grpDataProviderAssignment.Text = WADR3Text.WADText("P01", _
                                                               "Data provider assignment:") & " " & WADR3Text.WADText("P04", _
                                                               "Type: Filter and Query View")
                        Case "DQ"
                            grpDataProviderAssignment.Text = WADR3Text.WADText("P01", _
                                                                "Data provider assignment:") & " " & WADR3Text.WADText("P05", _
                                                                "Type: Query View")
                        Case Else
                            ' An unknown type leaves the group title as set by the previous fill
                            ' or by Load.
                            Log.Trace.Fail("Unknown Data Provider Type occurred")
                    End Select

                Else
                    Log.Trace.Fail("wrong type: should be xml.xmlelement")
                End If

            End If
            '------------------DP calcuation-----------------------
            If oDataProv Is Nothing Then
                'red
                pnlMainDataProvider.Visible = True
                ' No provider: the border turns red, the text reads unassigned and the change
                ' button is hidden because there is nothing to maintain.
                pnlDataProvider.Visible = True
                grpDP.Text = WADR3Text.WADText("020", _
                                                              "Data provider")
                lblQVText.Text = WADR3Text.WADText("P02", "unassigned")
                lblDataProviderTechnicalName.Text = ""
                btnChangeDP.Visible = False
                pnlBorderDP.BackColor = Color.Red

            Else
                'blue 
                pnlMainDataProvider.Visible = True
                ' Provider found: the group title carries its ID, for example "Data provider: "
                ' followed by the ID, and the button is shown for maintenance.
                pnlDataProvider.Visible = True
                grpDP.Text = WADR3Text.WADText("020", _
                                                            "Data provider") & ": " & oDataProv.ID
                pnlBorderDP.BackColor = SystemColors.Highlight
                btnChangeDP.Visible = True
                lblQVText.Text = WADR3Text.WADText("019", "Type") & ": " & oDataProv.TypeDescription
                lblDataProviderTechnicalName.Text = WADR3Text.WADText("I01", "Name") & ": " & oDataProv.TechnicalName
            End If
        Else
            ' Items that are not bound to a data provider hide all four provider panels.
            pnlMainDataProviderAssignment.Visible = False
            pnlMainDataProvider.Visible = False
            pnlDataProviderAssignment.Visible = False
            pnlDataProvider.Visible = False

        End If

        ' A non-Nothing library element means the item is based on a reusable web item, whose name
        ' and text are then shown.
        Dim oLibItem As XmlElement = WebItemTag.LibItem(mActWebItemTag)

        pnlMainReusableWebItem.Visible = Not oLibItem Is Nothing

        pnlReusableWebItem.Visible = Not oLibItem Is Nothing

        ' The save-as-reusable button is hidden on every fill, whatever the item.
        btnSaveAsItem.Visible = False
        If Not oLibItem Is Nothing Then
            lblLibItemTechname.Text = oLibItem.GetAttribute("name")
            lblLibItemText.Text = WebLibItem.Text(oLibItem)

        End If


        ' Order matters: mXEL and the snapshot are set before mXDoc, so document events arriving
        ' after subscription compare against the markup already displayed.
        mXEL = XEL
        mLastDocUpdateOuterXML = mXEL.OuterXml  ' gleich !!!!
        mXDoc = mXEL.OwnerDocument
        ' pnlMainItemInformation is hidden earlier in every fill, so in practice the other three
        ' panels decide whether the no-properties panel appears.
        If Not pnlMainDataProvider.Visible AndAlso _
                    Not pnlMainDataProviderAssignment.Visible AndAlso _
                    Not pnlMainItemInformation.Visible AndAlso _
                    Not pnlMainReusableWebItem.Visible Then
            pnlMainNoProperties.Visible = True
        End If

    End Sub


    ''' <summary>
    ''' Someone else changes the webtemplate in tee form 
    ''' </summary>
    ''' <param name="iNewTemplate"></param>
    ''' <remarks></remarks>
    Private Sub WTF_CurrentTemplateChanged(ByVal iNewTemplate As pageobjects.WebTemplate)
        ' Same template instance: the item and the document subscription are kept.
        If oMyTemplate Is iNewTemplate Then Exit Sub
        ' Either way the item and document are cleared without a refill, so the panels keep their
        ' last values until the next highlight or fill.
        If iNewTemplate Is Nothing Then
            mActWebItemTag = Nothing
            mXDoc = Nothing
            MyTemplate = Nothing
        Else
            MyTemplate = iNewTemplate
            mActWebItemTag = Nothing
            mXDoc = Nothing
        End If

    End Sub

    ''' <summary>
    ''' A template in the system is now going to vanish. Decide wether or not it is a problem for this property Table
    ''' </summary>
    ''' <param name="iGoneTemplate">The template that is about to vanish</param>
    ''' <remarks></remarks>
    Private Sub WTF_BeforeTemplateGone(ByVal iGoneTemplate As pageobjects.WebTemplate)
        ' Only the template this control follows matters; closing or deleting any other template
        ' leaves the state untouched.
        If oMyTemplate Is iGoneTemplate Then
            mActWebItemTag = Nothing
            mXDoc = Nothing
            MyTemplate = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Someone in the template has highlighted an item
    ''' </summary>
    ''' <param name="iSender">The sender (should be the current template)</param>
    ''' <param name="iHighLightItemArgs">The name of the new highlighted object</param>
    ''' <remarks></remarks>
    Private Sub MyTemplate_HighlightItem(ByVal iSender As WebTemplate, _
                                         ByVal iHighLightItemArgs As WebTemplate.HighLightItemEventArgs) _
        Handles oMyTemplate.HighLightItem


        ' The field, not the property, is set, so the explicit fill below runs even when the same
        ' element is highlighted again.
        mActWebItemTag = iSender.GetItemTag(iHighLightItemArgs.ItemName)
        ' The busy indicator is bracketed around the fill, which can be slow for large templates.
        BExSB.BExSBMgr.StartBusy(BExTrace.APPPrefix)

        FillProperties()
        BExSB.BExSBMgr.StopBusy(BExTrace.APPPrefix)
    End Sub

    ''' <summary>
    ''' An item is removed in one way or th other 
    ''' </summary>
    ''' <param name="eSender"></param>
    ''' <param name="iTechName"></param>
    ''' <remarks></remarks>
    Private Sub oMyTemplate_ItemRemoved(ByVal eSender As Object, ByVal iTechName As String) _
        Handles oMyTemplate.ItemRemoved
        ' The removed item is matched by technical name; clearing mXDoc also stops document
        ' tracking for it, but the panels are not refilled here.
        If Not mActWebItemTag Is Nothing AndAlso _
            iTechName = WebItemTag.Name(mActWebItemTag) Then
            mActWebItemTag = Nothing
            mXDoc = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Works on the main window's shared color dialog; the chosen color is not read back in this
    ''' method.
    ''' </summary>
    Private Sub LaunchColorDialog(ByVal iRGBValue As String)
        WADfrmMainWindow.DefInstance.ColorDialog.AllowFullOpen = False
        WADfrmMainWindow.DefInstance.ColorDialog.ShowHelp = True 'must be set to show reset button

        ' A preset color is applied only for a non-empty value, which ColorTranslator.FromHtml
        ' reads as an HTML color such as "#RRGGBB" or a named color.
        If Len(iRGBValue) > 0 Then WADfrmMainWindow.DefInstance.ColorDialog.Color = _
                                    ColorTranslator.FromHtml(iRGBValue)

        WADDialogStarter.ShowDialog(WADfrmMainWindow.DefInstance.ColorDialog)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Both ByRef arguments are updated only when the calendar dialog was not cancelled; on cancel
    ''' the caller's values are unchanged.
    ''' </summary>
    Private Sub LaunchCalendar(ByRef iSAPDate As String, ByRef iDate As String)
        ' Get calendar date object
        Dim calDateTemp As New CalendarDate
        ' Update date regardless of dirty
        calDateTemp.SAPDate = iSAPDate
        ' Execute calendar dialog
        frmCalendar.DefInstance.CalDate = calDateTemp
        frmCalendar.DefInstance.Run()
        ' If calendar returns a value, update the dates
        If calDateTemp.SelDate <> "Cancel" Then
            iSAPDate = calDateTemp.SAPDate
            iDate = calDateTemp.SelDate
        End If
        ' Clean up
        calDateTemp = Nothing
    End Sub


    ''' <summary>
    ''' WithEvents document of the displayed item: assigning it connects the handlers below, and
    ''' assigning Nothing disconnects them.
    ''' </summary>
    Dim WithEvents mXDoc As BExXMLDoc


#Region "Attempt to catch all changes in the template for use by Undo/Redo"
    

    ''' <summary>
    ''' Inserts, removals and AfterChange are all funnelled into mXDoc_NodeChanged so that one
    ''' routine decides whether the item changed.
    ''' </summary>
    Private Sub mXDoc_NodeInserted(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) _
        Handles mXDoc.NodeInserted
        mXDoc_NodeChanged(sender, e)
    End Sub

    Private Sub mXDoc_NodeRemoved(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) _
        Handles mXDoc.NodeRemoved
        mXDoc_NodeChanged(sender, e)
    End Sub

    Private Sub mXDOc_AfterChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles mXDoc.AfterChange
        ' With Nothing as event args, the namespace and mass-update checks are skipped and only
        ' the markup comparison decides.
        mXDoc_NodeChanged(sender, Nothing)
    End Sub


    Private mXEL As XmlElement
    Private mLastDocUpdateOuterXML As String
    Private mLastFillOuterXML As String
    Private mInXDocChanged As Boolean = False

    ''' <summary>
    ''' A change in the Item Tag within the template (does not work for changes directly in the template, 
    '''   e.g. item removal or dp renaming, need to be captured in appropriate methods)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub mXDoc_NodeChanged(ByVal sender As Object, ByVal e As System.Xml.XmlNodeChangedEventArgs) _
        Handles mXDoc.NodeChanged
        If _
            Not e Is Nothing AndAlso _
            e.Action = XmlNodeChangedAction.Insert AndAlso _
            Not e.NewParent Is Nothing AndAlso _
            e.NewParent.NodeType = XmlNodeType.Attribute AndAlso _
            e.NewParent.Name = "xmlns:xml" AndAlso _
            e.NewParent.ParentNode Is Nothing Then
            'Happens that the xmlns:xml is isnerted in the document (??????)
            '   and that parent is ""(Nothing)
            'don't know where this is heading, but no need to mark the state as changed
            Return
        End If

        ' During a mass update on the document, individual node events are ignored.
        If Not e Is Nothing AndAlso _
            Not e.Node Is Nothing AndAlso _
            Not e.Node.OwnerDocument Is Nothing AndAlso _
            TypeOf e.Node.OwnerDocument Is BExXMLDoc Then
            If CType(e.Node.OwnerDocument, BExXMLDoc).MassUpdateInProgress Then
                Return
            End If
        End If
        ' The document raises events for every node, including nodes of other items; comparing
        ' this item's outer XML with the snapshot limits touches to real changes of this item.
        If mXEL.OuterXml = mLastDocUpdateOuterXML Then Return
        Dim oldMILC As Boolean  ' marker needed for avoiding recursion
        ' The previous flag value is kept so that it can be restored, and a nested call made while
        ' touching the template returns at once.
        oldMILC = mInXDocChanged

        If mInXDocChanged Then Exit Sub
        mInXDocChanged = True
        If mActWebItemTag Is Nothing Then
            Log.Debug.Fail("mActWebItemTAg is nothing but doc set !", "")
            Return
        End If
        ' Marks the item as changed on its owning template, found through the item element, using
        ' the item's technical name.
        CType(WebItemTag.Template(mActWebItemTag), WebTemplate).TouchItemTagNode(WebItemTag.Name(mActWebItemTag))


        ' Refreshing the snapshot ignores further events until the item markup differs again.
        mLastDocUpdateOuterXML = mXEL.OuterXml
        mInXDocChanged = oldMILC
    End Sub

#End Region

    Private Sub WADCtlPropertyTable_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.VisibleChanged
        ' Refills only when the pane three levels up intends to stay visible, and that pane must
        ' implement IWADPane for the cast to work.
        If Visible Then
            Log.Debug.Assert(Not Parent Is Nothing, "No information provided")
            Log.Debug.Assert(TypeOf Parent.Parent.Parent Is WADpnlItemPropertiesPane, "No information provided")

            If CType(Parent.Parent.Parent, IWADPane).IntendedFutureVisibility Then
                FillProperties()
            End If
        End If
    End Sub

    Private Sub btnChangeDP_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnChangeDP.Click
        ' The provider is looked up by the name stored in the item's DATA_PROVIDER_REF parameter,
        ' which may point to a provider that no longer exists in the template.
        Dim sDPName As String = WADsBIXDoc.GetParamValue(mActWebItemTag, "DATA_PROVIDER_REF")
        Dim oDP As WebDataProvider = CType(WebItemTag.Template(mActWebItemTag), _
                                           WebTemplate).FindDataProvByName(sDPName)
        If oDP Is Nothing Then
            Message.MsgBox(WADR3Text.WADText("654", "Data provider is not/no longer part of template"))
            Return
        End If

        Dim res As WADdlgMaintainDP.MaintainDPDialogResult
        ' The dialog edits the provider node in place; only an OK result triggers a refill to show
        ' the new values.
        res = WADdlgMaintainDP.MaintainDP(oDP.pNode, WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeTextNode)
        If res = WADdlgMaintainDP.MaintainDPDialogResult.OK Then
            FillProperties()
        End If

    End Sub

    Private Sub btnChangeLibItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnChangeLibItem.Click

        Message.MsgBox("NIY")

    End Sub

    Private Sub btnRenameItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles btnRenameItem.Click
        ' The dialog runs with deletion disabled, and the name field shows the name of the
        ' returned element.
        Dim nodRenamedItem As XmlElement
        nodRenamedItem = WADdlgRenameObject.RenameObject(mActWebItemTag, _
                                    WADdlgRenameObject.EnumRenameObjectMode.DisableDelete, _
                                    WADsBIXDoc.EnumNameType.BI_WEBITEM)
        txtName.Text = nodRenamedItem.GetAttribute("name")
    End Sub

    Private Sub ctlDPAssignment_DataproviderOrAssignmentChanged() _
    Handles ctlDPAssignment.DataproviderOrAssignmentChanged
        ' The panels are refilled first, then the active template form gets the chance to create a
        ' restore point for the assignment change.
        FillProperties()
        WADWindowController.ActiveTemplateForm.CheckAndCreateRestorePoint()
    End Sub

    Private Sub WADCtlPropertyTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All sections start hidden until the first FillProperties call.
        pnlMainDataProviderAssignment.Visible = False
        pnlMainDataProvider.Visible = False
        pnlMainReusableWebItem.Visible = False
        pnlMainItemInformation.Visible = False

        pnlDataProviderAssignment.Visible = False
        pnlDataProvider.Visible = False
        pnlReusableWebItem.Visible = False
        pnlItemInformation.Visible = False

        ' Factory-level events are static subscriptions and must be removed in the Disposed
        ' handler, which mirrors these three lines.
        AddHandler WebTemplateFactory.CurTemplateChanged, _
                   AddressOf WTF_CurrentTemplateChanged
        ' Closing and deleting a template are handled alike: both clear the state only if it is
        ' the followed template.
        AddHandler WebTemplateFactory.BeforeTemplateClose, _
                    AddressOf WTF_BeforeTemplateGone
        AddHandler WebTemplateFactory.BeforeTemplateDelete, _
                    AddressOf WTF_BeforeTemplateGone

        ' The three edit buttons share one image from the common small image list.
        btnCustomEditor.ImageList = BExSharedImageList.SmallImageList
        btnCustomEditor.ImageIndex = 450
        btnChangeLibItem.ImageList = BExSharedImageList.SmallImageList
        btnChangeLibItem.ImageIndex = 450
        btnChangeDP.ImageList = BExSharedImageList.SmallImageList
        btnChangeDP.ImageIndex = 450
        btnSaveAsItem.Text = WADR3Text.WADText("040", "Save as reusable Web item")
        ToolTip1.SetToolTip(btnSaveAsItem, WADR3Text.WADText("040", "Save as reusable Web item"))
        ToolTip1.SetToolTip(btnChangeDP, WADR3Text.WADText("041", "Maintain Data provider"))
        ToolTip1.SetToolTip(btnRenameItem, WADR3Text.WADText("042", "Rename item"))
        grpLib.Text = WADR3Text.WADText("050", "Based on Reusable Web Item")
        grpDataProviderAssignment.Text = WADR3Text.WADText("P01", "Data provider assignment:")
        lblNoProp.Text = WADR3Text.WADText("409", "No General Properties available")
    End Sub

    Private Sub WADCtlPropertyTable_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RemoveHandler WebTemplateFactory.CurTemplateChanged, _
                   AddressOf WTF_CurrentTemplateChanged
        RemoveHandler WebTemplateFactory.BeforeTemplateClose, _
                    AddressOf WTF_BeforeTemplateGone
        RemoveHandler WebTemplateFactory.BeforeTemplateDelete, _
            AddressOf WTF_BeforeTemplateGone
    End Sub

    Private Sub btnCustomEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCustomEditor.Click
        If mActWebItemTag Is Nothing Then Exit Sub
        Dim sItemType As String = mActWebItemTag.GetAttribute("type")
        ' Opens the item's custom dialog with the parent form as owner.
        CallCustomItemDialog(mActWebItemTag, Me.ParentForm)
    End Sub

    Private Sub btnSaveAsItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAsItem.Click
        Dim resOK As Boolean
        Log.Trace.Fail("not implemented")
        If mActWebItemTag Is Nothing Then Exit Sub
        ' The item is announced as changed and refilled only when the library item was created.
        resOK = WADWebLibItemController.DoCreateWebLibItemFromItemTag(mActWebItemTag)
        If resOK Then
            WADTemplateManipulator.AnnounceItemChanged(mActWebItemTag)
            FillProperties()
        End If
    End Sub

    ''' <summary>
    ''' Data provider has been changed 
    ''' </summary>
    ''' <remarks>Just update</remarks>
    Private Sub oMyTemplate_DataproviderChanged(ByVal eDPNode As Xml.XmlElement, _
            ByVal iNewTechName As String, ByVal iOldTechName As String) _
        Handles oMyTemplate.DataproviderRenamed
        ' A refill after renaming picks up the new provider ID for the group title.
        FillProperties()
    End Sub

    Private Sub oMyTemplate_ItemTagUpdated(ByVal iWebItemTag As XmlElement) _
        Handles oMyTemplate.ItemTagUpdated
        ' Reference comparison: updates to other items' tags are ignored.
        If iWebItemTag Is mActWebItemTag Then
            FillProperties()
        End If

    End Sub
End Class
