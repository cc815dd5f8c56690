' Lets the user edit a textual BI XML fragment, or create a new command, through the program's
' dialogs, and returns the result as XML text. EditMItem validates and parses the string,
' canonizes it, imports it into the template's current XML document, and picks the item, command
' or data provider dialog by the local name of the fragment's first child. After a save,
' parameters are cleansed (except for data providers), the node is decanonized and serialized, and
' the BINSP namespace declaration is stripped. Callers must check the result against the two
' sentinel constants and the empty string before treating it as XML.
Imports com.sap.bi.et.common.BExXMLServices
Imports com.sap.bi.et.wad.WADServices
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects

Imports System.Xml
Imports com.sap.bi.et.wad.wiz

Imports com.sap.bi.et.common.appl

Public Class WADsTextualMDItemEditing
    ''' <summary>
    ''' Returned when the input is not a parsable BI XML subtree, so callers can tell it apart from
    ''' edited XML.
    ''' </summary>
    Public Const cNotPossible As String = "%NP%"
    ''' <summary>
    ''' Returned whenever the user cancels or aborts a dialog; an empty string instead means the
    ''' user removed everything.
    ''' </summary>
    Public Const cCancel As String = "%NV%"

    Public Shared Function EditMItem(ByVal iTemplate As WebTemplate, ByVal iMDItemString As String) As String
        Dim lItemCommand As XmlElement
        Dim lItem As XmlElement
        Dim lCommandSaved As Boolean = True
        Dim lMDItemRootXMLDoc As XmlDocument
        Dim lOutString As String
        Dim lTemplateDoc As XmlDocument
        Dim lScratchDoc As XmlNode


        If Not WADsBIXDoc.isBIXMLSubTree(iMDItemString) Then Return cNotPossible

        'Parse the iMDItem input string into the appropriate element
        lMDItemRootXMLDoc = WADsBIXDoc.MakeBIXMLFragmentRootXMLDocument(iMDItemString)
        If lMDItemRootXMLDoc Is Nothing Then Return cNotPossible
        'canonize the parsed document 
        lMDItemRootXMLDoc = WADsBIXDoc.Canonize(lMDItemRootXMLDoc)

        Log.Debug.Assert(lMDItemRootXMLDoc.DocumentElement.LocalName = "fragment", "No information provided")
        Log.Debug.Assert(Not lMDItemRootXMLDoc.DocumentElement.FirstChild Is Nothing, "No information provided")

        lTemplateDoc = iTemplate.CurrentBestXML

        ' Both variables are unset on entry, so this branch runs on every call: importing the
        ' fragment root into the template document lets the dialogs work with nodes owned by that
        ' document, and the root's first child becomes the item.
        If lItemCommand Is Nothing OrElse lItem Is Nothing Then
            'import the element ...
            Dim lNewNode As System.Xml.XmlNode
            Dim lMoveMe As System.Xml.XmlNode

            'copy the thisitem node subtree 
            lMoveMe = lMDItemRootXMLDoc.DocumentElement
            lNewNode = lTemplateDoc.ImportNode(lMoveMe, True)
            Log.Debug.Assert(lNewNode.NodeType = XmlNodeType.Element, "No information provided")
            lItemCommand = CType(lNewNode, XmlElement)

            Log.Debug.Assert(lItemCommand.FirstChild.NodeType = XmlNodeType.Element, "No information provided")
            lItem = CType(lItemCommand.FirstChild, XmlElement)
        End If

        Select Case lItem.LocalName
            Case "item"
                'lItem => lItemCommand
                lCommandSaved = WADdlgMaintainMItem.MaintainItem(lItemCommand, lItem, WADWindowController.MainForm)
                If Not lCommandSaved Then
                    Return cCancel
                End If
            Case "command"
                'lItemCommand => lItem 

                Select Case WADdlgBICommandWizard.Run(lItem, lItemCommand, False, True, WADWindowController.MainForm)
                    Case WADdlgCommandSequence.EnumCommandEditResult.ERCancel
                        Return cCancel
                    Case WADdlgCommandSequence.EnumCommandEditResult.ERDeleteAll
                        Return ""
                End Select

            Case "data_provider"
                ' A saved data provider goes through the decanonize step below, without the
                ' cleanse: it is written as the view shows parameters (short only while the
                ' compact display is on), so its query stays where the program reads it.
                Select Case WADdlgMaintainDP.MaintainDP(lItemCommand.FirstChild, WADdlgMaintainDP.EnumFrmMaintainDPMode.ModeTextNode)
                    Case WADdlgMaintainDP.MaintainDPDialogResult.ActionAbort
                        Return cCancel
                    Case WADdlgMaintainDP.MaintainDPDialogResult.ActionRemoveAll
                        Return ""
                End Select
            ' An unknown name is only traced; execution falls through to cleansing and
            ' serialization of the unchanged node.
            Case Else
                Log.Trace.Fail("Funny local name!" & lItem.LocalName)
        End Select


        ' Decanonizing reverses the earlier canonize step; the parameters of an item or command
        ' that hold their defaults are dropped first.
        If lItem.LocalName <> "data_provider" Then
            WADsPrepareParameterSet.CleanseParameterSet(lItemCommand.FirstChild)
        End If

        lScratchDoc = WADsBIXDoc.DeCanonize(lItemCommand.FirstChild)

        ' The output is indented here, unlike EditNewCommand, which returns the plain OuterXml.
        lOutString = common.BExXMLServices.BExXMLShared.IndentString(lScratchDoc)
        'now remove the BINSP namespace declaration
        Return WADsBIXDoc.StripBINSPDeclaration(lOutString)

    End Function

    Public Shared Function EditNewCommand(ByVal iTemplate As WebTemplate, ByVal iParentForm As Windows.Forms.Form) As String
        Dim lCommand As XmlElement
        Dim lCommandSaved As Boolean = True
        Dim lCurrentDoc As XmlDocument
        Dim lScratchDoc As XmlNode

        lCurrentDoc = iTemplate.CurrentBestXML

        ' A False result from the wizard means nothing was created, so the cancel sentinel is
        ' returned and no cleansing happens.
        If Not WADdlgBICommandWizard.RunWithDoc(lCurrentDoc, lCommand, False, iParentForm) Then
            Return cCancel
        End If

        WADsPrepareParameterSet.CleanseParameterSet(lCommand)

        lScratchDoc = WADsBIXDoc.DeCanonize(lCommand)

        Return WADsBIXDoc.StripBINSPDeclaration(lScratchDoc.OuterXml)

    End Function

End Class
