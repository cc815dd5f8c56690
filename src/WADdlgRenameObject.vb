' Shows a modal dialog that renames a data-provider or web-item element of a web template, or lets
' the user drop a duplicate. The two shared functions are the entry points: each builds the form,
' sets its mode, object type, node and template, and shows it. The Load handler then fills the
' name boxes and chooses the visible buttons from the mode flags. While the user types,
' TextChanged checks the new name for uniqueness against the template and enables OK only when the
' name is non-empty and unique. After the dialog closes, the caller maps OK, Cancel or Abort to
' renaming the node, returning Nothing, or a delete request.
Option Explicit On

Imports System.Xml
Imports System.Resources
Imports System.Diagnostics
Imports vb = Microsoft.VisualBasic
Imports com.sap.bi.et.wad.manip
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wizards
Imports com.sap.bi.et.wad.wizards.di
Imports com.sap.bi.et.wad.wizards.wdi
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wizsidepanels
Imports com.sap.bi.et.wad.toolbars
Imports com.sap.bi.et.common.BExUserSettings
Imports com.sap.bi.et.wad.userdefinedprops
Imports com.sap.bi.et.wad.sapdataproviders

Imports com.sap.bi.et.wad.WADStyleSheetServices
Imports com.sap.bi.et.wad.ServerRFCFunctions
Imports com.sap.bi.et.wad.WADWizTemplate.wadwizards

Imports com.sap.bi.et.wad.WADLowLevelServices

Imports com.sap.bi.et.common.BExGlobal
Imports com.sap.bi.et.wad.WADBackendServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.Communication

'---------------------------------------------------------------

Imports com.sap.bi.et.wad.ui.Controls
Imports com.sap.bi.et.wad.ui.Forms

Public Class WADdlgRenameObject
    Inherits Form
#Region "###Declarations"
    Dim mInitializing As Boolean = True
    ''' <summary>
    ''' Stored by the ObjectType setter and read by the uniqueness checks and CopyDataToObject.
    ''' </summary>
    Dim mObjectType As WADServices.WADsBIXDoc.EnumNameType
#End Region
#Region "New"
    Public Property ObjectType() As WADServices.WADsBIXDoc.EnumNameType
        Get
            Return mObjectType
        End Get
        Set(ByVal value As com.sap.bi.et.wad.WADServices.WADsBIXDoc.EnumNameType)
            ' Only DataProvider and Item change the caption; any other value is still stored but
            ' leaves the caption as it was.
            Select Case value
                Case WADServices.WADsBIXDoc.EnumNameType.DataProvider ' data_provider
                    Me.Text = WADR3Text.WADText("869", "Rename Data Provider")
                Case WADServices.WADsBIXDoc.EnumNameType.Item ' Item
                    Me.Text = WADR3Text.WADText("870", "Rename Web Item")
            End Select
            mObjectType = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Cleared only after InitializeComponent has finished, so it stays True while the designer
        ' controls are being built.
        mInitializing = False

    End Sub

#End Region

#Region "###Properties"
    Private mTemplate As WebTemplate
    Private mNode As XmlElement
    Private mMode As EnumRenameObjectMode
    ''' <summary>
    ''' Passed to the template manipulator in RenameObject to say whether references to the old name
    ''' should be updated; Load sets it to False in Forced mode and True otherwise.
    ''' </summary>
    Private chkAlignReferences_checked As Boolean = True
#End Region
#Region " ###Methods"

    ''' <summary>
    ''' Bit flags that can be combined with Or and are tested with And; for example, Forced Or
    ''' Create = 12, and 12 And 4 = 4 &lt;&gt; 0, so Load takes the Forced branch.
    ''' </summary>
    <System.Flags()> Public Enum EnumRenameObjectMode
        OptionalRename = 1
        DisableDelete = 2
        Forced = 4
        Create = 8
    End Enum


#Region " property: DPNode"
    ''' <summary>
    ''' Name the node had before editing, read from its "name" attribute by the shared entry points
    ''' and passed to the rename calls as the old name.
    ''' </summary>
    Private mOrgDPName As String

    Public Property DPNode() As XmlElement
        Get
            Return mNode
        End Get
        Set(ByVal Value As XmlElement)
            ' Setting the node also replaces mTemplate with the template found from the node's
            ' owner document, which overwrites any Template set earlier.
            mNode = Value
            mTemplate = WebTemplateFactory.FindTemplateByOwnerDocument(mNode)
        End Set
    End Property

    ''' <summary>
    ''' Sets node and template together without looking the template up, so the caller's template is
    ''' kept.
    ''' </summary>
    Public Sub SetDPNodeAndTemplate(ByVal iNode As XmlElement, ByVal iTmpl As WebTemplate)
        mNode = iNode
        mTemplate = iTmpl
    End Sub

#End Region
#Region " property: Template"
    Public Property Template() As WebTemplate
        Get
            Return mTemplate
        End Get
        Set(ByVal Value As WebTemplate)
            mTemplate = Value
        End Set
    End Property
#End Region
#Region " property: Mode"
    ''' <summary>
    ''' Must be assigned before the form loads, because Load reads mMode to set up the controls.
    ''' </summary>
    Public WriteOnly Property Mode() As EnumRenameObjectMode
        Set(ByVal Value As EnumRenameObjectMode)
            mMode = Value
        End Set
    End Property

#End Region
#Region " method: SetObjectType"

    Private Sub SetObjectType(ByVal iNode As XmlElement, _
                              ByVal iDefaultObjectType As WADServices.WADsBIXDoc.EnumNameType)
        ' With no node, the caller's default type is used; otherwise the type comes from the node
        ' itself.
        If iNode Is Nothing Then
            ObjectType = iDefaultObjectType
        Else
            ObjectType = WADServices.WADsBIXDoc.GetNameType(iNode)
        End If
    End Sub
#End Region
#Region " method: UserControl_Load"

    Private Sub UserControl_Load(ByVal sender As System.Object, ByVal iArgs As System.EventArgs) Handles MyBase.Load
        InitDialog(Me, Me.Controls, True, True, Nothing, Nothing)

        'init buttons:
        btnOK.Text = WADR3Text.cOK
        btnCancel.Text = WADR3Text.cCANCEL
        btnDelete.Text = WADR3Text.cDELETE
        lblNewName.Text = WADR3Text.WADText("322", "New name")
        lblOldName.Text = WADR3Text.WADText("323", "Old name")

        txtNewName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.RestrictNameNoSpecialChars

        ' Forced mode: the old name is locked and Cancel is hidden, so the user can only rename
        ' the duplicate (OK) or remove it (Delete, which returns Abort).
        If (mMode And EnumRenameObjectMode.Forced) <> 0 Then

            'In this case, the current name already exists, and we must rename it (or
            txtOldName.Enabled = False ' the duplicate one (i.e. the new one...)
            txtNewName.Enabled = True
            btnDelete.Visible = True

            ' This literal caption replaces the one set by the ObjectType setter; mNode must not
            ' be Nothing here.
            Me.Text = "Rename (or remove) duplicate " & mNode.LocalName & " " & mNode.GetAttribute("name") & " to ..."
            txtOldName.Text = mNode.GetAttribute("name")
            txtNewName.Text = mNode.GetAttribute("name")

            chkAlignReferences_checked = False
            btnCancel.Visible = False

        Else
            ' In Create mode both name boxes stay empty, and they also stay empty when there is no
            ' node.
            If (mMode And EnumRenameObjectMode.Create) = 0 Then
                If Not (mNode Is Nothing) Then
                    txtOldName.Text = mNode.GetAttribute("name")
                    txtNewName.Text = mNode.GetAttribute("name")
                End If
            End If
            btnDelete.Visible = False
            chkAlignReferences_checked = True
            btnDelete.Visible = False
            btnCancel.Visible = True
        End If

        ' Labels and buttons are set more than once in this handler; the last assignments win, so
        ' the labels end up with texts 055 and 056.
        lblNewName.Text = BExTextPool.R3Text("ID_SW_LBL_NAME", "Name")
        lblOldName.Text = BExTextPool.R3Text("ID_SW_LBL_NAME", "Name")

        lblNewName.Text = WADR3Text.WADText("055", "new name")
        lblOldName.Text = WADR3Text.WADText("056", "old name")
        btnDelete.Text = BExTextPool.R3Text("ID_WP_DELETE_DP", "Löschen")
        btnCancel.Text = WADR3Text.cCANCEL
        btnOK.Text = WADR3Text.cOK

        txtNewName.Focus()
    End Sub
#End Region
#Region " method: CopyDataToObject"

    ''' <summary>
    ''' Acts only when not in Forced mode and the name has changed; it dispatches on ObjectType and
    ''' always asks the manipulator to update references.
    ''' </summary>
    Private Sub CopyDataToObject()

        If (mMode And EnumRenameObjectMode.Forced) = 0 Then
            'first check action type: rename DP
            If mOrgDPName = txtNewName.Text Then
                'Do Nothing
            Else
                ' Check the object type:
                Select Case ObjectType

                    Case WADServices.WADsBIXDoc.EnumNameType.DataProvider
                        WADTemplateManipulator.RenameDataprovider(DPNode, txtNewName.Text, mOrgDPName, True)

                    Case WADServices.WADsBIXDoc.EnumNameType.Item
                        WADTemplateManipulator.RenameItem(DPNode, txtNewName.Text, mOrgDPName, True)
                    Case Else
                        Log.Debug.[Fail]("!!!", "")
                End Select
            End If
        End If

    End Sub

#End Region
#Region " event: btnOK_Click"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK, Cancel and Abort are the three results the shared entry points tell apart; Abort
        ' stands for a delete request.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region
#Region " event: btnCancel_Click"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region
#Region " event: btnDelete_Click"
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub
#End Region
#Region " method: DPIsUniqueName"

    ' For all cases: no duplicate names allowed....


    Private Function DPIsUniqueName(ByVal iDPNameProposal As String) As Boolean
        ' Compares with = rather than testing the bit, so only a mode of exactly Forced uses the
        ' template's own check; the new name is read from txtNewName, not from the parameter.
        If mMode = EnumRenameObjectMode.Forced Then
            Return mTemplate.IsUniqueName(ObjectType, txtNewName.Text, mNode)
        Else
            Return WADServices.WADsBIXDoc.IsUniqueName(Nothing, ObjectType, txtNewName.Text, mNode)
        End If
    End Function

#End Region
#Region " event: txtNewName_TextChanged"
    Private Sub txtNewName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewName.TextChanged
        ' An empty name is shown in red and blocks OK.
        If txtNewName.Text.Length = 0 Then
            txtNewName.ForeColor = System.Drawing.Color.Red
            btnOK.Enabled = False
            Exit Sub
        End If
        ' mTemplate must already be set, because this runs whenever the text changes, including
        ' when Load fills txtNewName.
        If WADServices.WADsBIXDoc.IsUniqueName(mTemplate.CurrentBIXML, ObjectType, txtNewName.Text, mNode) Then
            txtNewName.ForeColor = System.Drawing.Color.Black
            btnOK.Enabled = True
        Else
            txtNewName.ForeColor = System.Drawing.Color.Red
            btnOK.Enabled = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Used when an element about to be inserted has a name that is already taken. OK writes only
    ''' the new "name" attribute and returns the same element, without updating references; Delete
    ''' or Cancel returns Nothing.
    ''' </summary>
    Public Shared Function ForceRenameObjectPriorInjection(ByVal iTmpl As WebTemplate, ByVal iNode As XmlElement) As XmlElement
        Using lForm As New WADdlgRenameObject
            lForm.Mode = EnumRenameObjectMode.Forced
            lForm.Template = iTmpl
            ' Captured before the dialog is shown, so it holds the duplicate name as it was.
            lForm.mOrgDPName = iNode.GetAttribute("name")
            lForm.ObjectType = com.sap.bi.et.wad.WADServices.WADsBIXDoc.GetNameType(iNode)
            ' Sets the same template again together with the node, without the owner-document
            ' lookup that the DPNode setter would do.
            lForm.SetDPNodeAndTemplate(iNode, iTmpl)
            Select Case WADDialogStarter.ShowDialog(lForm, Nothing, Nothing, Nothing)
                Case DialogResult.Abort
                    'Deletion requested:
                    Return Nothing
                Case DialogResult.Cancel
                    Return Nothing
                Case DialogResult.OK
                    lForm.DPNode.SetAttribute("name", lForm.txtNewName.Text)
                    Return lForm.DPNode
            End Select
            ' Any other dialog result also gives Nothing.
            Return Nothing
        End Using
    End Function

    ''' <summary>
    ''' General rename entry point. On OK, it either renames through the template manipulator (with
    ''' reference alignment as decided in Load) or, when iWithoutEvents is True, only sets the
    ''' "name" attribute; either way the node is returned. Cancel and Abort return Nothing.
    ''' </summary>
    Public Shared Function RenameObject(ByVal iNode As XmlElement, ByVal iMode As EnumRenameObjectMode, _
    Optional ByVal iObjectType As WADServices.WADsBIXDoc.EnumNameType = WADServices.WADsBIXDoc.EnumNameType.DataProvider, Optional ByVal iWithoutEvents As Boolean = False) As XmlElement
        Using lForm As New WADdlgRenameObject
            lForm.Mode = iMode
            If Not (iNode Is Nothing) Then
                lForm.SetObjectType(iNode, iObjectType)
                ' This overrides the type just derived by SetObjectType: a "data_provider" element
                ' becomes DataProvider and any other element name becomes Item.
                If iNode.LocalName = "data_provider" Then
                    lForm.ObjectType = WADServices.WADsBIXDoc.EnumNameType.DataProvider
                Else
                    lForm.ObjectType = WADServices.WADsBIXDoc.EnumNameType.Item
                End If
            Else
                lForm.ObjectType = iObjectType
            End If

            ' The template is found from the node here, so it is set before the dialog shows and
            ' TextChanged runs.
            lForm.DPNode = iNode
            If Not (iNode Is Nothing) Then lForm.mOrgDPName = iNode.GetAttribute("name")
            Select Case WADDialogStarter.ShowDialog(lForm, Nothing, Nothing, Nothing)
                ' A delete request is only logged; execution then falls through to the final
                ' Return Nothing.
                Case DialogResult.Abort
                    'Deletion requested:
                    Log.Debug.Fail("NIY", "")
                Case DialogResult.Cancel
                    Return Nothing
                Case DialogResult.OK
                    If Not iWithoutEvents Then
                        ' Chooses the rename routine by element name; other names are logged, and
                        ' the node is still returned unchanged.
                        Select Case lForm.DPNode.LocalName
                            Case "data_provider"
                                WADTemplateManipulator.RenameDataprovider(lForm.DPNode, lForm.txtNewName.Text, lForm.mOrgDPName, lForm.chkAlignReferences_checked)
                            Case "item"
                                WADTemplateManipulator.RenameItem(lForm.DPNode, lForm.txtNewName.Text, lForm.mOrgDPName, lForm.chkAlignReferences_checked)
                            Case Else
                                Log.Trace.Fail("NEVER!", "")
                        End Select
                    Else
                        lForm.DPNode.SetAttribute("name", lForm.txtNewName.Text)
                    End If
                    Return lForm.DPNode
            End Select
            Return Nothing
        End Using
    End Function

#End Region



End Class
