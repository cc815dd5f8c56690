Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.wadconst.Resources
Imports com.sap.bi.et.wad.WADServices

''' <summary>
''' List entry for a command, data provider or item node of a template. The XmlElement is kept
''' in Tag, and the columns are rebuilt from it.
''' </summary>
Friend Class WADItemListViewItem
    Inherits com.sap.bi.et.wad.ui.Forms.ListViewItem

    ''' <summary>
    ''' Stays ITEM until UpdateInformationFromNode reads the node.
    ''' </summary>
    Private mTokenType As WADctlEditViewTabularView.EnumMItemType = WADctlEditViewTabularView.EnumMItemType.ITEM
    Friend ReadOnly Property TokenType() As WADctlEditViewTabularView.EnumMItemType
        Get
            Return mTokenType
        End Get
    End Property

    Dim mDPName As String = ""
    Friend mID As String

    ' For command items, we store the absolute or relative path specified by the user.

    Dim mLibItem As String = "" 'rel path to item

    ' For both command and data provider items, the outer brackets together store the text as it is
    ' in the template before token processing. For command items, the inner brackets store the
    ' <command_data> tag, and for data provider items, the inner brackets store the
    ' <dataprovider_data> tag.

    Dim mOuterItem As String = "" 'token or ""

    '// cache / copy of the values shown
    Dim mIndent As Integer = 0

    Friend TypeName As String = ""

    ''' <summary>
    ''' True only when the outer token text is non-empty.
    ''' </summary>
    Friend Function isTnTFixed() As Boolean
        Return Me.mOuterItem <> String.Empty
    End Function

    ''' <summary>
    ''' iIndent is the nesting depth; each level adds two dashes in front of the name.
    ''' </summary>
    Friend Sub New(ByVal iNode As System.Xml.XmlElement, Optional ByVal iIndent As Integer = 0)     'identify fields based on node obj
        mIndent = iIndent
        Tag = iNode
        UpdateInformationFromNode()
    End Sub


    Friend Sub UpdateInformationFromNode()
        Me.UseItemStyleForSubItems = False
        With CType(Tag, System.Xml.XmlElement)
            Dim lIdent As Integer = mIndent
            Select Case .LocalName
                Case "command"
                    mTokenType = WADctlEditViewTabularView.EnumMItemType.COMMAND
                    ImageIndex = WADImages.IconIndex_bicommand
                    Text = .GetAttribute("type")
                    TypeName = Text
                Case "data_provider"
                    mTokenType = WADctlEditViewTabularView.EnumMItemType.DATAPROVIDER
                    ImageIndex = WADImages.IconIndex_bidata_provider
                    Text = .GetAttribute("name")
                    mID = Text
                    TypeName = .GetAttribute("type")
                Case "item"
                    mTokenType = WADctlEditViewTabularView.EnumMItemType.ITEM
                    Text = .GetAttribute("name")
                    mID = Text
                    TypeName = .GetAttribute("type")

                    mDPName = WADsBIXDoc.getPrimaryDPName(CType(Tag, System.Xml.XmlElement))
                    ' A "%NV%" result is shown as an empty data provider column.
                    If mDPName = "%NV%" Then mDPName = ""

                    Dim lmItem As WADsMDItemMetaDataParameter.MDItem
                    lmItem = WADServices.WADsMDItemMetaDataParameter.GetMDItem(TypeName)
                    ' Item types unknown to the metadata get a red background and the generic
                    ' item icon, and their webitem path is not read.
                    If lmItem Is Nothing Then
                        BackColor = Color.Red 'special alert
                        ImageIndex = WADImages.IconIndex_biitem
                    Else
                        ImageIndex = WADsMDItemMetaDataParameter.MDITEMIconIndex(lmItem.Typename)
                        mLibItem = .GetAttribute("webitem")
                    End If
                ' An unknown tag name leaves the type, icon and name unchanged.
                Case Else
                    Log.Debug.Fail("unkown tag type", "")
            End Select

            Dim mText As String = Text
            ' Sub-items are cleared before they are re-added, so repeated updates do not pile
            ' up columns. Example: name "CHART_1" at indent 2 shows as "----CHART_1", followed
            ' by the data provider, library item and outer token columns.
            SubItems.Clear()
            Text = New String("-"c, 2 * lIdent) & mText
            SubItems.Add(New ListViewSubItem(Me, mDPName))
            SubItems.Add(New ListViewSubItem(Me, mLibItem))
            SubItems.Add(New ListViewSubItem(Me, mOuterItem))

            If TokenType = WADctlEditViewTabularView.EnumMItemType.ITEM Then
                If WADsMDItemMetaDataParameter.IsDataproviderBoundItem(TypeName) AndAlso mDPName = String.Empty Then
                Else

                End If
            End If
        End With

    End Sub

End Class
