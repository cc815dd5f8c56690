' Runs a modal dialog that edits the parameters of a web item XML element without touching the
' caller's element until OK is pressed. The shared entry points store the caller's element, and
' the Load handler hands a deep clone of it to the parameter control. CommitNode then copies the
' clone's attributes and children back into that same element, so callers keep their object
' reference. MaintainItem also subscribes the dialog to the factory's item-tag event for the life
' of the dialog, and Run can attach the edited element under a parent node.
Imports Microsoft.VisualBasic.Compatibility

Imports System.Xml

Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.BINamespaceManager
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common

Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.pageobjects
Partial Public Class WADdlgMaintainMItem

    ''' <summary>
    ''' Set only by Run, to the owner document of the parent node it receives.
    ''' </summary>
    Friend WithEvents mXDOc As System.Xml.XmlDocument

    ''' <summary>
    ''' The caller's element and the backing field of MDItemNode. It changes only when CommitNode
    ''' aligns it with the working copy.
    ''' </summary>
    Private mOrigMDItemNode As XmlElement

#Region " Init Started "
    Private Sub InitTexts()
        btnOK.Text = WADR3Text.cOK
        btnCancel.Text = WADR3Text.cCANCEL
        txtTopName.Text = WADR3Text.WADText("926", "Determine the Parameters for the Web Item")
    End Sub

    Private Sub WADdlgMDItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitTexts()
        btnOK.Enabled = False
        btnBack.Visible = False

        Log.Trace.Assert(Not mOrigMDItemNode Is Nothing, "No information provided")
        ' Edits go to this deep clone, so Cancel leaves the caller's element as it was.
        mMDItemNode = mOrigMDItemNode.CloneNode(True)
        Log.Debug.Assert((MDItemNode.ParentNode Is Nothing OrElse MDItemNode.ParentNode.NodeType = XmlNodeType.Document OrElse MDItemNode.ParentNode.NodeType = XmlNodeType.Element), "No information provided", "")
        Select Case MDItemNode.LocalName
            Case "command"
                Log.Trace.Fail("This dialog is only for Items", "")
                txtItemDescription.Visible = True
                Text = WADR3Text.WADText("070", "Maintain Command &1 ", MDItemNode.GetAttribute("type"))
                btnBack.Visible = True
            Case "item"
                txtItemDescription.Visible = True
                btnBack.Visible = False
                If MDItemNode.HasAttribute("islibitem") Then
                    Me.Text = WADR3Text.WADText("096", "Edit Reusable Web Item")
                    txtItemDescription.Text = MDItemNode.GetAttribute("text")
                    txtTopDescription.Text = WADR3Text.WADText("820", "Assign the required values to the parameters.") & " " & WADR3Text.WADText("828", "To copy the default value, leave the entry as it is.") & " " & WADR3Text.WADText("927", "All changes will affect the Web Templates that contain Web Items based on this Reusable Web Item.")
                Else
                    Me.Text = WADR3Text.WADText("097", "Edit Web Item")
                    txtItemDescription.Visible = False
                    lblItemDescription.Visible = False
                    ' Non-library items hide the description row, and the parameter control takes
                    ' its 31 pixels. For example, top 100 and height 200 become top 69 and height
                    ' 231, so the bottom edge stays at 300.
                    ctlMDItemParameter.Height = ctlMDItemParameter.Height + 31
                    ctlMDItemParameter.Top = ctlMDItemParameter.Top - 31
                    txtTopDescription.Text = WADR3Text.WADText("820", "Assign the required values to the parameters.") & " " & WADR3Text.WADText("828", "To copy the default value, leave the entry as it is.")
                End If
                txtItemName.Text = MDItemNode.GetAttribute("name")
                txtItemType.Text = MDItemNode.GetAttribute("type")
            Case "data_provider"
                Log.Trace.Fail("This dialog is only for Items", "")
                txtItemDescription.Visible = True
                btnBack.Visible = False
                Text = WADR3Text.WADText("072", "Maintain Dataprovider &1 (&2) ", MDItemNode.GetAttribute("name"), MDItemNode.GetAttribute("type"))
            Case Else
                txtItemDescription.Visible = True
                btnBack.Visible = True
                Log.Trace.Fail("Fail : unknown object type : " & MDItemNode.OuterXml, "")
                Me.Text = "??? Shall not happen: " & MDItemNode.LocalName
        End Select
        ' The parameter control receives the clone, not the original element.
        ctlMDItemParameter.MDItemNode = mMDItemNode

        ctlMDItemParameter.Visible = True
        btnOK.Enabled = True
        ' The step counter is 1 after a normal load, which lets GoBack see that a step has been
        ' taken.
        mStepNO = mStepNO + 1
    End Sub

    ''' <summary>
    ''' Raised through WebLibItemFactory while the dialog is open. It replaces the working copy with
    ''' the element that was passed in and rebinds the control, so a later commit copies that
    ''' element's content into the original.
    ''' </summary>
    Private Sub ItemTagUpdated(ByVal lWebItemTag As XmlElement)
        mMDItemNode = lWebItemTag
        Me.ctlMDItemParameter.MDItemNode = mMDItemNode
    End Sub

    Protected WithEvents oMyTemplate As WebTemplate
    Public Property MyTemplate() As WebTemplate
        Set(ByVal Value As WebTemplate)
            If oMyTemplate Is Value Then
            Else
                oMyTemplate = Value
            End If
            oMyTemplate = Value
        End Set
        Get
            Return oMyTemplate
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Reads and writes mOrigMDItemNode, not the working copy. After OK, callers therefore get back
    ''' the original element, updated in place.
    ''' </summary>
    Private Property MDItemNode() As XmlElement
        Get
            Return mOrigMDItemNode
        End Get
        Set(ByVal Value As XmlElement)
            If Not Value Is Nothing Then
                ' Nothing is accepted without a check, but Load needs a non-null element before it
                ' runs.
                Log.Trace.Assert(Value.LocalName = "command" OrElse Value.LocalName = "item" OrElse Value.LocalName = "data_provider", "No information provided")
            End If
            mOrigMDItemNode = Value
        End Set
    End Property

#Region " Navigation "
    ''' <summary>
    ''' From step 0 it only hides Back. From a later step it returns to step 0, hides the parameters
    ''' and renames OK to the NEXT text.
    ''' </summary>
    Private Sub GoBack()
        If mStepNO = 0 Then
            btnBack.Visible = False
        End If
        If mStepNO > 0 Then
            mStepNO = 0
            ctlMDItemParameter.Visible = False
            btnOK.Text = WADR3Text.WADText(WADR3Text.cNEXT, "NEXT")
            btnBack.Visible = False
        End If

    End Sub

#End Region

#Region " COMMIT handling "

    ''' <summary>
    ''' A commit happens when the working copy's XML differs from the original or the description
    ''' text differs from the original's "text" attribute. Otherwise the original is left untouched.
    ''' </summary>
    Private Sub CommitNode()
        If (mOrigMDItemNode Is Nothing OrElse mMDItemNode.OuterXml <> mOrigMDItemNode.OuterXml OrElse mOrigMDItemNode.GetAttribute("text") <> _
           txtItemDescription.Text) Then
            If mOrigMDItemNode Is Nothing Then
                'This is only in preview
                Log.Debug.Fail("Irrelevant for this szenario!", "")
                mOrigMDItemNode = mMDItemNode
            Else
                ' Attributes and then children of the original are aligned with the working copy,
                ' so the object identity the callers assert on is kept.
                BExXMLServices.BExXMLShared.AlignElementAttributes(mOrigMDItemNode, mMDItemNode)
                BExXMLServices.BExXMLShared.AlignChildren(mOrigMDItemNode, mMDItemNode)
                ' Only library items store the description, and an empty box never overwrites an
                ' existing text.
                If MDItemNode.HasAttribute("islibitem") Then
                    If txtItemDescription.Text.Length > 0 Then
                        mOrigMDItemNode.SetAttribute("text", txtItemDescription.Text)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Event's"
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Message.MsgBox("No help for the wicked", MsgBoxStyle.OkOnly, Nothing)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' A library item needs a non-empty description. If it is missing, the dialog stays open
        ' and nothing is committed.
        If MDItemNode.HasAttribute("islibitem") Then
            If (Not (txtItemDescription.Text.Length > 0)) Then
                Message.MsgBox(WADR3Text.WADText("928", "Invalid Description"), MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            End If
        End If
        ' The commit runs before Hide, so the shared methods read the updated element once
        ' ShowDialog returns.
        CommitNode()
        DialogResult = DialogResult.OK
        Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Hide()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GoBack()
        btnBack.Enabled = True
    End Sub

#End Region

#Region " Declarations "
    Private IsLibItem As Boolean
    ''' <summary>
    ''' The working copy being edited: a clone made in Load, or the element passed to
    ''' ItemTagUpdated.
    ''' </summary>
    Private mMDItemNode As XmlElement
    Private mStepNO As Integer
#End Region

#Region " Main Functions "
    ''' <summary>
    ''' iParentNode is not used. The call delegates to the two-argument overload and then checks
    ''' that the same element came back.
    ''' </summary>
    Shared Function MaintainItem(ByVal iParentNode As XmlElement, _
                ByRef cNode As XmlElement, _
                ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim lOldNode As XmlElement = cNode
        Log.Debug.Assert(Not cNode Is Nothing, "No information provided", "")
        MaintainItem = MaintainItem(cNode, iParentForm)
        Log.Debug.Assert(lOldNode Is cNode, "No information provided", "")
    End Function

    ''' <summary>
    ''' Wires the dialog to the factory's item-tag event, shows it, and on OK adds design size
    ''' attributes and cleans the parameter set. Both outcomes remove the handler before returning.
    ''' </summary>
    Shared Function MaintainItem(ByRef cNode As XmlElement, _
                ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim lOldItem As XmlNode = cNode
        Dim lMDItemDialog As WADdlgMaintainMItem
        Log.Trace.Assert(Not cNode Is Nothing, "No information provided")
        lMDItemDialog = New WADdlgMaintainMItem
        lMDItemDialog.btnBack.Visible = False
        lMDItemDialog.MDItemNode = cNode
        AddHandler WebLibItemFactory.EventItemTagUpdated, AddressOf lMDItemDialog.ItemTagUpdated
        If WADDialogStarter.ShowDialog(lMDItemDialog, iParentForm, Nothing, Nothing) = DialogResult.OK Then
            ' This is the original element, updated by CommitNode, so cNode keeps the same
            ' reference.
            cNode = lMDItemDialog.MDItemNode
            'Get the width and height.
            Dim lWidthNode As XmlNode
            Dim lHeightNode As XmlNode
            Try
                ' The namespace manager resolves the bi prefix. A param named WIDTH with value
                ' "300", for example, becomes designwidth="300" on the item.
                lWidthNode = cNode.SelectSingleNode("bi:param [@name='WIDTH']", xmlnsmgr)
                lHeightNode = cNode.SelectSingleNode("bi:param [@name='HEIGHT']", xmlnsmgr)
                If Not lWidthNode Is Nothing Then
                    cNode.SetAttribute("designwidth", lWidthNode.Attributes.GetNamedItem("value").Value)
                End If
                If Not lHeightNode Is Nothing Then
                    cNode.SetAttribute("designheight", lHeightNode.Attributes.GetNamedItem("value").Value)
                End If
            Catch ex As Exception
                ' A matched param without a value attribute throws here. Any size already copied
                ' is kept, and the dialog still returns True.
                Log.Debug.Exception(ex, "if fail, no matters")
            End Try
            'Cleanse the ParameterSet
            WADServices.WADsPrepareParameterSet.CleanseParameterSet(cNode)
            ' Identity holds because commit edits the original element in place rather than
            ' swapping in the clone.
            Log.Debug.Assert(lOldItem Is cNode, "No information provided", "")
            'Now that the event handlers are asynchronous it is time to remove the 
            'item tag updated event in the middle of the async code execution
            'so that it does not get executed for other later executing items after a particular
            'item's properties are modified from the item properties dialog and they 
            'should not get inheriteded by all the preceding items prior to them getting modified.
            RemoveHandler WebLibItemFactory.EventItemTagUpdated, AddressOf lMDItemDialog.ItemTagUpdated
            Return True
        Else
            'Now that the event handlers are asynchronous it is time to remove the 
            'item tag updated event in the middle of the async code execution
            'so that it does not get executed for other later executing items after a particular
            'item's properties are modified from the item properties dialog and they 
            'should not get inheriteded by all the preceding items prior to them getting modified.
            RemoveHandler WebLibItemFactory.EventItemTagUpdated, AddressOf lMDItemDialog.ItemTagUpdated
            Return False
        End If

    End Function

    ''' <summary>
    ''' Same as MaintainItem, without the item-tag event subscription and without deriving design
    ''' sizes.
    ''' </summary>
    Shared Function MaintainLibItem(ByRef cNode As XmlElement, _
                ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim lMDItemDialog As WADdlgMaintainMItem
        lMDItemDialog = New WADdlgMaintainMItem
        lMDItemDialog.IsLibItem = True
        lMDItemDialog.btnBack.Visible = False
        lMDItemDialog.MDItemNode = cNode
        If WADDialogStarter.ShowDialog(lMDItemDialog, iParentForm, Nothing, Nothing) = DialogResult.OK Then
            cNode = lMDItemDialog.MDItemNode
            'Cleanse the ParameterSet
            WADServices.WADsPrepareParameterSet.CleanseParameterSet(cNode)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Edits cNode, or, when it is Nothing, the single "command" child of iParentNode. On OK the
    ''' edited element is appended under iParentNode.
    ''' </summary>
    Shared Function Run(ByVal iDoc As XmlDocument, ByRef cNode As XmlElement, ByVal iParentNode As XmlElement, ByVal iParentForm As System.Windows.Forms.Form) As Boolean

        Dim lMDItemDialog As WADdlgMaintainMItem
        lMDItemDialog = New WADdlgMaintainMItem
        lMDItemDialog.MDItemNode = cNode
        lMDItemDialog.mOrigMDItemNode = cNode
        ' The fallback applies only when the parent has exactly one child and that child is a
        ' command element.
        If lMDItemDialog.MDItemNode Is Nothing AndAlso iParentNode.ChildNodes.Count = 1 AndAlso iParentNode.FirstChild.LocalName = "command" Then
            lMDItemDialog.mOrigMDItemNode = CType(iParentNode.FirstChild, Xml.XmlElement)
            lMDItemDialog.MDItemNode = CType(iParentNode.FirstChild, Xml.XmlElement)
        End If
        ' Otherwise, without a node there is nothing to edit, so the dialog is not shown.
        If lMDItemDialog.MDItemNode Is Nothing Then Return False
        If Not iParentNode Is Nothing Then
            lMDItemDialog.mXDOc = iParentNode.OwnerDocument
        End If
        If WADDialogStarter.ShowDialog(lMDItemDialog, Nothing, Nothing, Nothing) = DialogResult.OK Then
            cNode = lMDItemDialog.MDItemNode
            Log.Debug.Assert(Not cNode Is Nothing, "No information provided", "")
            If iParentNode Is Nothing OrElse cNode Is Nothing Then
            Else
                ' A null reference node means the element is appended as the last child. If it is
                ' already in the tree, InsertBefore moves it instead of duplicating it.
                iParentNode.InsertBefore(cNode, Nothing)
                ' Once a child element is attached, a parent marked "%NV%" is switched to
                ' "%CHILD%". Any other value is left as is.
                If iParentNode.HasAttribute("value") AndAlso iParentNode.GetAttribute("value") = "%NV%" Then
                    iParentNode.SetAttribute("value", "%CHILD%")
                End If
            End If
            Run = True
        Else
            Run = False
        End If
    End Function

#End Region

End Class
