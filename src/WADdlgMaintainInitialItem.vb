' Provides a dialog for naming a newly created template item and, for item types bound to a data
' provider, for assigning one. A caller assigns Node, which fills in the title, icon and a
' generated unique name, and may pre-set DATA_PROVIDER_REF from the owning template's default
' provider. Each edit of the name box is checked for uniqueness and form, and only valid names are
' written into the node's "name" attribute. The mInitializing flag stops that check while the form
' or node is being set up. OK and Cancel only set DialogResult and close the dialog.
#If DEBUG Then
Option Explicit On
#Else
Option Explicit On
#End If
Option Strict On

Imports com.sap.bi.et.common.Appl.Log
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.WADR3Text
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.tagfinder
Imports com.sap.bi.et.wad.ui
Imports com.sap.bi.et.wad.ui.Forms
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Resources
Imports System.Xml
Imports System.ComponentModel
Imports com.sap.bi.et.wad.pageobjects

Friend Class WADdlgMaintainInitialItem : Inherits com.sap.bi.et.wad.ui.Forms.Form

    ''' <summary>
    ''' True while controls are being filled by code, so that txtName_TextChanged neither validates
    ''' nor writes to the node during that time.
    ''' </summary>
    Private mInitializing As Boolean
    Private mcmbDP As WADctlWADDPAssignmentComboNewButton
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        mInitializing = True
        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        mInitializing = False
    End Sub

#End Region

    ''' <summary>
    ''' Setting this property prepares the whole dialog for the item element. Setting the same
    ''' element again, or Nothing, does not touch the controls.
    ''' </summary>
    Friend Property Node() As System.Xml.XmlElement
        Get
            Return Me.mNode
        End Get
        Set(ByVal Value As System.Xml.XmlElement)
            If Not (Value Is Me.mNode) Then
                mNode = Value
                If Me.mNode Is Nothing Then Exit Property
                com.sap.bi.et.common.appl.Log.Debug.Assert(mNode.LocalName = "item", _
                    "No information provided", _
                    "")

                mInitializing = True
                ' Runs with validation suppressed, so the node's existing name is only shown and
                ' not checked.
                txtName.Text = mNode.GetAttribute("name")
                mInitializing = False
                Me.Text = "Create Item of type " & mNode.GetAttribute("type")  ' can't be localized as it is required ot edc
                Dim sType As String = mNode.GetAttribute("type")
                Me.Icon = com.sap.bi.et.wad.wadconst.Resources.WADImages.WADMDIcon(sType)
                ' Unlike the assignment above, this one runs outside mInitializing, so TextChanged
                ' validates the generated name and, if it is accepted, writes it into the node's
                ' "name" attribute.
                Me.txtName.Text = WADsBIXDoc.GenerateInitialName(mNode.OwnerDocument, WADsBIXDoc.EnumNameType.UID, sType)
                If WADsMDItemMetaDataParameter.IsDataproviderBoundItem(sType) Then
                    Dim oENode As XmlElement
                    Dim oDPParamNode As XmlNode = mNode.SelectSingleNode("bi:param[@name='DATA_PROVIDER_REF']", BINamespaceManager.xmlnsmgr)
                    Dim bErr As Boolean = False
                    If oDPParamNode Is Nothing Then
                        bErr = True
                    ElseIf TypeOf oDPParamNode Is XmlElement Then
                        oENode = CType(oDPParamNode, Xml.XmlElement)
                    Else
                        com.sap.bi.et.common.appl.Log.Trace.Fail("wrong type: should be xml.xmlelement", "")
                    End If
                    If Not bErr Then
                        Dim oParam As WADcParameterInstance = WADcParameterInstance.createParameterInstance(oENode, WebTemplateFactory.CurTemplate)
                        Dim sF4ty As String = oParam.MDParam.F4TYPE
                        ' A non-Nothing override from the help provider replaces the parameter's
                        ' own F4 type and so decides which default provider is looked up.
                        Dim s As String = WADF4HelpProvider.GetF4TypeOverwriteIfProvided(oParam)
                        If Not s Is Nothing Then
                            sF4ty = s
                        End If
                        Dim oTemplate As pageobjects.WebTemplate = com.sap.bi.et.wad.pageobjects.WebTemplateFactory.FindTemplateByOwnerDocument(mNode)
                        Dim sDefaultDP As String
                        If Not oTemplate Is Nothing Then
                            ' The kind of default depends on the F4 type. "DP" takes the
                            ' template's general default, while "DS" and "DQ" ask for the default
                            ' of that type. For any other type, or when no default is returned,
                            ' DATA_PROVIDER_REF is left unchanged.
                            Select Case sF4ty
                                Case "DP"
                                    sDefaultDP = oTemplate.getDefaultDataProvider
                                    If sDefaultDP Is Nothing Then
                                    Else
                                        WADsBIXDoc.Simple.setParameter(mNode, "DATA_PROVIDER_REF", sDefaultDP)
                                    End If
                                Case "DS"
                                    sDefaultDP = oTemplate.getDefaultDataProviderByType("DS")
                                    If Not sDefaultDP Is Nothing Then
                                        WADsBIXDoc.Simple.setParameter(mNode, "DATA_PROVIDER_REF", sDefaultDP)
                                    End If
                                Case "DQ"
                                    sDefaultDP = oTemplate.getDefaultDataProviderByType("DQ")
                                    If Not sDefaultDP Is Nothing Then
                                        WADsBIXDoc.Simple.setParameter(mNode, "DATA_PROVIDER_REF", sDefaultDP)
                                    End If
                            End Select
                        End If
                    End If
                    Me.ctlDPAssignment.Visible = True
                    lblAssignDP.Visible = True
                    ' Be sure to connect the node to the dataprovider combo after the DATA_PROVIDER_REF of the default dataprovider is set
                    Me.ctlDPAssignment.ItemNode = mNode
                Else
                    lblAssignDP.Visible = False
                    Me.ctlDPAssignment.Visible = False
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Backing field for Node. Nothing means no item is attached, and the name handler then does
    ''' nothing.
    ''' </summary>
    Private mNode As System.Xml.XmlElement

    Private Function IsUniqueName(ByVal iTestText As String, ByVal iThisNode As System.Xml.XmlElement) As Boolean
        Return WADsBIXDoc.IsUniqueName(iThisNode.OwnerDocument, WADsBIXDoc.EnumNameType.UID, iTestText, iThisNode)
    End Function
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The checks run in this order: uniqueness against other UIDs in the same document, then form.
    ''' Empty names, "__" anywhere, and a leading or trailing "_" are rejected, so "a__b" and "_x"
    ''' fail while "a_b" passes. A rejected name turns red and disables OK without changing the
    ''' node, which keeps the last accepted name.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        If mInitializing Then
        ElseIf mNode Is Nothing Then
        ElseIf Not IsUniqueName(txtName.Text, Me.mNode) Then
            Me.btnOK.Enabled = False
            Me.txtName.ForeColor = Color.Red
        ElseIf txtName.Text = String.Empty _
        OrElse txtName.Text.IndexOf("__") <> -1 _
        OrElse txtName.Text.EndsWith("_") _
        OrElse txtName.Text.StartsWith("_") Then
            Me.btnOK.Enabled = False
            Me.txtName.ForeColor = Color.Red
        Else
            Me.btnOK.Enabled = True
            Me.txtName.ForeColor = Color.Black
            Me.Node.SetAttribute("name", txtName.Text)
        End If
    End Sub

    Private Sub frmMaintainInitialItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restricts what can be typed in the name box to the item-name rule of the input control,
        ' in addition to the checks made in txtName_TextChanged.
        txtName.RestrictionMode = com.sap.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.vlbeW3C_ITEMNAME
        Me.btnOK.Text = cOK
        Me.btnCancel.Text = cCANCEL
        ' This dialog only creates items, so the delete button is hidden.
        Me.btnDelete.Visible = False
    End Sub

    Friend Sub ProcessSilent()

    End Sub

End Class
