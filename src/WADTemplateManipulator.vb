' Edits the XML of web templates through static helpers that mostly hand work to the template that
' owns a node's document. ApplyTransform runs a stored XSLT transform on the whole template, with
' optional undo snapshots before and after. Two correction walks replace attribute values, and in
' one case element names, with the result of a token search, and a cleanup prunes child params of
' choice params. Other helpers announce, rename, insert, remove, resize, validate and name-check
' items. The two resize entry points share one reentrancy flag.
Imports com.sap.bi.et.wad.WADSnapShots
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.WADTokenSearch
Imports com.sap.bi.et.common.BExSB
Imports com.sap.bi.et.wad.wiz

Friend Class WADTemplateManipulator

    ''' <summary>
    ''' Set while either resize entry point runs, so a resize started during another resize returns
    ''' at once instead of nesting; it is shared by both methods.
    ''' </summary>
    Private Shared smWithinResize As Boolean = False

    Public Shared Sub ApplyTransform(ByVal iTemplate As WebTemplate, ByVal iAction As String, ByVal iParam As String, ByVal iRecordStep As Boolean)
        ' Hack : Actions may have different uhm..preconditions.
        If iAction.StartsWith("applytransform:") Then
            ' Strips the action prefix, so "applytransform:foo.xsl" becomes "foo.xsl" and then
            ' resolves to "mime/wadmd/transform/foo.xsl".
            iAction = iAction.Substring("applytransform:".Length)
        End If
        ' When the template has no valid accepted XML state, nothing is transformed and no
        ' snapshot is stored.
        If Not iTemplate.ObtainValidAcceptedXMLState Then
            Exit Sub
        End If
        If iRecordStep Then
            ' The snapshot taken before the transform gives undo a state to return to.
            iTemplate.StoreStep(WADSnapShots.UDController.MakeNewSnapshot(iTemplate, WADSnapShots.Actions.Action, _
                WADR3Text.WADText("U01", "Prior Fix Transform &1 ", iAction)))
            iTemplate.RaiseEventTemplateChanged()
        End If

        Dim trans As Xml.XmlDocument = New BExXMLDoc
        Dim mimestring As String = "mime/wadmd/transform/" & iAction
        Try
            trans.Load(BExFileServices.ResolveFilename(mimestring))
            ' Rewrites the template XML in place with an empty argument list, so the stylesheet
            ' gets no external parameters.
            iTemplate.XML.TransformInplace(trans, New Xml.Xsl.XsltArgumentList)
        Catch ex As Exception
            Log.Debug.Exception("$Transformation failed : ", ex)
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.Error, "[#133] Transformation Failed :  (" & mimestring & ")" & ex.Message))
            ' On a load or transform failure the error goes to the status bar and the
            ' post-transform snapshot is skipped; any pre-transform snapshot already stored is
            ' kept.
            Exit Sub
        End Try

        If iRecordStep Then
            iTemplate.StoreStep(WADSnapShots.UDController.MakeNewSnapshot(iTemplate, WADSnapShots.Actions.Action, _
                WADR3Text.WADText("U01", "Post Apply Transform &1 ", iAction)))
            iTemplate.RaiseEventTemplateChanged()
        End If
    End Sub

    Public Shared Sub CorrectKeyWords(ByVal iTemplate As WebTemplate)
        If Not PubSettings.AppSettings.CorrectKeyWords Then Exit Sub
        ' Visits every bi:param in the template and corrects only its name attribute; the
        ' recursive CorrectAllKeyWords covers more node kinds.
        Dim params As Xml.XmlNodeList = iTemplate.XML.SelectNodes("//bi:param", BINamespaceManager.xmlnsmgr)
        Dim errNum As Boolean = False
        Dim tmpParam As Xml.XmlElement
        Dim origname As String
        Dim correctname As String
        For Each tmpParam In params
            ' Names of zero or one character are skipped and never looked up.
            If tmpParam.HasAttribute("name") AndAlso tmpParam.GetAttribute("name").Length > 1 Then
                origname = tmpParam.GetAttribute("name")
                correctname = WADsTokenSearch.BestApproximation(origname, WADWindowController.MainForm, errNum)
                ' Once errNum is True after a lookup, the loop stops and the remaining params keep
                ' their names.
                If errNum Then
                    ' User cancel event 
                    Exit For
                End If
                ' No match gives the name itself, so it is kept.
                If correctname <> String.Empty AndAlso correctname <> origname Then
                    tmpParam.SetAttribute("name", correctname)
                End If
            End If
        Next tmpParam
    End Sub


    ''' <summary>
    ''' Entry point for correcting a whole document; iIgnoreAll is passed by reference, so once it
    ''' turns True it stays True for the caller and later calls return at once.
    ''' </summary>
    Public Shared Sub CorrectAllKeyWords(ByVal iDoc As Xml.XmlDocument, ByRef iIgnoreAll As Boolean)
        If iIgnoreAll Then Exit Sub
        If Not PubSettings.AppSettings.CorrectKeyWords Then Exit Sub
        CorrectAllKeyWords(iDoc.DocumentElement, iIgnoreAll)
    End Sub

    ''' <summary>
    ''' Walks the tree depth first by following FirstChild and then NextSibling, so recursion depth
    ''' grows with the number of siblings as well as with nesting. Only elements in the bisp
    ''' namespace are examined; other nodes are only passed through.
    ''' </summary>
    Private Shared Sub CorrectAllKeyWords(ByVal iNode As Xml.XmlNode, ByRef iIgnoreAll As Boolean)
        If iIgnoreAll Then Exit Sub
        If iNode Is Nothing Then
            Exit Sub
        End If
        If iNode.NodeType = Xml.XmlNodeType.Element Then
            If iNode.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp" Then
                ' The element name is lower-cased, so "Item" and "item" take the same branch.
                Select Case iNode.LocalName.ToLower
                    ' only cover calls for data_provider, Item  Commands or bi:params 
                    Case "item", "data_provider", "command"
                        Dim oldKeyWord As String = DirectCast(iNode, Xml.XmlElement).GetAttribute("type")
                        Dim newKeyWord As String = WADsTokenSearch.BestApproximation(oldKeyWord, WADWindowController.MainForm, iIgnoreAll)
                        If iIgnoreAll Then
                            ' Leaving here without visiting children or siblings, together with
                            ' the checks after each recursive call, ends the whole walk once
                            ' iIgnoreAll is True.
                            Exit Sub
                        End If
                        If newKeyWord <> String.Empty AndAlso newKeyWord <> oldKeyWord Then
                            DirectCast(iNode, Xml.XmlElement).SetAttribute("type", newKeyWord)
                        End If
                    Case "param"
                        Dim oldname As String = DirectCast(iNode, Xml.XmlElement).GetAttribute("name")
                        Dim korrectname As String = WADsTokenSearch.BestApproximation(oldname, WADWindowController.MainForm, iIgnoreAll)
                        If iIgnoreAll Then
                            Exit Sub
                        End If
                        If korrectname <> String.Empty AndAlso korrectname <> oldname Then
                            DirectCast(iNode, Xml.XmlElement).SetAttribute("name", korrectname)
                        End If
                    Case Else
                        ' needed for the advanced corrections. 
                        Dim oldValue As String = iNode.LocalName
                        Dim newValue As String = WADsTokenSearch.BestApproximation(oldValue, WADWindowController.MainForm, iIgnoreAll)
                        If iIgnoreAll Then
                            Exit Sub
                        End If
                        ' Case-insensitive, so a suggestion that differs only in case, such as
                        ' "Text" for "text", does not rename the element.
                        If newValue <> String.Empty AndAlso newValue.ToLower <> oldValue.ToLower Then
                            ' rename  Node and restart correct 
                            iNode = BExXMLShared.renameElement(DirectCast(iNode, Xml.XmlElement), "bi", newValue, "http://xml.sap.com/2005/01/bi/wad/bisp")
                            ' Restarts on the renamed element, which walks its children and
                            ' following siblings. Returning afterwards keeps the walk from going
                            ' on from the replaced node.
                            CorrectAllKeyWords(iNode, iIgnoreAll)
                            Exit Sub
                        End If
                End Select
            End If
        End If
        CorrectAllKeyWords(iNode.FirstChild, iIgnoreAll)
        If iIgnoreAll Then
            Exit Sub
        End If
        CorrectAllKeyWords(iNode.NextSibling, iIgnoreAll)
        If iIgnoreAll Then
            Exit Sub
        End If
    End Sub

    ' new Cleanup for choice type bi:param nodes . 
    Public Shared Sub RemoveChoiceChildren(ByVal iTemplate As WebTemplate)
        ' Starts at the root element; each bi:param found is pruned down to the child matching its
        ' value.
        RemoveChoiceChildrenRecursive(iTemplate.XML.DocumentElement)
    End Sub
    Private Shared Sub RemoveChoiceChildrenRecursive(ByVal iNode As Xml.XmlElement)
        ' The node itself is pruned before its children are visited.
        If WADsBIXDoc.isParamNode(iNode) Then
            RemoveBadChoiceChildren(iNode)
        End If
        If iNode.NodeType <> Xml.XmlNodeType.Element Then
            Exit Sub
        End If
        ' Only element children are pruned and descended into; text and other nodes are ignored.
        For Each tmpNode As Xml.XmlNode In iNode.ChildNodes
            If tmpNode.NodeType = Xml.XmlNodeType.Element Then
                ' recursion on elements
                If WADsBIXDoc.isParamNode(tmpNode) Then
                    RemoveBadChoiceChildren(DirectCast(tmpNode, Xml.XmlElement))
                End If
                RemoveChoiceChildrenRecursive(DirectCast(tmpNode, Xml.XmlElement))
            End If
        Next tmpNode
    End Sub

    Private Shared Sub RemoveBadChoiceChildren(ByVal iNode As Xml.XmlElement)
        Log.Debug.Assert(WADsBIXDoc.isParamNode(iNode), "No information provided", "")
        ' Only params whose metadata marks them as a choice are pruned.
        Dim mdParam As WADcMDParam = WADcMDParam.getMDParam(iNode)
        If mdParam.isChoice Then
            Dim value As String = DirectCast(iNode, Xml.XmlElement).GetAttribute("value")
            If mdParam.GetParamValueEntry(value) Is Nothing Then
                ' current value not a valid element 
            Else
                ' Keeps the child bi:param whose name equals the current value and removes the
                ' others: value "A" with children A, B and C leaves only A.
                BExXMLServices.BExXMLShared.RemoveXPathNodes(iNode, BINamespaceManager.xmlnsmgr, "./bi:param[@name != '" & value & "']")
            End If
        End If
    End Sub


    Public Shared Sub RenameDataprovider(ByVal iDPNode As Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, Optional ByVal iAlignReferences As Boolean = True)
        ' Looks up the template that owns the node's document and lets it rename the provider and,
        ' by default, align references to it.
        DirectCast(WebTemplateFactory.FindTemplateByOwnerDocument(iDPNode.OwnerDocument), com.sap.bi.et.wad.pageobjects.IWebTemplateControllerCalls).RenameDataprovider(iDPNode, iNewTechName, iOldTechName, iAlignReferences)
    End Sub

    Public Shared Sub AnnounceNewDataprovider(ByVal iDPNode As Xml.XmlElement)
        Dim mTemplate As WebTemplate = WebTemplateFactory.FindTemplateByOwnerDocument(iDPNode.OwnerDocument)
        DirectCast(mTemplate, com.sap.bi.et.wad.pageobjects.IWebTemplateControllerCalls).AnnounceNewDataprovider(iDPNode)
        ' The snapshot is stored after the template has registered the provider, so this undo step
        ' includes it.
        mTemplate.StoreStep(UDController.MakeNewSnapshot(mTemplate, Actions.Action, WADR3Text.WADText("754", "Post Insertion of Data provider &1", iDPNode.GetAttribute("name"))))
    End Sub

    Public Shared Sub RenameItem(ByVal iMDNode As Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, Optional ByVal iAlignReferences As Boolean = True)
        DirectCast(WebTemplateFactory.FindTemplateByOwnerDocument(iMDNode.OwnerDocument), com.sap.bi.et.wad.pageobjects.IWebTemplateControllerCalls).RenameItem(iMDNode, iNewTechName, iOldTechName, iAlignReferences)
    End Sub

    Public Shared Sub AnnounceNewItem(ByVal iMDNode As Xml.XmlElement)
        DirectCast(WebTemplateFactory.FindTemplateByOwnerDocument(iMDNode.OwnerDocument), com.sap.bi.et.wad.pageobjects.IWebTemplateControllerCalls).AnnounceNewItem(iMDNode)
        Dim template As Object = WebTemplateFactory.FindTemplateByOwnerDocument(iMDNode)
        template.StoreStep(UDController.MakeNewSnapshot(template, Actions.Action, WADR3Text.WADText("753", "Post Insertion of Item &1 ", iMDNode.GetAttribute("name"))))
    End Sub
    Public Shared Sub AnnounceNewMItem(ByVal iMDNode As Xml.XmlElement)
        ' The name match is case-sensitive: only "data_provider" goes to the data provider path,
        ' and every other name is treated as an item.
        If iMDNode.LocalName = "data_provider" Then
            AnnounceNewDataprovider(iMDNode)
        Else
            AnnounceNewItem(iMDNode)
        End If
    End Sub
    Public Shared Sub AnnounceItemChanged(ByVal iMDNode As Xml.XmlElement)
        Log.Debug.Fail("NIY:TODO")
    End Sub


    Friend Shared Function CreateItem(ByVal iTypeName As String) As String
        ' Inserts by placing the type on the clipboard and raising a paste, so the new item goes
        ' through the normal paste handling; if the clipboard cannot be set, only a trace entry is
        ' written.
        If WADpnlItemPane.SetClipboardByType(iTypeName) Then
            WADEchoKeyBoardMenu.RaisePaste()
        Else
            Log.Trace.Fail("Insert Item Clipboard Error")
        End If
    End Function

    Public Shared Sub RemoveMItem(ByVal iMItemNode As Xml.XmlElement)
        ' remove  the Item 
        Dim template As WebTemplate = WebTemplateFactory.FindTemplateByOwnerDocument(iMItemNode)
        ' Removes only from the current template; for a node of any other template, a trace
        ' failure is logged and nothing is removed.
        If Not template Is WebTemplateFactory.CurTemplate Then
            Log.Trace.Fail("Attempt to remove Element not part of Current Template !? ")
        Else
            WebTemplateFactory.CurTemplate.RemoveMItemTag(iMItemNode)
        End If
    End Sub

    Shared Sub ResizeItemFromImageResize(ByVal iName As String, ByVal iWidth As String, ByVal iHeight As String)
        If smWithinResize Then Exit Sub
        smWithinResize = True
        Try
            ' CInt rounds to even, so a width of "12.5" becomes 12 and "13.5" becomes 14. A
            ' non-numeric string throws, and the Finally block still clears the flag.
            WebTemplateFactory.CurTemplate.ResizeItemAfterImageResized(iName, CInt(iWidth), CInt(iHeight))
        Finally
            smWithinResize = False
        End Try
    End Sub

    Shared Sub ResizeItemFromParamResize(ByVal iName As String, ByVal iWidth As String, ByVal iHeight As String)
        If smWithinResize Then Exit Sub
        smWithinResize = True
        Try
            ' Same guard and conversion as the image path, but this one updates the item tag size
            ' from parameter values.
            WebTemplateFactory.CurTemplate.TouchItemTagNodeSize(iName, CInt(iWidth), CInt(iHeight))
        Finally
            smWithinResize = False
        End Try
    End Sub

    Shared Sub ResizeParentRecursive(ByVal iElement As mshtml.IHTMLElement)
        WebTemplateFactory.CurTemplate.ResizeParentRecursive(iElement)
    End Sub

    Friend Shared Function ValidateTemplate(ByVal iTemplate As WebTemplate)
        Log.Debug.Assert(iTemplate Is WebTemplateFactory.CurTemplate, "No information provided")
        ' The errors pane is shown and the error list refreshed only when server validation
        ' returns True; the status bar message below is chosen from HasErrors either way.
        If WADBackendTemplateServices.ValidateTemplateOnServer(iTemplate) Then
            WADWindowController.MainForm.ShowErrorsAndWarningsPane(True, False)
            WebTemplateFactory.ForceErrorsUpdate(iTemplate)
        End If
        If iTemplate.HasErrors Then
            BExSB.BExSBMgr.SetStatusBarWAD(BExSBMsg.EnumBEXSBState.Error, WADR3Text.WADText("V02", "Web Template validation finished, Web Template has warnings or errors."))
        Else
            BExSB.BExSBMgr.SetStatusBarWAD(BExSBMsg.EnumBEXSBState.Success, WADR3Text.WADText("V03", "Web Template validation finished successfully."))
        End If
    End Function

    Friend Shared Function InvokeCustomEditor(ByVal iXMLElement As Xml.XmlElement)
        Log.Debug.Assert(iXMLElement IsNot Nothing, "No information provided")
        ' The name is read before the dialog runs, so the item touched afterwards is found by the
        ' name it had before the dialog.
        Dim iname As String = iXMLElement.GetAttribute("name")
        If Not WADsF4GUIServices.isCustomDialogItem(iXMLElement) Then
            Log.Debug.Fail("Not an ITEM")
            Log.Push("no a custom item: " & iXMLElement.OuterXml)
        Else
            WADsF4GUIServices.CallCustomItemDialog(iXMLElement, WADWindowController.MainForm)
            ' Marks the item as touched after the dialog so the template picks up the dialog's
            ' edits.
            WebTemplateFactory.CurTemplate.TouchItemTagNode(iname)
        End If
    End Function

    Friend Shared Function PrepareStringForTemplateInsertion(ByVal iString As String) As Xml.XmlElement
        Dim aString As String = iString
        ' Resolves the input string to a MIME node; when nothing resolves, Nothing is returned and
        ' nothing is inserted.
        Dim templateXmlNode As Xml.XmlNode = BExXMLServices.WADRTFIntellisense.WADRTFIntellisenseServices.resolveToMIMENode(aString)
        If templateXmlNode Is Nothing Then
            Return Nothing
        End If
        Dim compDoc As New BExXMLDoc
        ' Copies the node into a fresh document so the conversion below works on the copy and not
        ' on the resolved node's own document.
        compDoc.LoadXml(templateXmlNode.OuterXml)
        Dim rdoc As Xml.XmlDocument = WebTemplate.Compact2GenericRepresentation(compDoc)
        Dim resNode As Xml.XmlNode = rdoc
        If resNode Is Nothing Then
            Return Nothing
        End If
        ' if the document is at the top level replace with its root
        If resNode.NodeType = Xml.XmlNodeType.Document Then
            ' A document cannot be inserted as a child, so its first child is returned instead.
            resNode = resNode.FirstChild
        End If
        Return resNode
    End Function


    Friend Shared Function ForceResolveOfNamingConflict(ByVal iTemplate As WebTemplate, ByVal iNode As Xml.XmlElement, Optional ByVal iTypeName As WADsBIXDoc.EnumNameType = WADsBIXDoc.EnumNameType.Technical) As Xml.XmlElement
        Dim techName As String = iNode.GetAttribute("name")
        ' A name containing "?" is returned without a uniqueness check.
        If techName.IndexOf("?") > -1 Then
            Return iNode
        End If
        ' Uniqueness is always checked among technical names, with the node itself passed to the
        ' check. Only a name that is not unique leads to the rename dialog, whose result is
        ' returned.
        If iTemplate.IsUniqueName(WADsBIXDoc.EnumNameType.Technical, techName, iNode) Then
            Return iNode
        End If
        Return WADdlgRenameObject.ForceRenameObjectPriorInjection(iTemplate, iNode)
    End Function

End Class
