' Lets the user choose the data provider assigned to a web template item, or create a new one,
' through a list box and a New button. Setting ItemNode finds or creates the item's
' DATA_PROVIDER_REF param, copying its value from the included template when the item lies inside
' a TnT include, and then rebuilds the list box over that param. The New button, list box updates
' and template renames all write or reread that same param element, and each ends by raising
' DataproviderOrAssignmentChanged. ItemNode must be set to a non-Nothing node before the button is
' clicked, because the click handler reads Tag and the param node.
Option Explicit On 

Imports com.sap.bi.et.wad.prop3

Friend Class WADctlWADDPAssignmentComboNewButton
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so that its PostUpdate reaches mDPCtl_PostUpdate; it is replaced each
    ''' time ItemNode is set.
    ''' </summary>
    Private WithEvents mDPCtl As WADctlTSDDListBox
    Private mItemNode As System.Xml.XmlElement
    ''' <summary>
    ''' This is the DATA_PROVIDER_REF param element whose "value" attribute holds the assigned data
    ''' provider name. The click, PostUpdate and rename handlers all read or write it.
    ''' </summary>
    Private mParamDPNameNode As System.Xml.XmlElement

    ''' <summary>
    ''' Declared WithEvents for DataproviderRenamed. The ItemNode setter reassigns it, so renames
    ''' are heard only from the template that owns the current item.
    ''' </summary>
    Friend WithEvents mTemplate As pageobjects.WebTemplate

#Region " Event Declarations "

    ''' <summary>
    ''' Raised after a new data provider is assigned, after a list box update, and after a rename
    ''' that concerns the current assignment.
    ''' </summary>
    Friend Event DataproviderOrAssignmentChanged()

#End Region

    Friend Sub New()
        MyBase.New()
        '  InitializeComponent() -> This call is required by the Windows Form Designer.
        Me.InitializeComponent()

    End Sub

    Private Sub WADctlWADDPAssignmentComboNewButton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' hack
        Me.ToolTip1 = New ToolTip()
        ToolTip1.SetToolTip(btnNew, wadconst.WADR3Text.WADText("422", "New data provider"))
        Me.btnNew.AccessibleName = wadconst.WADR3Text.WADText("422", "Create new dataprovider")
    End Sub

#Region " Properties "

    Friend Property ItemNode() As System.Xml.XmlElement
        Get
            ' Reads back from Tag, which the setter keeps equal to mItemNode. btnNew_Click also
            ' reads Tag.
            Return CType(Tag, System.Xml.XmlElement)
        End Get
        Set(ByVal Value As System.Xml.XmlElement)
            tag = Value

            mItemNode = Value

            ' A Nothing value clears the template and leaves at once, so the list box and the
            ' param node stay as they were.
            If Not mItemNode Is Nothing Then
                mTemplate = pageobjects.WebTemplateFactory.FindTemplateByOwnerDocument(mItemNode)
            Else
                mTemplate = Nothing
                Exit Property
            End If

            Dim CandidateNode As System.Xml.XmlElement

            ' Looks only at direct bi:param children of the item.
            CandidateNode = mItemNode.SelectSingleNode("bi:param[@name='DATA_PROVIDER_REF']", wadconst.BINamespaceManager.xmlnsmgr)

            If CandidateNode Is Nothing Then
                ' This is part of a TnT item, replace it by the DP node from the Included place item
                Dim WebtemplateCur As pageobjects.WebTemplate
                WebtemplateCur = pageobjects.WebTemplateFactory.CurTemplate

                ' With no param of its own, an item inside a TnT include takes its value from the
                ' item of the same name in the include template's document. That document is
                ' looked up in IncludeTemplateSources by the include template name.
                If wadservices.WADsPrepareParameterSet.WithinTnT(mItemNode) Then
                    ' Get references to the include template
                    ' Find ITEM with propertyname
                    Dim IncludeTemplateName As String = wadservices.WADsPrepareParameterSet.TnTTemplateName(mItemNode)
                    Dim IncludeTemplateSources = WebtemplateCur.IncludeTemplateSources
                    Dim IncludeTemplateItemNode As System.Xml.XmlElement
                    Dim IncludeTemplatePropertyname As String
                    Dim IncludeDoc As common.BExXMLServices.BExXMLDoc
                    If Not (IncludeTemplateSources Is Nothing OrElse _
                            IncludeTemplateName Is Nothing OrElse _
                            IncludeTemplateName.Equals(String.Empty)) Then
                        IncludeDoc = CType(CType(IncludeTemplateSources, Collections.Hashtable)(IncludeTemplateName), common.BExXMLServices.BExXMLDoc)
                        IncludeTemplatePropertyname = mItemNode.GetAttribute("name")

                        If Not (IncludeTemplatePropertyname Is Nothing OrElse _
                                IncludeTemplatePropertyname.Equals(String.Empty)) Then
                            Dim IncludeItemNode As System.Xml.XmlNode
                            IncludeItemNode = IncludeDoc.SelectSingleNode("//bi:item[@name='" & _
                                                                                            IncludeTemplatePropertyname & _
                                                                                         "']", _
                                                                                            wadconst.BINamespaceManager.xmlnsmgr)
                            If Not IncludeItemNode Is Nothing Then
                                If TypeOf IncludeItemNode Is System.Xml.XmlElement Then
                                    IncludeTemplateItemNode = CType(IncludeItemNode, System.Xml.XmlElement)
                                    ' Get param and copy value
                                    Dim IncludeParamDPNameNode As System.Xml.XmlNode
                                    Dim IncludeParamEl As Xml.XmlElement
                                    Dim IncludeTemplateValue As String
                                    IncludeParamDPNameNode = IncludeTemplateItemNode.SelectSingleNode("bi:param[@name='DATA_PROVIDER_REF']", wadconst.BINamespaceManager.xmlnsmgr)
                                    If Not (IncludeParamDPNameNode Is Nothing OrElse Not TypeOf IncludeParamDPNameNode Is System.Xml.XmlElement) Then
                                        IncludeParamEl = CType(IncludeParamDPNameNode, System.Xml.XmlElement)
                                        IncludeTemplateValue = IncludeParamEl.GetAttribute("value")
                                        If Not IncludeTemplateValue Is Nothing Then
                                            ' CreateOverwriteParam writes the copied value onto
                                            ' mItemNode's own param, so later changes go to this
                                            ' document and not to the include document.
                                            CandidateNode = wadservices.WADsBIXDoc.CreateOverwriteParam(mItemNode, "DATA_PROVIDER_REF", IncludeTemplateValue, Nothing)
                                        End If
                                    End If
                                End If
                            Else
                                ' When no item is found, CandidateNode stays Nothing and the
                                ' fallback below creates the param.
                                com.sap.bi.et.common.appl.Log.Trace.Fail("Included item '" & IncludeTemplatePropertyname & "' not part of the Include Template?!", "")
                            End If
                        End If
                    End If
                End If
            End If

            If CandidateNode Is Nothing Then
                ' Fallback: the item gets a new param with the "%NV%" value. This also happens
                ' when the included item has no usable value.
                CandidateNode = wadservices.WADsBIXDoc.CreateOverwriteParam(mItemNode, "DATA_PROVIDER_REF", "%NV%", Nothing)
            End If

            ' A stored "??" is rewritten to the same "%NV%" placeholder that the fallback uses.
            If Not CandidateNode.Attributes("value") Is Nothing AndAlso _
                   CandidateNode.Attributes("value").Value = "??" Then
                CandidateNode.Attributes("value").Value = "%NV%"
            End If

            mParamDPNameNode = CandidateNode

            ' Init Datasource Combo control
            Dim myDPCtl As System.Windows.Forms.Control
            Dim myDPParam As wadservices.WADcParameterInstance

            ' The parameter instance is built against CurTemplate, not against mTemplate.
            myDPParam = wadservices.WADcParameterInstance.createParameterInstance(CandidateNode, pageobjects.WebTemplateFactory.CurTemplate)

            ' Any earlier list box is removed and disposed before a new one is built, with its
            ' DataSource cleared first. Exit For stops after the first match, so the loop does not
            ' go on over a collection it has just changed.
            For Each myDPCtl In Me.Controls
                If TypeOf myDPCtl Is WADctlTSDDListBox Then
                    Me.Controls.Remove(myDPCtl)
                    CType(myDPCtl, WADctlTSDDListBox).DataSource = Nothing
                    myDPCtl.Dispose()
                    myDPCtl = Nothing
                    Exit For
                End If
            Next

            mDPCtl = New WADctlTSDDListBox(myDPParam, Me)
            mDPCtl.Top = 0
            mDPCtl.Left = 0
            ' The list box fills the width but the last 26 pixels; for example, a 200-pixel-wide
            ' control gives a 174-pixel list box.
            mDPCtl.Width = Me.Width - 26
            ' The AnchorStyles values are separate flags, so adding them works like Or. Anchoring
            ' all four sides makes the list box resize with the control.
            mDPCtl.Anchor = AnchorStyles.Right + AnchorStyles.Left + _
                            AnchorStyles.Top + AnchorStyles.Bottom
        End Set
    End Property

#End Region

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim Webtemplate As pageobjects.WebTemplate
        Dim NewDP As System.Xml.XmlElement

        ' The template is found from the owner document of the node in Tag.
        Webtemplate = pageobjects.WebTemplateFactory.FindTemplateByOwnerDocument(CType(CType(Tag, System.Xml.XmlNode).OwnerDocument, System.Xml.XmlDocument))
        common.appl.Log.Debug.Assert(Not Webtemplate Is Nothing, "No information provided", "")

        ' When CreateDP returns Nothing, the assignment stays unchanged and no event is raised.
        NewDP = WADdlgMaintainDP.CreateDP(Webtemplate, WADdlgMaintainDP.EnumFrmMaintainDPMode.Create)
        If Not NewDP Is Nothing Then
            ' The new provider's name becomes the assigned value before the list is refreshed, so
            ' the refresh can select it.
            mParamDPNameNode.SetAttribute("value", NewDP.GetAttribute("name"))

            RefreshValues()

            RaiseEvent DataproviderOrAssignmentChanged()
        End If

    End Sub

    ''' <summary>
    ''' The order matters: entries are reloaded first, so the value reread from the param node can
    ''' match a provider that has just been added or renamed.
    ''' </summary>
    Private Sub RefreshValues()
        mDPCtl.RefreshDTS()
        mDPCtl.SetValueFromNodeAgain()
    End Sub

    Private Sub CtlWADDPAssignment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnNew.ImageList = com.sap.bi.et.common.BExSharedImageList.SmallImageList
        btnNew.ImageIndex = 344
    End Sub

    Private Sub mDPCtl_PostUpdate(ByVal e As Object, ByVal eTag As Object) Handles mDPCtl.PostUpdate
        ' An empty or missing value leaves the template's default data provider untouched, but the
        ' change event is still raised.
        If Not mParamDPNameNode Is Nothing AndAlso _
                mParamDPNameNode.GetAttribute("value") <> String.Empty Then
            Dim WebtemplateCur As pageobjects.WebTemplate
            WebtemplateCur = pageobjects.WebTemplateFactory.FindTemplateByOwnerDocument(mParamDPNameNode)
            If Not WebtemplateCur Is Nothing Then
                WebtemplateCur.setDefaultDataProvider(mParamDPNameNode.GetAttribute("value"))
            End If
        End If
        RaiseEvent DataproviderOrAssignmentChanged()
    End Sub

    Private Sub mTemplate_DataproviderRenamed(ByVal eDPNode As System.Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String) Handles mTemplate.DataproviderRenamed
        Dim mDPCurTechName As String = ""

        If Not mParamDPNameNode Is Nothing Then
            mDPCurTechName = mParamDPNameNode.GetAttribute("value")
        End If

        ' Only a rename that touches the assigned name causes a refresh. This is checked against
        ' both names because the param may hold either name at this point. For example, with
        ' "DP_1" assigned, renaming DP_1 to DP_2 matches iOldTechName and refreshes. Renaming DP_3
        ' to DP_4 exits. When nothing is assigned, every rename refreshes.
        If mDPCurTechName = String.Empty OrElse _
                iNewTechName = mDPCurTechName OrElse _
                iOldTechName = mDPCurTechName Then
            ' no change of the DP assigned, so we can proceed.
        Else
            Exit Sub
        End If
        RefreshValues()
        RaiseEvent DataproviderOrAssignmentChanged()

    End Sub

End Class
