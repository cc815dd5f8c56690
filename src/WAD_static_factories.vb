' Reusable web items are opened, checked for authorization, renamed, published, edited, deleted,
' closed and created against backend services, while shared state holds the main window and
' dialogs that are created on first use. Edit and delete follow the same order: check change
' authorization, get an exclusive lock through OpenForModify (which swaps the caller's reference
' for the instance WebLibItemFactory registers), run a dialog, then release or save.
' WADWindowController supplies MainForm and LibItemEditForm to the item controller. SetMainForm
' has to run before the dialog properties are first read, because they cast msMainForm to a Form
' to own the new dialog.
Imports com.sap.bi.et.common.BExControls.BExWindowController
Imports System.ComponentModel
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.wad.wadconst

#Region " WADWebLibItemController "
Public Class WADWebLibItemController

    ''' <summary>
    ''' Needs a logged-on connection and a name picked in the open dialog, which is owned by the
    ''' main form, and passes that name to the named overload. Leaving early through Exit Function
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function DoOpenWebLibItem() As WebLibItem

        Const cModuleName As String = "DoOpenWebLibItem"

        If Not WADConnectionManager.AssureLoggedOn() Then Exit Function

        Dim lSelWIName As String
        Dim lMessage As String
        If WADOSDialogues.SelectWebLibItemFromOpenDialog(lSelWIName, lMessage, WADWindowController.MainForm) Then
            Return DoOpenWebLibItem(lSelWIName)
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' Checks display authorization only (mode 1). Loading goes ahead only when that flag came back
    ''' True; otherwise an error message is shown and Nothing is returned.
    ''' </summary>
    Public Shared Function DoOpenWebLibItem(ByVal iLibItemName As String) As WebLibItem

        Const lModuleName As String = "DoOpenWebLibItem"

        Dim lChangeAuth As Boolean
        Dim lDisplayAuth As Boolean
        DoCheckAuthWebLibItem(iLibItemName, lChangeAuth, lDisplayAuth, 1)
        If Not lDisplayAuth Then
            Message.Error(String.Empty, _
                          WADR3Text.WADText("C14", _
                                            "You do not have the necessary authorizations to display the Reusable Web Item &1.", _
                                            iLibItemName))
            Return Nothing
        End If

        Return WADBackendTemplateServices.LoadWebLibItem(iLibItemName, "S", True)

    End Function

    ''' <summary>
    ''' iMode picks the check: 1 fills only eDisplayAuth, 2 fills only eChangeAuth, and 0 runs the
    ''' combined check and copies the change result into eDisplayAuth. Any other mode leaves both
    ''' ByRef flags as the caller passed them.
    ''' </summary>
    Public Shared Function DoCheckAuthWebLibItem(ByVal iLibItemName As String, _
                                            ByRef eChangeAuth As Boolean, _
                                            ByRef eDisplayAuth As Boolean, _
                                            Optional ByVal iMode As Integer = 2) As Boolean

        Select Case iMode
            Case 1
                WADBackendServices.CheckReusableWebItemDisplayAuth(iLibItemName, eDisplayAuth)
            Case 2
                WADBackendServices.CheckReusableWebItemChangeAuth(iLibItemName, eChangeAuth)
            Case 0
                WADBackendServices.CheckReusableWebItemChangeAndDisplayAuth(iLibItemName, eChangeAuth)
                eDisplayAuth = eChangeAuth
            Case Else
        End Select

    End Function

    ''' <summary>
    ''' There is no Nothing check here, so the caller must pass an item; its technical name and text
    ''' go to the shared publish dialog.
    ''' </summary>
    Public Shared Sub DoPublishWebLibItem(ByVal iWebLibItem As WebLibItem)
        Const cModuleName As String = "DoPublishWebLibItem"

        WADOSDialogues.DoPublishObject(common.BExObjects.BExObjectType.REUSABLEITEM, iWebLibItem.TechName, iWebLibItem.Text, Nothing, _
                                      WADR3Text.WADText("087", "Publish Reusable Web Item ..."))

    End Sub

    Public Shared Sub DoRenameWebLibItem(ByVal iWebLibItem As WebLibItem)
        Const cModuleName As String = "DoRenameWebLibItem"

        If iWebLibItem Is Nothing Then Exit Sub

        ' default values before dlg
        Dim lTechName As String = iWebLibItem.TechName
        Dim lDescription As String = iWebLibItem.Text

        Dim lForm As New PubRenameForm
        lForm.Title = WADR3Text.R3Text("ID_WP_TITLE_CHANGE_DESC", "Change description")
        ' open dialog; only Save (OKCode 0) renames
        lForm.Run(lTechName, lDescription)
        If lForm.OKCode <> 0 Then Exit Sub

        ' Only lDescription goes to the backend, so this path changes the description under the
        ' existing technical name.
        WADBackendTemplateServices.RenameWebLibItem(iWebLibItem, lDescription)
    End Sub

    ''' <summary>
    ''' Puts a newly saved item into the factory registry so later lookups find the same instance.
    ''' </summary>
    Private Shared Sub RegisterNewWebLibItem(ByVal iNewWebLibItem As WebLibItem)
        WebLibItemFactory.AssureRegisteredAndAligned(iNewWebLibItem)
    End Sub

    ''' <summary>
    ''' Returns True only when the backend delete succeeds. Every early exit yields False, including
    ''' no item, no logon, a cancelled prompt and a lock failure.
    ''' </summary>
    Friend Shared Function DoDeleteWebLibItem(ByVal iWebLibItem As WebLibItem) As Boolean

        Const cModuleName As String = "DoDeleteWebLibItem"

        If iWebLibItem Is Nothing Then Exit Function

        If Not WADConnectionManager.AssureLoggedOn() Then Exit Function

        Dim lChangeAuth As Boolean
        Dim lDisplayAuth As Boolean
        DoCheckAuthWebLibItem(iWebLibItem.TechName, lChangeAuth, lDisplayAuth, 2)
        If Not lChangeAuth Then
            Message.MsgBox(WADR3Text.WADText("C13", _
                                             "You do not have the necessary authorizations to change the Reusable Web Item &1.", _
                                             iWebLibItem.TechName), _
                           MsgBoxStyle.Critical, Nothing)
            Return False
        End If

        ' open for modify because of reference analysis
        If Not OpenForModify(iWebLibItem) Then
            common.BExSB.BExSBMgr.SetStatusBarWAD(common.BExSB.BExSBMsg.EnumBEXSBState.ERROR, _
                                                  WADR3Text.WADText("672", "Could not obtain Exclusive Lock for Web Item &1 ", iWebLibItem.TechName), _
                                                  common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.NDFB_DEFAULT)
            Return False
        End If

        ' The confirmation prompt runs while the exclusive lock is held, so the reference analysis
        ' sees a locked item.
        Dim lCanceled As Boolean = Not WADBackendUIServices.PromptItemDelete(iWebLibItem.pNode)

        ' undo open for modify
        WADBackendTemplateServices.DequeueItem(iWebLibItem, "E", True)
        WADBackendTemplateServices.DequeueItem(iWebLibItem, "S", True)

        ' Exit Function leaves the Boolean result at its default, False.
        If lCanceled Then Exit Function

        If WADBackendTemplateServices.DeleteWebLibItem(iWebLibItem, True) Then
            ' The deleted item is dropped from the factory registry so it is no longer offered as
            ' a loaded item.
            WebLibItemFactory.RemoveWebLibItem(iWebLibItem)
            Return True
        Else
            ' reload object in case of delete failure
            WADBackendTemplateServices.LoadWebLibItem(iWebLibItem.TechName, "S", True)
            Return False
        End If
    End Function

    ''' <summary>
    ''' ByRef lets the caller keep working with the locked, registered instance instead of the one
    ''' passed in. Returns False, leaving the reference unchanged, when the backend gives no
    ''' changeable item.
    ''' </summary>
    Private Shared Function OpenForModify(ByRef cWebLibItem As WebLibItem) As Boolean

        Dim lChangeableItem As WebLibItem = WADBackendTemplateServices.OpenAndLockItemForModify(cWebLibItem)

        If lChangeableItem Is Nothing Then Return False

        cWebLibItem = WebLibItemFactory.AssureRegisteredAndAligned(lChangeableItem)

        Return True
    End Function

    Friend Shared Sub DoCloseWebLibItem(ByVal iWebLibItem As WebLibItem)

        Const cModuleName As String = "DoSetCloseWebLibItemFlag"

        If iWebLibItem Is Nothing Then Exit Sub

        If Not WADConnectionManager.AssureLoggedOn() Then Exit Sub

        WADBackendTemplateServices.CloseWebLibItem(iWebLibItem, True)

    End Sub

    Friend Shared Sub DoDisplayItemDocs(ByVal iWebLibItem As WebLibItem)

        If iWebLibItem Is Nothing Then Exit Sub

        If iWebLibItem.TechName = String.Empty Then Exit Sub

        WADBackendServices.LaunchDisplayDocumentation("BITM", iWebLibItem.TechName, False)

    End Sub

    ''' <summary>
    ''' Returns the unchanged item when change authorization is missing. It returns Nothing when the
    ''' lock fails, when the dialog is cancelled, or when the swapped reference is Nothing; it
    ''' returns the saved item on OK.
    ''' </summary>
    Friend Shared Function DoEditItem(ByVal iWebLibItem As WebLibItem) As WebLibItem

        Dim lChangeAuth As Boolean
        Dim lDisplayAuth As Boolean

        ' Mode 2 sets only lChangeAuth, so lDisplayAuth stays False and is not used.
        DoCheckAuthWebLibItem(iWebLibItem.TechName, lChangeAuth, lDisplayAuth, 2)
        If Not lChangeAuth Then
            Message.MsgBox(WADR3Text.WADText("C13", _
                                             "You do not have the necessary authorizations to change the Reusable Web Item &1.", _
                                             iWebLibItem.TechName), _
                           MsgBoxStyle.Critical, Nothing)
            Return iWebLibItem
        End If

        Dim lDlg As WADdlgMaintainReusableWebItem

        ' After this call iWebLibItem refers to the instance from OpenForModify, not the argument.
        If Not OpenForModify(iWebLibItem) Then
            common.BExSB.BExSBMgr.SetStatusBarWAD(common.BExSB.BExSBMsg.EnumBEXSBState.ERROR, _
                                                  WADR3Text.WADText("672", "Could not obtain Exclusive Lock for Web Item &1 ", iWebLibItem.TechName), _
                                                  common.BExSB.BExSBMsg.EnumBEXSBFocusBehaviour.NDFB_DEFAULT)
            Return Nothing
        End If

        lDlg = WADWindowController.LibItemEditForm

        If iWebLibItem Is Nothing Then GoTo Exit_Method

        ' The dialog edits the element of a separate BExXMLDoc built from pNode. Its changes reach
        ' pNode only through copyData on OK.
        Dim lDocument As New common.BExXMLServices.BExXMLDoc(iWebLibItem.pNode)
        Dim lNew As Xml.XmlElement = lDocument.DocumentElement

        If lDlg.Run(lNew) <> System.Windows.Forms.DialogResult.OK Then
            ' Cancel releases only the "E" lock and then falls through to Exit_Method, returning
            ' Nothing.
            WADBackendTemplateServices.DequeueItem(iWebLibItem, "E", True)
        Else
            ' Order matters: data is copied into pNode first, the registration is re-aligned with
            ' the changed data, and only then is the item saved.
            WebLibItem.copyData(iWebLibItem.pNode, lNew)
            WebLibItemFactory.AssureRegisteredAndAligned(iWebLibItem)

            WADBackendTemplateServices.SaveWebLibItem(iWebLibItem, "E", True)

            Return iWebLibItem

        End If

Exit_Method:

    End Function

    ''' <summary>
    ''' Returns False when the backend creates no item. Otherwise the item is registered and the
    ''' template that owns the tag is told the tag changed.
    ''' </summary>
    Public Shared Function DoCreateWebLibItemFromItemTag(ByVal iWebItemTag As System.Xml.XmlElement) As Boolean

        Dim lNewlyCreated As WebLibItem
        lNewlyCreated = WADBackendTemplateServices.SaveNewWebLibItem(iWebItemTag, WADWindowController.MainForm, True)
        If lNewlyCreated Is Nothing Then Return False

        If Not lNewlyCreated Is Nothing Then RegisterNewWebLibItem(lNewlyCreated)

        ' The CType needs the tag's template to be a WebTemplate; any other type raises
        ' InvalidCastException.
        CType(pageobjects.WebItemTag.Template(iWebItemTag), WebTemplate).RaiseEventItemTagUpdated(iWebItemTag)
        Return True

    End Function

End Class
#End Region
#Region "WADWindowController"
Public Class WADWindowController

    ''' <summary>
    ''' Set through SetMainForm and read by every property below.
    ''' </summary>
    Private Shared msMainForm As IWADMainForm
    ''' <summary>
    ''' Created on first read of LibItemEditForm and reused after that.
    ''' </summary>
    Private Shared msWIEF As WADdlgMaintainReusableWebItem
    Private Shared msWRN As WADRenameItemForm

    Protected Shared oActiveTemplateForm As WADfrmTemplateMDIWindow

#Region "MainForm"
    '*************************
    '* MainForm
    '*************************
    Friend Shared ReadOnly Property MainForm() As WADfrmMainWindow
        Get
            ' The cast to the concrete window class fails if the stored IWADMainForm is another
            ' implementation.
            Return CType(msMainForm, WADfrmMainWindow)
        End Get
    End Property

    Friend Shared ReadOnly Property IWADMainForm() As IWADMainForm
        Get
            Return msMainForm
        End Get
    End Property
    Friend Shared Sub SetMainForm(ByVal iForm As IWADMainForm)
        msMainForm = iForm
        ' Also publishes the form to the common window controller, so the form must derive from
        ' System.Windows.Forms.Form.
        common.BExControls.BExWindowController.MainForm = CType(iForm, System.Windows.Forms.Form)
    End Sub
#End Region

#Region "BISP-Main-Dialogues"

    Public Shared ReadOnly Property LibItemEditForm() As WADdlgMaintainReusableWebItem
        Get
            If msWIEF Is Nothing Then
                msWIEF = New WADdlgMaintainReusableWebItem()
                ' Owning the dialog ties it to the main window, so it is minimized and closed with
                ' that window.
                CType(msMainForm, System.Windows.Forms.Form).AddOwnedForm(msWIEF)
            End If
            Return msWIEF
        End Get
    End Property

    Public Shared ReadOnly Property WebLibItemRenameForm() As WADRenameItemForm
        Get
            If msWRN Is Nothing Then
                msWRN = New WADRenameItemForm()
                CType(msMainForm, System.Windows.Forms.Form).AddOwnedForm(msWRN)
            End If
            Return msWRN
        End Get
    End Property

#End Region


    Public Shared Property ActiveTemplateForm() As WADfrmTemplateMDIWindow
        Get

            ' The check is always satisfied unless verbose tracing is on. Since And binds tighter
            ' than OrElse, it holds when the active MDI child is the initial-selection window and
            ' no template is stored, or when the stored template is the active MDI child.
            common.appl.Log.Trace.Assert(Not common.BExTrace.TrcApp.TraceVerbose OrElse _
                                         (Not MainForm.ActiveMdiChild Is Nothing AndAlso TypeOf (MainForm.ActiveMdiChild) Is WADfrmMDIInitialSelection And oActiveTemplateForm Is Nothing OrElse oActiveTemplateForm Is MainForm.ActiveMdiChild), _
                                         "On Retrieval of ActiveTemplateForm, it does not match MainForm.ActiveMDIWIndow")

            Return oActiveTemplateForm
        End Get
        Set(ByVal Value As WADfrmTemplateMDIWindow)
            ' The value is stored before checking, so a mismatch is only traced and never
            ' rejected.
            oActiveTemplateForm = Value

            ' Without an active MDI child the consistency check is skipped entirely.
            If Not MainForm.ActiveMdiChild Is Nothing Then
                common.appl.Log.Debug.Assert(Not common.BExTrace.TrcApp.TraceVerbose OrElse _
                                             (Not MainForm.ActiveMdiChild Is Nothing AndAlso TypeOf (MainForm.ActiveMdiChild) Is WADfrmMDIInitialSelection And oActiveTemplateForm Is Nothing OrElse oActiveTemplateForm Is MainForm.ActiveMdiChild), _
                                             "On Set of ActiveTemplateForm, it does not match MainForm.ActiveMDIWIndow", "")
            End If

        End Set
    End Property


End Class
#End Region

''' <summary>
''' Holds two date strings side by side; no conversion between them happens in this class.
''' </summary>
Friend Class CalendarDate

    Public SelDate As String
    Public SAPDate As String

End Class
