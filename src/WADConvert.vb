' Sorts a loaded web template into a template type by scanning its document text, and turns old
' JSP or migrated 3.x content into XML through conversion dialogs. Categorize sets TemplateType
' and returns a code of 0, 1 or 2. OptionalConvertJSPtoBISP asks the user, then either keeps the
' text in text mode or runs the inbound converter, storing its output only if it parses as XML.
' Open35ConversionWizard builds a new template from the wizard's output.
Imports System.Text.RegularExpressions
Imports com.sap.bi.et.common
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects

#Region "Module Definitions"

Public Class WADConvert


    ''' <summary>
    ''' The pattern check comes before the bisp check: text with both "&lt;bi:pattern" and
    ''' "&lt;bi:bisp" becomes Pattern_New, and text with only "&lt;bi:pattern" becomes Patterns.
    ''' iCategorize starts at 0, so a branch that sets nothing returns 0.
    ''' </summary>
    Public Shared Function Categorize(ByVal aWebTemplate As WebTemplate) As Integer
        Dim iCategorize As Integer

        If aWebTemplate.TemplateState.XMLValid _
        AndAlso Not aWebTemplate.ValidDocumentText Is Nothing _
        AndAlso -1 <> aWebTemplate.ValidDocumentText.IndexOf("<bi:pattern") Then
            If -1 <> aWebTemplate.ValidDocumentText.IndexOf("<bi:bisp") Then
                aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.Pattern_New
            Else
                aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.Patterns
            End If
            iCategorize = 0
        ElseIf aWebTemplate.TemplateState.XMLValid _
        AndAlso Not aWebTemplate.ValidDocumentText Is Nothing _
        AndAlso -1 <> aWebTemplate.ValidDocumentText.IndexOf("<bi:bisp") Then
            aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.BISP_New
            iCategorize = 0
        ElseIf Not aWebTemplate.ValidDocumentText Is Nothing _
        AndAlso -1 <> aWebTemplate.ValidDocumentText.IndexOf("<bi:bisp") Then
            ' This branch is reached only when the XML is not valid, so text with a bisp tag is
            ' treated as old JSP.
            aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.OldJSP
            iCategorize = 0
        Else

            ' Both patterns match, case-insensitively, a param or parameter element naming OWNER
            ' with value SAP_BW; for example, <param name="OWNER" value="SAP_BW"> gives InHTML and
            ' code 1.
            If Not aWebTemplate.ValidDocumentText Is Nothing AndAlso (Regex.Match(aWebTemplate.ValidDocumentText, "param\s+name=[""']OWNER[""']\s*value=\s*['""]SAP_BW[""']", RegexOptions.IgnoreCase).Success _
                                 Or Regex.Match(aWebTemplate.ValidDocumentText, "parameter\s+name=[""']OWNER[""']\s*value=\s*[""']SAP_BW[""']", RegexOptions.IgnoreCase).Success) Then
                aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.InHTML
                iCategorize = 1
            ElseIf Not aWebTemplate.ValidDocumentText Is Nothing AndAlso Regex.Match(aWebTemplate.ValidDocumentText, "<%", RegexOptions.IgnoreCase).Success Then
                ' precheck of file - either belongs to the conversion wizard or not
                aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.OldJSP
                iCategorize = 2
            Else
                ' ServerVersion is compared as a string, not a number. If it sorts after "40A00",
                ' nothing is set, and 0 is returned with TemplateType unchanged.
                If Communication.CommunicationFactory.SAPConnection.ServerVersion <= "40A00" Then
                    appl.Log.Debug.Assert(False, "this cannot happen! (unless in 3.x wizard mode!)", "")
                    iCategorize = 1
                End If
            End If
        End If
        Return iCategorize
    End Function

    Public Shared Function Open35ConversionWizard() As WebTemplate
        Dim oWizard As New dlgConversionView

        Dim oRes As WebTemplate

        Try
            ' Closing the wizard without OK returns Nothing, and no template is created.
            If Not WADDialogStarter.ShowDialog(oWizard, Nothing, Nothing, Nothing) = DialogResult.OK Then
                Return Nothing
            End If
            oRes = CType(WebTemplateFactory.DefInstance.CreateNewTemplate(False, _
                                                                          oWizard.Template.TechName, _
                                                                          oWizard.Template.TxtLG), _
                         WebTemplate)

            oRes.SetXMLFromStringDirect(oWizard.TextOut)

            ' Following line is necessary to initialize MyTemplate
            Call WADsLargeData.extractLargeData(oRes.CurrentBestXML)
            ' The state is marked valid and the event raised only after the XML and large data are
            ' in place, so listeners see the finished template.
            oRes.SetTemplateStateValidXML()
            oRes.RaiseEventTemplateChanged()
            Return oRes

        Catch ex As Exception
            appl.Log.Trace.Exception(ex, "Unexpected exception in Template Migration.")
        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns -1 on cancel or failed conversion and 0 otherwise; type, text mode and XML state
    ''' change as side effects.
    ''' </summary>
    Public Shared Function OptionalConvertJSPtoBISP(ByVal aWebTemplate As WebTemplate) As Integer

        ' Convert JSP to BISP
        Select Case Message.MsgBox("This file is either " & vbCrLf & _
                                                " a native JSP(1.1) or " & vbCrLf & _
                                                " a freshly migrated 3.x Template" & vbCrLf & _
                                                "You may " & vbCrLf & _
                                                "[Yes] convert it using the Conversion Wizard  or " & vbCrLf & _
                                                "[No] continue Editing it as a native file [NIY] " & vbCrLf & _
                                                "[Cancel] Abort this Loading operation altogether " & vbCrLf & _
                                                "as the latter is not implemented yet[NIY], welcome to the pre-alpha conversion wizard! ", _
                                                 MsgBoxStyle.YesNoCancel, Nothing)

            Case MsgBoxResult.Cancel
                Return -1
            Case MsgBoxResult.No
                aWebTemplate.TemplateType = IWebTemplate.EnumTemplateType.OldJSP
                ' OSS 888963 Text Mode (was needed for special screens)
                aWebTemplate.TEXTMODE = True
                Return 0
            Case Else
                ' Yes, or any other result, marks the XML invalid first, so it stays invalid
                ' unless converted output passes the parse check below.
                aWebTemplate.SetTemplateStateXMLInvalid()
                Dim oWizardIn As New conv.WADdlgConversionIn
                Dim oC10 As New conv.J2T.J2TConverterIn10
                oWizardIn.ConverterIn10 = oC10
                oWizardIn.TextIn = aWebTemplate.ValidDocumentText

                Dim sUniqueFileName As String
                Dim bOK As Boolean

                ' sUniqueFileName is set only when trace info is on, and the output trace later
                ' reuses it as the prefix.
                If BExTrace.TrcApp.TraceInfo Then
                    sUniqueFileName = BExFileServices.GetUniqueTraceDir("JSPConvert")
                    BExFileServices.StringToFile(sUniqueFileName & "jspin.jsp", oWizardIn.TextIn)
                End If
                ' bOK is True when the dialog was not confirmed with OK; then 0 is returned and
                ' the XML stays marked invalid.
                bOK = Not WADDialogStarter.ShowDialog(oWizardIn, Nothing, Nothing, Nothing) = DialogResult.OK
                If bOK Then Return 0

                If oWizardIn.TextOut Is Nothing OrElse oWizardIn.TextOut.Length = 0 Then
                    Message.MsgBox("Conversion failed, wanna diff? ", MsgBoxStyle.OkOnly, Nothing)
                    aWebTemplate.TEXTMODE = True
                    Return -1
                End If
                If BExTrace.TrcApp.TraceInfo Then
                    BExFileServices.StringToFile(sUniqueFileName & "jspdocout.xhtml", oWizardIn.TextOut)
                End If
                Try
                    Dim oCheckDoc As New System.Xml.XmlDocument
                    ' With no resolver, LoadXml fetches no external DTDs or entities; the document
                    ' is loaded only to test that the output is well-formed.
                    oCheckDoc.XmlResolver = Nothing
                    oCheckDoc.LoadXml(oWizardIn.TextOut)
                    aWebTemplate.SetXMLFromStringDirect(oWizardIn.TextOut)
                    aWebTemplate.SetTemplateStateValidXML()
                Catch ex As System.Exception
                    Message.MsgBox("Conversion failed, wanna diff? ", MsgBoxStyle.OkOnly, Nothing)
                    aWebTemplate.TEXTMODE = True
                    Return -1
                End Try
        End Select
        Return 0
    End Function

End Class
#End Region
