' A modal dialog that creates or edits one data provider element inside a web template, working
' directly on the live XML node. CreateDP builds a placeholder element named "??", injects it into
' the template and passes it to MaintainDP, which sets Mode first and only then SetDPNode, because
' SetDPNode reads Mode to decide whether to generate a name. SetDPNode wraps the node and keeps a
' separately parsed copy as a backup. On load, UpdateDataProv shows either the source panel (view,
' query or InfoProvider radio buttons with name boxes) or a property grid bound to the node. OK
' writes the choices back through CommitData. Cancel copies the backup over the node, and in
' Create mode the Closed handler removes the injected node again.
Imports com.sap.bi.et.common.BExControls
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.WADcMetadata
Imports com.sap.bi.et.wad.wadconst.IWebDataProvider
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.ui.Controls
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExCommon
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common.BExObjects
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.common.BExXMLServices.BExXMLExt
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wochtl.Blades
Imports com.sap.bi.et.wad.wiz
Imports System.Xml
Imports System.Runtime.InteropServices
Imports com.sap.bi.et.wad.info

Partial Public Class WADdlgMaintainDP

    ''' <summary>
    ''' Property grid bound to the data provider node. It is created lazily by
    ''' AssurectlMDItemParameterInitialized the first time the grid panel is shown, so until then it
    ''' is Nothing, and UpdateDataProv checks for that before hiding it.
    ''' </summary>
    Private ctlMDItemParameter As WADctlMDItemPropertiesTable

    ''' <summary>
    ''' Flag values are 1, 2, 3 and 8, so ModeTextNode (3) carries both the ModeSingle (1) and
    ''' DisableDelete (2) bits. A bitwise test such as (mMode And ModeSingle) &lt;&gt; 0 is
    ''' therefore also true for ModeTextNode, which is why CommitData excludes ModeTextNode
    ''' explicitly. Create (8) shares no bits with the others.
    ''' </summary>
    <Flags()> _
    Public Enum EnumFrmMaintainDPMode
        ModeSingle = 1
        DisableDelete = 2
        ModeTextNode = 3
        Create = 8
    End Enum

    ''' <summary>
    ''' The Action* members are aliases of the first three values, so ActionSave = OK = 0,
    ''' ActionAbort = Cancel = 1 and ActionRemoveAll = Deleted = 2. MaintainDP maps the form's
    ''' DialogResult onto these values.
    ''' </summary>
    Friend Enum MaintainDPDialogResult
        OK
        Cancel
        Deleted
        ActionSave = OK
        ActionAbort = Cancel
        ActionRemoveAll = Deleted
    End Enum

    ''' <summary>
    ''' The flags are set before InitializeComponent. mInitializing stays True until
    ''' UserControl_Load finishes and is read by cmdViewF4_Click. isInitial = True makes the first
    ''' CHOOSE sizing leave the height alone.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mInitializing = True
        isInitial = True
        lSizeDifference = 0
        mcmbDPTypeUpdateByMe = False

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Combobox for DP types is set up here
        SetComboboxOnLoad()
    End Sub

    ''' <summary>
    ''' Must be assigned after Mode. In Create mode a "??" placeholder ID is replaced by a generated
    ''' unique name before the backup is taken, so a later Cancel keeps the generated name. Any
    ''' exception is only logged, which can leave DataProvider set while mBackupDP stays unset.
    ''' </summary>
    Public WriteOnly Property SetDPNode() As System.Xml.XmlElement
        Set(ByVal value As System.Xml.XmlElement)
            Try
                DataProvider = New WebDataProvider(value)
                ' The owning template is looked up from the node's owner document, so the node
                ' must already belong to a template document for name generation and the
                ' uniqueness checks to work.
                mTemplate = WebTemplateFactory.FindTemplateByOwnerDocument(value)

                If Mode = EnumFrmMaintainDPMode.Create Then
                    If DataProvider.ID = "??" AndAlso mTemplate IsNot Nothing Then
                        'pick a new dataprovidername
                        DataProvider.ID = WADsBIXDoc.GenerateInitialName(mTemplate.CurrentBIXML, WADsBIXDoc.EnumNameType.DP, Nothing)
                    End If
                End If

                'Backup the data provider
                Dim lDoc As New BExXMLDoc()
                ' Re-parsing OuterXml into a new document gives mBackupDP its own node tree. Edits
                ' made during the dialog, such as live ID changes and property grid changes, do
                ' not touch it, so btnCancel_Click can copy it back over the node.
                lDoc.LoadXml(value.OuterXml)
                mBackupDP = New WebDataProvider(lDoc.DocumentElement)
            Catch lException As Exception
                Log.Trace.Exception(lException, Nothing)
            End Try
        End Set
    End Property
    '**********************************************************************
    ' Name:  DataProvider
    '
    ' Type:  Property (Public - Read/Write)
    '**********************************************************************
    Public Property DataProvider() As WebDataProvider
        Get
            Return mDP
        End Get
        Set(ByVal Value As WebDataProvider)
            mDP = Value
        End Set
    End Property
    '**********************************************************************
    ' Name:  Template
    '
    ' Type:  Property (Public - Read/Write)
    '**********************************************************************
    Public Property Template() As WebTemplate
        Get
            Return mTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            mTemplate = Value
        End Set
    End Property
    '**********************************************************************
    ' Name:  Mode
    '
    ' Type:  Property (Public - Read/Write)
    '**********************************************************************
    Public Property Mode() As EnumFrmMaintainDPMode
        Get
            Return mMode
        End Get
        Set(ByVal Value As EnumFrmMaintainDPMode)
            ' The value is stored before it is checked, so an unlisted combination such as Create
            ' Or DisableDelete (10) is kept even though a failure is logged. UserControl_Load
            ' re-enables txtDPName in Create mode, so the name is still editable once the form is
            ' shown.
            mMode = Value
            If mMode = EnumFrmMaintainDPMode.Create Then
                txtDPName.Enabled = False
            ElseIf mMode = EnumFrmMaintainDPMode.DisableDelete Then
                txtDPName.Enabled = True
            ElseIf mMode = EnumFrmMaintainDPMode.ModeSingle Then
                txtDPName.Enabled = True
            ElseIf mMode = EnumFrmMaintainDPMode.ModeTextNode Then
                txtDPName.Enabled = True
            Else
                Log.Trace.Fail("unknown mode", "")
            End If
        End Set
    End Property
    '**********************************************************************
    ' Name:  SetDataProviderName
    '
    ' Type:  Property (Private - Write only)
    '**********************************************************************
    Private WriteOnly Property SetDataProviderName() As String
        Set(ByVal value As String)

            'pick a new dataprovidername if need be
            If value = "??" AndAlso mTemplate IsNot Nothing Then _
                    value = WADsBIXDoc.GenerateInitialName(mTemplate.CurrentBIXML, WADsBIXDoc.EnumNameType.DP, Nothing)

            ' Setting Text raises txtDPName_TextChanged, which validates the name and, when it is
            ' legal, writes it straight into DataProvider.ID.
            txtDPName.Text = value

            ToolTip1.SetToolTip(txtDPName, value)
        End Set
    End Property
    '**********************************************************************
    ' Name:  UpdateDataProv
    '
    ' Type:  Method (Private)
    '**********************************************************************
    Private Sub UpdateDataProv()

        'Makes sure an MDitemDetail Subcontrol exists
        If DataProvider Is Nothing Then
            ' With no data provider nothing is shown and the Advanced button keeps its previous
            ' state.
            Log.Debug.StopHere("No information provided")
        Else
            ' Panel choice: the source panel is shown only for a QUERY_VIEW_DATA_PROVIDER while
            ' Advanced mode is off. Every other type, and QUERY_VIEW in Advanced mode, gets the
            ' property grid. For example, with SELECTOR_DATA_PROVIDER the grid is shown and
            ' btnAdvanced is disabled.
            If Not mAdvancedMode AndAlso _
             (DataProvider Is Nothing OrElse _
             DataProvider.DataProviderType = "QUERY_VIEW_DATA_PROVIDER") Then
                ' Query / View not yet selected -- Display selection controls
                ' Means no View or Query name specified yet.
                cmbDPType.SelectedIndex = 0
                SetDataProviderName = DataProvider.ID
                ' An initialized view restores the matching radio button and name box from
                ' TechnicalName. Checking a radio button raises its CheckedChanged handler, which
                ' runs SetInitialState and enables that row.
                If DataProvider.ViewIsInitialized() Then
                    Select Case DataProvider.InitialStateType
                        Case EnumDataDPInitialStateType.View
                            SetView(DataProvider.TechnicalName, DataProvider.Text)
                        Case EnumDataDPInitialStateType.Query
                            SetQuery(DataProvider.TechnicalName, DataProvider.Text)
                        Case EnumDataDPInitialStateType.InfoProvider
                            SetInfoprovider(DataProvider.TechnicalName, DataProvider.Text)
                        Case Else
                            Log.Debug.Fail("not an option", "")
                    End Select
                Else
                    ' Without a stored view, the radio button last chosen in any dialog is
                    ' preselected from the registry value written by SetInitialState. The default
                    ' 0 equals cQUERY, so a missing entry or an unknown value both select Query.
                    Select Case BExRegistryServices.RegistryGetInt("WAD", "DATAPROVIDERINITIAL", 0)
                        Case cVIEW
                            Me.rbtView.Checked = True
                        Case cQUERY
                            Me.rbtQuery.Checked = True
                        Case cINFOPROVIDER
                            Me.rbtInfoProvider.Checked = True
                        Case Else
                            Me.rbtQuery.Checked = True
                    End Select
                End If
                If Not ctlMDItemParameter Is Nothing Then
                    Me.ctlMDItemParameter.Visible = False
                End If
                ' CHOOSE removes the height that the last GRID sizing added, so switching back
                ' from the grid restores the smaller form.
                SetDialogSize("CHOOSE")
                Me.grpSelectQV.Visible = True
                Me.grpDPProperties.Visible = False
            Else
                ' Aligns the type combo box with the node's type without triggering switchDPType.
                SetDPIndex()
                ' MD item well positioned; display details
                SetDataProviderName = DataProvider.ID

                ' The grid is bound to the current node on every pass, because a type switch or
                ' Advanced toggle re-enters here with the same node but a changed type.
                AssurectlMDItemParameterInitialized()
                ctlMDItemParameter.MDItemNode = DataProvider.pNode
                Me.ctlMDItemParameter.Refresh()

                ' Grows the form so the grid can show all its rows, recording the added height in
                ' lSizeDifference.
                SetDialogSize("GRID")
                Me.ctlMDItemParameter.Visible = True
                Me.grpDPProperties.Visible = True
                Me.grpSelectQV.Visible = False
            End If

            ' Only the query/view type has a source panel to skip, so Advanced is offered only for
            ' it.
            If DataProvider Is Nothing OrElse DataProvider.DataProviderType = "QUERY_VIEW_DATA_PROVIDER" Then
                Me.btnAdvanced.Enabled = True
            Else
                Me.btnAdvanced.Enabled = False
            End If
        End If
    End Sub
    ' Helps to set the dialog size based on different inputs
    Private Sub SetDialogSize(ByVal type As String)
        '<method>SetDialogSize</method>
        Dim iHeight As Integer = Me.Height
        ' offsetHeight is the height applied at the end. It starts as the current height, so an
        ' unknown type leaves the form unchanged.
        Dim offsetHeight As Integer = iHeight
        Select Case type
            Case "CHOOSE"
                ' The first CHOOSE call only clears isInitial, because no earlier GRID call has
                ' grown the form yet.
                If Not isInitial Then
                    offsetHeight = offsetHeight - lSizeDifference
                Else
                    isInitial = False
                End If

            Case "GRID"
                ' Example: DefaultHeightForAllChildren 400 and grid height 250 give 400 - 250 + 6
                ' = 156. With the form at 500, iHeight becomes 656. If GetOptimalHeight returns
                ' 600, lSizeDifference becomes 156 - 56 = 100 and the form is set to 600, so the
                ' next CHOOSE subtracts 100 and returns to 500.
                lSizeDifference = Me.ctlMDItemParameter.DefaultHeightForAllChildren - Me.ctlMDItemParameter.Height + 6
                If (lSizeDifference > 0) Then
                    iHeight = iHeight + lSizeDifference
                    offsetHeight = WADDialogStarter.GetOptimalHeight(iHeight, Me.Top)
                    If offsetHeight < iHeight Then
                        lSizeDifference = lSizeDifference - (iHeight - offsetHeight)
                    End If
                Else
                    ' When the grid already fits, no height is added, and the next CHOOSE has
                    ' nothing to subtract.
                    lSizeDifference = 0
                End If

            Case Else
                Log.Trace.Fail("Wrong Dialog Type: " & type, "")
        End Select
        Me.Height = offsetHeight
    End Sub
    ''' <summary>
    ''' Pixels added by the most recent GRID sizing; the next CHOOSE sizing subtracts the same
    ''' amount.
    ''' </summary>
    Private lSizeDifference As Integer

    ' This is to not break the height when you switch between types.
    ' This belongs to SetDialogSize, but has an exceptional behavious and is here.
    Private isInitial As Boolean
#Region "DP Type Switching"
    '**********************************************************************
    ' Name:  SetDPIndex
    '
    ' Type:  Method (Private )
    '
    ' Input: Set Combobox for DPselection to actual object
    '**********************************************************************
    Private Sub SetDPIndex()
        ' smDPList and the combo box items share their order, so the index of the matching entry
        ' is also the combo box index.
        Dim lCurrentDPName As String = DataProvider.DataProviderType

        For Each entry As MItemEntry In smDPList
            If CBool(entry.MItemName = lCurrentDPName) Then
                'Set combobox index - special case (not need to fire the event, but update the datastructure)
                '    There was a bug when trying to change the view dataprovider which leads to the destruction of the dataprovider
                Dim lUpdateByMe As Boolean = mcmbDPTypeUpdateByMe

                ' Raising the flag makes cmbDPType_SelectedIndexChanged return at once, so the
                ' index changes without switchDPType rewriting the type and rebuilding the dialog.
                ' The previous flag value is restored afterwards so callers that already raised it
                ' keep it raised.
                mcmbDPTypeUpdateByMe = True
                cmbDPType.SelectedIndex = smDPList.IndexOf(entry)
                mcmbDPTypeUpdateByMe = lUpdateByMe

                Exit Sub
            End If
        Next

        ' A type that is missing from the list is reset to QUERY_VIEW_DATA_PROVIDER and the search
        ' runs again; the second pass ends only if getAllDPs lists that type.
        DataProvider.DataProviderType = "QUERY_VIEW_DATA_PROVIDER"
        SetDPIndex()

    End Sub
    '**********************************************************************
    ' Name:  AssurectlMDItemParameterInitialized
    '
    ' Type:  Method (Private)
    '**********************************************************************
    Private Sub AssurectlMDItemParameterInitialized()

        ' The grid is placed 5 pixels in and 20 pixels down inside grpDPProperties, leaving room
        ' for the group caption, and is sized to the group minus 10 and 25 pixels. Anchoring all
        ' four sides keeps it filling the group when SetDialogSize changes the form height.
        If ctlMDItemParameter Is Nothing Then
            Me.ctlMDItemParameter = New WADctlMDItemPropertiesTable
            Me.ctlMDItemParameter.Location = New System.Drawing.Point(5, 20)
            Me.ctlMDItemParameter.Name = "ctlMDItemParameter"
            Me.ctlMDItemParameter.Size = New System.Drawing.Size(Me.grpDPProperties.Width - 10, Me.grpDPProperties.Height - 25)
            Me.ctlMDItemParameter.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right

            Me.grpDPProperties.Controls.Add(Me.ctlMDItemParameter)
        End If
    End Sub
#End Region
    ' Diese Funktion wird aufgerufen, wenn der Benutzer ein Query benennt
    Private Sub SetQuery(ByVal iQTN As String, ByVal iTxt As String)
        ' Only the technical name is shown. Checking the radio button runs SetInitialState, which
        ' enables this row and stores the choice in the registry.
        txtQueryName.Text = iQTN
        rbtQuery.Checked = True
    End Sub
    ' Diese Funktion wird aufgerufen, wenn der Benutzer ein Infoprovider benennt
    Private Sub SetInfoprovider(ByVal iIPTN As String, ByVal iTxt As String)
        txtInfoProviderName.Text = iIPTN
        rbtInfoProvider.Checked = True
    End Sub
    ' Diese Funktion wird aufgerufen, wenn der Benutzer ein View benennt
    Private Sub SetView(ByVal iQVTN As String, ByVal iTxt As String)
        txtViewName.Text = iQVTN
        rbtView.Checked = True
    End Sub
    '**********************************************************************
    ' Name:  cmdViewF4_Click
    '
    ' Type:  Event Procedure
    '**********************************************************************
    Private Sub cmdViewF4_Click(ByVal sender As Object, ByVal args As System.EventArgs)
        ' Exit if already busy
        If State.isBlocked(False) Or mInitializing Then
            ' Returns without action while the shared busy state is blocked or, for this handler,
            ' while the form is still loading.
            Exit Sub
        End If

        SelectDataProviderFromOpenSave(BExObjectType.QueryView)
    End Sub
    '**********************************************************************
    ' Name:  cmdQueryF4_Click
    '
    ' Type:  Event Procedure
    '**********************************************************************
    Private Sub cmdQueryF4_Click(ByVal sender As Object, ByVal args As System.EventArgs)
        ' Exit if already busy
        If State.isBlocked(False) Then
            Exit Sub
        End If

        SelectDataProviderFromOpenSave(BExObjectType.Query)
    End Sub
    '**********************************************************************
    ' Name:  UserControl_Load
    '
    ' Type:  Event Procedure
    '**********************************************************************
    Private Sub UserControl_Load(ByVal sender As Object, ByVal iArgs As System.EventArgs) Handles MyBase.Load

        ' Shared dialog setup runs before any text is assigned. Each label text below is fetched
        ' by a text key together with an inline default string.
        BExGlobal.InitDialog(Me, Me.Controls, True, True, Nothing, Nothing)

        If Mode = EnumFrmMaintainDPMode.Create Then
            Me.Text = WADR3Text.WADText("A19", "New Data Provider")
        Else
            Me.Text = WADR3Text.WADText("064", "Maintain data provider")
        End If
        txtTopName.Text = WADR3Text.WADText("918", "Edit Data Provider Properties")
        txtTopDescription.Text = WADR3Text.WADText("919", "Set the name and type of the Data Provider and select the source of the data.")

        lblDPName.Text = BExTextPool.R3Text("ID_SW_LBL_NAME", "Name")
        'Initialize text boxes and setting tooltip
        txtDPName.RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.BCrestrictWAD_ELTypes 'Make sure that name does not contain dots and brackets
        btnRename.ImageList = BExSharedImageList.SmallImageList
        btnRename.ImageIndex = 450 'Previously 220
        btnRename.AccessibleName = WADR3Text.WADText("984", "Rename Data Provider")
        ToolTip1.SetToolTip(btnRename, WADR3Text.WADText("984", "Rename Data Provider"))

        btnAdvanced.ImageList = BExSharedImageList.SmallImageList
        btnAdvanced.ImageIndex = 405 'Previously 220
        btnAdvanced.AccessibleName = WADR3Text.WADText("X52", "Advanced Mode (On / Off)")
        ToolTip1.SetToolTip(btnAdvanced, WADR3Text.WADText("X52", "Advanced Mode (On / Off)"))
        ' The Advanced toggle is shown only when Backend.isMinimumSP15 is true; otherwise
        ' mAdvancedMode can still be set from an earlier dialog but cannot be changed here.
        If Backend.isMinimumSP15 Then
            btnAdvanced.Visible = True
        Else
            btnAdvanced.Visible = False
        End If

        lblDPType.Text = WADR3Text.WADText("019", "Type")

        'Set Texts
        grpGeneral.Text = WADR3Text.WADText("093", "General")
        grpDPProperties.Text = WADR3Text.WADText("094", "Data Provider Properties")
        grpSelectQV.Text = WADR3Text.WADText("985", "Define Data Provider Type")
        rbtView.Text = WADR3Text.WADText("060", "View")
        rbtQuery.Text = WADR3Text.WADText("061", "Query")
        rbtInfoProvider.Text = WADR3Text.WADText("063", "InfoProvider")

        txtViewName.RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.BCrestrictWAD_ELTypes
        txtViewName.AccessibleName = WADR3Text.WADText("986", "Query View Technical Name")
        ToolTip1.SetToolTip(txtViewName, WADR3Text.WADText("A29", "Local history containing the recent explicit user inputs, for server specific values use the button to the right."))

        txtQueryName.RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.BCrestrictWAD_ELTypes
        txtQueryName.AccessibleName = WADR3Text.WADText("987", "Query Technical Name")
        ToolTip1.SetToolTip(txtQueryName, WADR3Text.WADText("A29", "Local history containing the recent explicit user inputs, for server specific values use the button to the right."))

        txtInfoProviderName.RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.BCrestrictWAD_ELTypes
        txtInfoProviderName.AccessibleName = WADR3Text.WADText("988", "Info Provider Technical Name")
        ToolTip1.SetToolTip(txtInfoProviderName, WADR3Text.WADText("A29", "Local history containing the recent explicit user inputs, for server specific values use the button to the right."))

        btnOpenBWQuery.Image = BExSharedImageList.SmallImageList.Images(54)
        btnOpenBWView.Image = BExSharedImageList.SmallImageList.Images(55)
        btnOpenBWInfoProvider.Image = BExSharedImageList.SmallImageList.Images(189)

        btnOpenBWSelObject.Image = BExSharedImageList.SmallImageList.Images(41)

        btnOpenBWView.AccessibleName = WADR3Text.WADText("989", "Select a Query View")
        ToolTip1.SetToolTip(btnOpenBWView, WADR3Text.WADText("989", "Select a Query View"))

        btnOpenBWQuery.AccessibleName = WADR3Text.WADText("990", "Select a Query")
        ToolTip1.SetToolTip(btnOpenBWQuery, WADR3Text.WADText("990", "Select a Query"))

        btnOpenBWInfoProvider.AccessibleName = WADR3Text.WADText("991", "Select an Info Provider")
        ToolTip1.SetToolTip(btnOpenBWInfoProvider, WADR3Text.WADText("991", "Select an Info Provider"))

        btnDelete.Text = WADR3Text.cDELETE
        btnOK.Text = WADR3Text.cOK
        btnCancel.Text = WADR3Text.cCANCEL

        ' In Create mode the name is edited directly in txtDPName, so Rename is hidden. Delete is
        ' visible in every mode.
        If mMode = EnumFrmMaintainDPMode.Create Then
            'Create new data provider
            btnRename.Visible = False
            txtDPName.Enabled = True
            btnDelete.Visible = True 'Mod 2001.01.03
        Else
            btnRename.Visible = True
            btnDelete.Visible = True 'Mod 2001.01.03
        End If

        ' Feed the FD with stuff
        UpdateDataProv()

        ' Cleared only after UpdateDataProv, so events raised while the first panel is built still
        ' see the form as initializing.
        mInitializing = False
    End Sub
    '**********************************************************************
    ' Name:  SelectDataProviderFromOpenSave
    '
    ' Type:  Event Procedure
    '**********************************************************************
    Private Sub SelectDataProviderFromOpenSave(ByVal iObjType As BExObjectType)
        Dim lSubType As String
        Dim lSubTypeKey As String
        Dim lEnumType As EnumDataDPInitialStateType
        Dim lIMName As String
        Dim lIMText As String
        Dim lResult As Boolean

        ' Check object type
        Log.Trace.Assert(iObjType = BExObjectType.Query OrElse iObjType = BExObjectType.QueryView OrElse iObjType = BExObjectType.InfoProvider, "Invalid object type.")

        ' Logon to BI server
        If Not WADConnectionManager.AssureLoggedOn() Then
            ' If no logon is established the method returns without changing the dialog.
            Exit Sub
        End If

        ' When the object picker returns False, the dialog is left exactly as it was.
        lResult = WADOSDialogues.OpenSimpleObject(iObjType, lIMName, lIMText, Me)
        If Not lResult Then Exit Sub

        ' Maps the picked object kind to the initial state kind stored on the node; Query View
        ' becomes View.
        Select Case iObjType
            Case BExObjectType.Query
                lEnumType = EnumDataDPInitialStateType.Query
            Case BExObjectType.QueryView
                lEnumType = EnumDataDPInitialStateType.View
            Case BExObjectType.InfoProvider
                lEnumType = EnumDataDPInitialStateType.InfoProvider
            Case Else
                Log.Debug.Fail("not an option", "")
        End Select

        ' Pass on info
        DataProvViewChanged(lEnumType, lIMName, lIMText, lSubType, lSubTypeKey)
    End Sub
    '**********************************************************************
    ' Name:  CreateDPNode
    '
    ' Type:  Method (Private)
    '**********************************************************************
    Private Function CreateDPNode() As XmlElement

        ' Bitwise test, so any mode carrying the Create bit (8) qualifies. A minimal QUERY_VIEW
        ' element named from txtDPName is injected into the template, and the injected element is
        ' fed through SetDPNode, which rewraps it and takes a fresh backup.
        If (mMode And EnumFrmMaintainDPMode.Create) <> 0 Then


            Log.Debug.Assert(DataProvider Is Nothing, "No information provided", "")
            Log.Debug.Assert(Not mTemplate Is Nothing, "No information provided", "")
            ' Synchronize MItemNode and Backup Node
            ' Cannot commit Date at this point, because
            ' 1. DataProv is injected --> The touch xtypes are recognized --> Debug assert
            ' Direkt updates creation of MDItemNode allows creation of MDItemNode even though DataProv creation dialog it aborted
            Dim lDPTemplate As New BExXMLDoc
            lDPTemplate.LoadXml("<bi:data_provider name='" + Me.txtDPName.Text + "' type='QUERY_VIEW_DATA_PROVIDER' xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp' />")
            ' must inject DataProv as DataProv otherwise real Meta Names will not be assigned
            SetDPNode = mTemplate.InjectMDItem((lDPTemplate).DocumentElement)
        Else
            Log.Debug.Assert(False, "No information provided", "")
        End If

    End Function

#Region "User input handling"
    ''' <summary>
    ''' Order matters: the name is committed first, then the initial state, then the panels are
    ''' refreshed, and only after that is the node cleaned, announced and handed to the template.
    ''' </summary>
    Private Sub CommitData()
        ' Fill Node before calling Template.InjectMDItem(MDItemNode)
        ' If DP Creation
        If Not (mMode And EnumFrmMaintainDPMode.Create) = 0 Then
            Log.Debug.Assert(Not DataProvider Is Nothing, "No information provided", "")
            ' Create new DP Node if nesessary
            If DataProvider Is Nothing Then CreateDPNode()

        Else
            ' If DP Maintenance
            ' Commit the ID
            If mBackupDP.ID <> Me.txtDPName.Text Then WADTemplateManipulator.RenameDataprovider(DataProvider.pNode, Me.txtDPName.Text, mBackupDP.ID, True)
            ' In maintenance mode, a name that differs from the backup ID is renamed through the
            ' template manipulator, which receives both the new and the old ID, before the ID
            ' itself is set.
            DataProvider.ID = Me.txtDPName.Text


        End If

        ' If DataProvider maintenance in Create Mode or ModeSingle or ModeTextNode just set the main InitialView quick and dirty
        If Not DataProvider Is Nothing Then
            'if view switch the type and rename techinically

            If DataProvider.DataProviderType = "QUERY_VIEW_DATA_PROVIDER" Then

                ' The radio buttons form one group, so at most one of these assignments applies.
                If rbtView.Checked Then
                    DataProvider.InitialStateType = EnumDataDPInitialStateType.View
                End If
                If rbtQuery.Checked Then
                    DataProvider.InitialStateType = EnumDataDPInitialStateType.Query
                End If
                If rbtInfoProvider.Checked Then
                    DataProvider.InitialStateType = EnumDataDPInitialStateType.InfoProvider
                End If

                ' With no radio button checked, TechnicalName keeps its previous value.
                If rbtView.Checked Then
                    DataProvider.TechnicalName = txtViewName.Text
                ElseIf rbtQuery.Checked Then
                    DataProvider.TechnicalName = txtQueryName.Text
                ElseIf rbtInfoProvider.Checked Then
                    DataProvider.TechnicalName = txtInfoProviderName.Text
                Else
                    ' Do not exit InitialView. Leave NODE untouched.
                End If
            ElseIf DataProvider.DataProviderType = "SELECTOR_DATA_PROVIDER" Then
            Else
                ' Selector providers write nothing here because their settings live in the node
                ' edited by the property grid. Any other type is logged as a failure and left
                ' unchanged.
                Log.Trace.Fail("not possible", "")
            End If
        End If

        ' Update the combo box  to the sequence o dialogues after the ok press
        UpdateDataProv()


        ' The node is cleaned before it is announced or handed to ChangeDataProvider.
        WADsBIXDoc.RemoveSpuriosBIParamChildNodes(Me.DataProvider.pNode)

        ' Only the exact Create mode announces a new provider; an existing node is never announced
        ' again.
        If mMode = EnumFrmMaintainDPMode.Create Then
            Call WADTemplateManipulator.AnnounceNewDataprovider(Me.DataProvider.pNode)
        End If

        ' Evaluates per mode: ModeSingle (1) passes; ModeTextNode (3) is excluded; DisableDelete
        ' (2) and Create (8) lack bit 1.
        If (Me.mMode And EnumFrmMaintainDPMode.ModeSingle) <> 0 AndAlso _
           Me.mMode <> EnumFrmMaintainDPMode.ModeTextNode Then
            Me.Template.ChangeDataProvider(Me.DataProvider.pNode, txtDPName.Text, txtDPName.Text)
        End If

    End Sub
    ''' <summary>
    ''' Mirrors SetView, SetQuery and SetInfoprovider for the object picker result. Only the
    ''' technical name and the state kind are used.
    ''' </summary>
    Private Sub DataProvViewChanged(ByVal iState As EnumDataDPInitialStateType, _
                                 ByVal iTechName As String, ByVal iText As String, _
                                 ByVal iInfocube As String, ByVal iInfoCubeText As String)
        ' update dialogue
        Select Case iState
            Case EnumDataDPInitialStateType.View
                txtViewName.Text = iTechName
                rbtView.Checked = True
            Case EnumDataDPInitialStateType.Query
                txtQueryName.Text = iTechName
                rbtQuery.Checked = True
            Case EnumDataDPInitialStateType.InfoProvider
                txtInfoProviderName.Text = iTechName
                rbtInfoProvider.Checked = True
            Case Else
                Log.Debug.Fail("not an option", "")
        End Select
    End Sub
#End Region


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Data is committed before the result is set. Because the result is OK and not Cancel, the
        ' Closed handler keeps an injected node.
        CommitData()
        ' Must be done an this way, so that MyBase.OK_Click does not call the deletion
        ' and cancelling event
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The result is set first so the Closed handler sees Cancel. The node is then restored in
        ' place from the backup, undoing live changes such as the ID written by
        ' txtDPName_TextChanged and the edits made in the property grid.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        BExXMLShared.AlignElementAttributes(Me.DataProvider.pNode, Me.mBackupDP.pNode)
        BExXMLShared.AlignChildren(Me.DataProvider.pNode, Me.mBackupDP.pNode)
        Me.Close()
    End Sub
    Private Sub WADdlgMaintainDP_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Closing a modal form with its window close box also yields Cancel, so in Create mode
        ' that too removes the injected node, although only btnCancel_Click restores the backup.
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            If mMode = EnumFrmMaintainDPMode.Create Then
                ' Remove injected DataProvider
                Call Me.RevertDPInjection()
            End If
        End If
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' The busy state is taken before the question is asked and released on both the Yes and
        ' the No path.
        State.Busy([Call].MaintainDataprovider, Me.btnDelete.Text, Me.btnDelete)
        Log.Debug.Assert(Me.mTemplate Is WebTemplateFactory.CurTemplate, "No information provided", "")

        Dim lResult As MsgBoxResult

        lResult = Message.QuestionYesNo(WADR3Text.WADText("X03", "Deletion of Data Provider"), WADR3Text.WADText("X04", "Do you really want to delete this Data Provider?"))

        If lResult = MsgBoxResult.Yes Then
            ' No need to check if mMode = Create  or no --> result is the same if nothing is created
            ' Basically only adds an Asterix in the namemap and cleans dataflow lists
            Call WADTemplateManipulator.RemoveMItem(Me.DataProvider.pNode)

            ' Abort maps to Deleted in MaintainDP, and because it is not Cancel the Closed handler
            ' does not try to remove the node a second time.
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Me.Close()
        End If

        State.Free()

    End Sub

    Private Sub RevertDPInjection()
        ' RemoveMItem should be called when the DP is created

        Log.Debug.Assert(Not ((mMode And EnumFrmMaintainDPMode.Create) = 0), "No information provided", "")
        Log.Debug.Assert(Me.mTemplate Is WebTemplateFactory.CurTemplate, "No information provided", "")

        ' Undoes the injection done by CreateDP; it is called only for Cancel in Create mode.
        Call WADTemplateManipulator.RemoveMItem(Me.DataProvider.pNode)

    End Sub

    Private Sub btnOpenBWQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenBWQuery.Click
        ' Checking the radio button first enables the row through SetInitialState, and disabling
        ' the button blocks a second picker while the first is open.
        Me.rbtQuery.Checked = True
        Me.btnOpenBWQuery.Enabled = False
        Try
            Me.SelectDataProviderFromOpenSave(BExObjectType.Query)
        Catch ex As Exception
            ' An exception from the picker is logged and swallowed, so the button is always
            ' enabled again.
            Log.Trace.Fail("exception", "")
        End Try
        Me.btnOpenBWQuery.Enabled = True
    End Sub

    Private Sub btnOpenBWView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenBWView.Click
        Me.rbtView.Checked = True
        Me.btnOpenBWView.Enabled = False
        Try
            Me.SelectDataProviderFromOpenSave(BExObjectType.QueryView)
        Catch ex As Exception
            Log.Trace.Fail("exception", "")
        End Try
        Me.btnOpenBWView.Enabled = True
    End Sub

    Private Sub btnOpenBWInfoProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenBWInfoProvider.Click
        Me.rbtInfoProvider.Checked = True
        Me.btnOpenBWInfoProvider.Enabled = False
        Try
            Me.SelectDataProviderFromOpenSave(BExObjectType.InfoProvider)
        Catch ex As Exception
            Log.Trace.Fail("exception", "")
        End Try
        Me.btnOpenBWInfoProvider.Enabled = True
    End Sub

    Private Sub SetInitialState(ByVal iState As EnumDataDPInitialStateType)
        ' Applies only to the query/view type. The chosen row is enabled on a white background and
        ' the other two are disabled and grey. The choice is saved to the registry, where
        ' UpdateDataProv reads it as the default for the next provider without a stored view.
        If Me.GetDPType = "QUERY_VIEW_DATA_PROVIDER" Then
            Me.txtViewName.Enabled = iState = EnumDataDPInitialStateType.View
            Me.btnOpenBWView.Enabled = iState = EnumDataDPInitialStateType.View
            Me.txtViewName.BackColor = IIf(iState = EnumDataDPInitialStateType.View, Color.White, Color.Gray)
            Me.txtQueryName.Enabled = iState = EnumDataDPInitialStateType.Query
            Me.btnOpenBWQuery.Enabled = iState = EnumDataDPInitialStateType.Query
            Me.txtQueryName.BackColor = IIf(iState = EnumDataDPInitialStateType.Query, Color.White, Color.Gray)
            Me.txtInfoProviderName.Enabled = iState = EnumDataDPInitialStateType.InfoProvider
            Me.btnOpenBWInfoProvider.Enabled = iState = EnumDataDPInitialStateType.InfoProvider
            Me.txtInfoProviderName.BackColor = IIf(iState = EnumDataDPInitialStateType.InfoProvider, Color.White, Color.Gray)


            Select Case iState
                Case EnumDataDPInitialStateType.View
                    BExRegistryServices.RegistrySetInt("WAD", "DATAPROVIDERINITIAL", cVIEW)
                Case EnumDataDPInitialStateType.Query
                    BExRegistryServices.RegistrySetInt("WAD", "DATAPROVIDERINITIAL", cQUERY)
                Case EnumDataDPInitialStateType.InfoProvider
                    BExRegistryServices.RegistrySetInt("WAD", "DATAPROVIDERINITIAL", cINFOPROVIDER)
                Case Else
                    Log.Debug.Fail("not an option", "")
            End Select
        End If
    End Sub

    Private Function DPIsUniqueName(ByVal iDPNameProposal As String) As Boolean

        ' In Create mode the name is checked against this template; otherwise the check is made
        ' with no document.
        If mMode = EnumFrmMaintainDPMode.Create Then
            Return mTemplate.IsUniqueName(WADsBIXDoc.EnumNameType.DP, txtDPName.Text, DataProvider.pNode)
        End If

        Return WADsBIXDoc.IsUniqueName(Nothing, WADsBIXDoc.EnumNameType.DP, txtDPName.Text, DataProvider.pNode)

    End Function

    Private Sub txtDPName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDPName.TextChanged
        ' Illegal names turn red and disable OK. Legal names are checked for uniqueness in the
        ' template's BI XML, excluding this node itself.
        If Not WADsBIXDoc.IsLegalName(WADsBIXDoc.EnumNameType.DP, txtDPName.Text) Then
            ' Names is not legal
            txtDPName.ForeColor = Color.Red
            btnOK.Enabled = False
        Else
            If WADsBIXDoc.IsUniqueName(CType(mTemplate.CurrentBIXML, XmlDocument), WADsBIXDoc.EnumNameType.DP, txtDPName.Text, DataProvider.pNode) Then
                txtDPName.ForeColor = Color.Black
                btnOK.Enabled = True
            Else
                ' Text-node mode accepts a duplicate name and keeps OK enabled without colouring
                ' the text.
                If mMode = EnumFrmMaintainDPMode.ModeTextNode Then
                    btnOK.Enabled = True
                Else
                    txtDPName.ForeColor = Color.Red
                    btnOK.Enabled = False
                End If
            End If

            If DataProvider Is Nothing Then Exit Sub
            ' Legal names are written to the node at once, which is why btnCancel_Click must
            ' restore the backup.
            DataProvider.ID = txtDPName.Text
        End If
    End Sub
#Region "factroy method"
    ''' <summary>
    ''' Builds a placeholder element named "??", converts it to the template's generic form, injects
    ''' it and opens the dialog on the injected node. It returns the node only when the dialog ends
    ''' with OK; after Cancel or Delete it returns Nothing, and the node has been removed by the
    ''' dialog.
    ''' </summary>
    Public Shared Function CreateDP(ByVal Tmpl As WebTemplate, ByVal iMode As EnumFrmMaintainDPMode) As XmlElement
        Dim lBixml As BExXMLDoc
        Dim lNewDom As XmlDocument
        Dim lDPStart As String = _
          "<bi:data_provider xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp' name='??' type='QUERY_VIEW_DATA_PROVIDER' />"
        Dim lDocNode As XmlNode
        Dim lNodeFromString As XmlNode
        Dim lNewGridItemNode As XmlElement
        Dim lNewMode As EnumFrmMaintainDPMode
        Dim lMDI As XmlElement

        lNodeFromString = WADsBIXDoc.MakeBIXMLSubTreeXMLDocument(lDPStart, Nothing)
        If lNodeFromString Is Nothing Then
            BExTrace.WriteLineADMIN("Bad Dataprovider Initialization string : ", lDPStart)
            Log.Trace.Fail(" bad Dataprovider string : " + lDPStart, "")
        Else
            lBixml = New BExXMLDoc
            lBixml.LoadXml(lNodeFromString.OuterXml)
            ' create physical structure
            lNewDom = WebTemplate.Compact2GenericRepresentation(lBixml)
            lDocNode = lNewDom
            ' Compact2GenericRepresentation returns a document, so the step to its first child
            ' makes the element itself the node that is injected.
            If lDocNode.NodeType = XmlNodeType.Document Then lDocNode = lDocNode.FirstChild
            Log.Push(Log.Level.Info, "$AddDroppedNode " + lDocNode.OuterXml, Nothing)

            ' The node is injected before the dialog opens and announced by its OK (CommitData).
            ' In Create mode a Cancel removes it again through RevertDPInjection.
            lNewGridItemNode = Tmpl.InjectMDItem(lDocNode)

            If Not lNewGridItemNode Is Nothing Then
                lMDI = lNewGridItemNode
                ' Example: the placeholder "??" has "?" at index 0, so the dialog opens in Create
                ' mode. A name without "?", or a failed injection, gives ModeSingle.
                If lMDI.HasAttribute("name") AndAlso lMDI.GetAttribute("name").IndexOf("?") > -1 Then
                    lNewMode = EnumFrmMaintainDPMode.Create
                Else
                    lNewMode = EnumFrmMaintainDPMode.ModeSingle
                End If
            Else
                lNewMode = EnumFrmMaintainDPMode.ModeSingle
            End If

            If MaintainDP(lNewGridItemNode, lNewMode) = MaintainDPDialogResult.OK Then
                ' commit lNewMode to name part
                WADTemplateManipulator.RenameDataprovider(lNewGridItemNode, lNewGridItemNode.GetAttribute("name"), "??", True)
                Return lNewGridItemNode
            End If

        End If
        Return Nothing

    End Function
#End Region
    ''' <summary>
    ''' Mode is set before SetDPNode because SetDPNode uses it to generate a name. Any result other
    ''' than OK, Abort or Cancel is logged and treated as Cancel.
    ''' </summary>
    Friend Shared Function MaintainDP(ByVal iNode As XmlElement, ByVal iMode As EnumFrmMaintainDPMode) As MaintainDPDialogResult
        'Previously MaintainMDItem
        'Fills Metadata item properties window (ToolWin) with data (subproc)
        Dim lDPDialog As New WADdlgMaintainDP

        lDPDialog.Mode = iMode
        lDPDialog.SetDPNode = iNode
        Select Case WADDialogStarter.ShowDialog(lDPDialog, Nothing, Nothing, Nothing)
            Case System.Windows.Forms.DialogResult.OK
                Return MaintainDPDialogResult.OK
            Case System.Windows.Forms.DialogResult.Abort
                Return MaintainDPDialogResult.Deleted
            Case System.Windows.Forms.DialogResult.Cancel
                Return MaintainDPDialogResult.Cancel
            Case Else
                Log.Debug.Fail("Unexpected Return code ", "")
                Return MaintainDPDialogResult.Cancel
        End Select
    End Function


    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click

        Dim lRetNod As XmlElement

        lRetNod = WADdlgRenameObject.RenameObject(Me.DataProvider.pNode, WADdlgRenameObject.EnumRenameObjectMode.DisableDelete, WADsBIXDoc.EnumNameType.DP, True)

        ' A cancelled rename returns Nothing and leaves the dialog unchanged.
        If lRetNod Is Nothing Then Exit Sub

        ' Setting the text runs the legality and uniqueness checks in txtDPName_TextChanged and
        ' updates the ID.
        txtDPName.Text = lRetNod.GetAttribute("name")

    End Sub

    Private Sub rbtView_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtView.CheckedChanged
        ' CheckedChanged also fires on the button that becomes unchecked, so only the newly
        ' checked button acts.
        If Not rbtView.Checked Then Return
        SetInitialState(EnumDataDPInitialStateType.View)

    End Sub

    Private Sub rbtQuery_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rbtQuery.CheckedChanged
        If Not rbtQuery.Checked Then Return
        SetInitialState(EnumDataDPInitialStateType.Query)

    End Sub

    Private Sub rbtInfoProvider_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtInfoProvider.CheckedChanged
        If Not rbtInfoProvider.Checked Then Return
        SetInitialState(EnumDataDPInitialStateType.InfoProvider)
    End Sub

    ''' <summary>
    ''' Data provider type entries from getAllDPs. Item i of cmbDPType is built from entry i, and
    ''' SetDPIndex and cmbDPType_SelectedIndexChanged rely on that positional match.
    ''' </summary>
    Private smDPList As System.Collections.IList

    '**********************************************************************
    ' Name:  SetComboboxOnLoad
    '
    ' Type:  Method (Private )
    '
    ' Input: Fills Combobox cmbTypeDataProvider with Caption which may for example
    '**********************************************************************
    Private Sub SetComboboxOnLoad()
        Dim lDPText As String

        'Load entries
        smDPList = getAllDPs()
        'Set everything up
        mcmbDPTypeUpdateByMe = True
        ' The flag is raised because setting SelectedIndex would otherwise call switchDPType,
        ' which reads DataProvider, and DataProvider is still Nothing while the constructor runs.
        cmbDPType.BeginUpdate()
        cmbDPType.Items.Clear()
        For Each entry As MItemEntry In smDPList
            lDPText = BExTextServices.DisplayText(entry.MItemName, entry.Caption)
            cmbDPType.Items.Add(lDPText)
            cmbDPType.SelectedIndex = 0
        Next
        cmbDPType.EndUpdate()
        mcmbDPTypeUpdateByMe = False

    End Sub
    '**********************************************************************
    ' Name:  cmbDPType_SelectedIndexChanged
    '
    ' Type:  Event Procedure

    ' Input: Changes the dpType
    '**********************************************************************
    Private mcmbDPTypeUpdateByMe As Boolean
    ''' <summary>
    ''' Ignores index changes made by SetComboboxOnLoad and SetDPIndex; only user selections switch
    ''' the type.
    ''' </summary>
    Private Sub cmbDPType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDPType.SelectedIndexChanged
        If mcmbDPTypeUpdateByMe Then Exit Sub
        Dim lMItemEntry As MItemEntry
        lMItemEntry = smDPList.Item(cmbDPType.SelectedIndex)
        switchDPType(lMItemEntry.MItemName)

    End Sub
    Private Sub switchDPType(ByVal iType As String)
        ' Choosing the current type again does nothing. A new type is written to the node and
        ' UpdateDataProv swaps the panel and the form size to match it.
        If DataProvider.DataProviderType = iType Then Exit Sub
        DataProvider.DataProviderType = iType
        UpdateDataProv()
        Return
    End Sub
    Private Function GetDPType() As String
        ' Without a data provider the query/view type is assumed, so SetInitialState still updates
        ' the source rows.
        If DataProvider Is Nothing Then Return "QUERY_VIEW_DATA_PROVIDER"
        Return DataProvider.DataProviderType
    End Function

#Region "member fields "
    ' Stores FDIsInitializing state for usage in event handlers
    Private mInitializing As Boolean
    ' Reference to the template I am bound to
    Private mTemplate As WebTemplate
    ' Universal variables for positioning the form

    Private Const gcBtnWidth As Integer = 315
    Private Const gcBtnLeft As Integer = 85
    Private Const gcBtnRight As Integer = 85
    Private Const gcLblWidth As Integer = 1200

    Private Const gcDDBtnWidth As Integer = 250

#End Region


#Region "private member properties"

    ' Name of the mDP
    Private mDP As WebDataProvider
    Private mBackupDP As WebDataProvider
    ' Mode of the mDP
    Private mMode As EnumFrmMaintainDPMode



#Region "php"


    ''' <summary>
    ''' Integer codes stored under the DATAPROVIDERINITIAL registry value; cQUERY is 0, matching the
    ''' registry default used in UpdateDataProv.
    ''' </summary>
    Private Const cQUERY As Integer = 0
    Private Const cVIEW As Integer = 1
    Private Const cINFOPROVIDER As Integer = 2

#End Region

#End Region



#Region "Advanced Mode"

    ''' <summary>
    ''' Shared, so the Advanced setting carries over to every later dialog in the same process. When
    ''' True, UpdateDataProv shows the property grid even for the query/view type.
    ''' </summary>
    Private Shared mAdvancedMode As Boolean = False
    Private Sub btnAdvanced_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAdvanced.Click
        ' Toggling the mode rebuilds the panels and the form size for the current node.
        mAdvancedMode = Not mAdvancedMode
        UpdateDataProv()
    End Sub

#End Region

End Class
