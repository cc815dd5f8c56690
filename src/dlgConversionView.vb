' Runs a step-by-step dialog that migrates one 3.x web template. The user picks a template, the
' conversion runs through the short conversion control, and the XML source and XSLT it used are
' then offered as links. The continue button drives the flow, and SetStep repaints the step labels
' and resets or reveals controls for each stage. A picked template is loaded under an "S" lock
' kept in aWebTemplate; a finished run, an exception, a new selection and closing the dialog each
' release that lock. Two checkbox settings are read from the registry, copied into shared fields
' of CtlConversionShort, and written back on close.
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.comdef
Imports com.sap.bi.et.wad.conv
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.WADR3Text
Imports com.sap.bi.et.wad.WADBackend
Imports com.sap.bi.et.wad.backend
Imports com.sap.bi.et.wad.backend.customizing
Imports com.sap.bi.et.wad.backend.messages
Imports com.sap.bi.et.wad.backmanservices

Partial Public Class dlgConversionView
    Private ctlShortConvert As com.sap.bi.et.wad.conv.CtlConversionShort
    ''' <summary>
    ''' Created only on the first switch to the verbose view and Nothing until then, which is why
    ''' the Converter setter checks it before passing the converter on.
    ''' </summary>
    Private ctlVerbose As com.sap.bi.et.wad.conv.WADctlConversionVerbose

    Private mOldTechName As String
    Private mOldText As String
    ''' <summary>
    ''' Holds the template loaded under an "S" lock. It is kept apart from mTemplate so the lock can
    ''' still be released after Template has been cleared for display.
    ''' </summary>
    Private aWebTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate35

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected WithEvents oConverter As com.sap.bi.et.wad.conv.IWADConversion
    Private mTemplate As com.sap.bi.et.wad.pageobjects.WebTemplate35
    ''' <summary>
    ''' Setting the template also fills or clears the name and description boxes, so assigning
    ''' Nothing is how the dialog drops a selection from view.
    ''' </summary>
    Public Property Template() As com.sap.bi.et.wad.pageobjects.WebTemplate35
        Get
            Template = mTemplate
        End Get
        Set(ByVal Value As com.sap.bi.et.wad.pageobjects.WebTemplate35)
            mTemplate = Value
            If mTemplate Is Nothing Then
                txtTemplateName.Text = ""
                txtTemplateDescription.Text = ""
            Else
                txtTemplateName.Text = mTemplate.TechName
                txtTemplateDescription.Text = mTemplate.TxtLG
            End If
        End Set
    End Property
    ''' <summary>
    ''' The value is stored first and then passed to each conversion control that already exists; a
    ''' verbose control created later gets it in the menu handler instead.
    ''' </summary>
    Public Property Converter() As IWADConversion
        Get
            Converter = oConverter
        End Get
        Set(ByVal Value As IWADConversion)
            oConverter = Value
            '***********************************************************
            'Property übergeben
            '***********************************************************
            If Not ctlShort Is Nothing Then ctlShort.Converter = Value
            If Not ctlVerbose Is Nothing Then ctlVerbose.Converter = Value

        End Set
    End Property
    ''' <summary>
    ''' Reads straight from the converter, so a converter must have been set before this is used.
    ''' </summary>
    Public ReadOnly Property TextOut() As String

        Get

            TextOut = oConverter.TextOut

        End Get

    End Property
    Private Sub mnuSettingsSaveToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSettingsSaveToFile.Click
        ' Nothing is written unless a converter with output exists. Each file is deleted before it
        ' is written; File.Delete does not fail when the file is absent.
        If Not oConverter Is Nothing AndAlso Not oConverter.TextOut Is Nothing Then
            System.IO.File.Delete("c:\conversioninTextOut.txt")
            BExFileServices.StringToFileFN("c:\conversioninTextOut.txt", oConverter.TextOut)
            System.IO.File.Delete("c:\conversioninTextIn.txt")
            BExFileServices.StringToFileFN("c:\conversioninTextIn.txt", oConverter.TextIN)
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Both directions reset the converter, where one is set, before switching views. The verbose
    ''' control is created and added on first use only, and later toggles just swap visibility.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerbose.Click
        If Not mnuVerbose.Checked Then
            If Not oConverter Is Nothing Then oConverter.Reset()
            If ctlVerbose Is Nothing Then
                ctlVerbose = New WADctlConversionVerbose
                ctlShort.Visible = False
                ctlVerbose.Converter = oConverter
                Me.Controls.Add(ctlVerbose)

                mnuVerbose.Checked = True
            End If
            mnuVerbose.Checked = False
            ctlShort.Visible = False
            ctlVerbose.Visible = True
            mnuVerbose.Checked = True
        Else
            ' Within this class Checked becomes True only in the branch above, after ctlVerbose
            ' has been created, so the verbose control exists when this branch runs.
            If Not oConverter Is Nothing Then oConverter.Reset()
            ctlVerbose.Visible = False
            ctlShort.Visible = True
            mnuVerbose.Checked = False
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Acts by state. With no template, it runs the selection as step 1 and moves on to step 2 once
    ''' a template is chosen; with a template, it runs the conversion.
    ''' </summary>
    Private Sub btnContinue_Click(ByVal Sender As System.Object, ByVal E As System.EventArgs) Handles btnContinue.Click
        Try
            If Template Is Nothing Then
                btnOpen3XWebTemplate_Click(Nothing, Nothing)
                If Not Template Is Nothing Then
                    SetStep(2)
                End If
            Else
                ' A template being set implies a converter here, because the selection assigns
                ' Converter before Template and clears Template again when the source text is
                ' empty.
                If CheckBox3.Checked Then
                    Converter.Silent = True
                Else
                    Converter.Silent = False
                End If
                ' The controls that could change the input are disabled, so the run uses the
                ' template and settings chosen so far.
                btnContinue.Visible = False
                btnContinue.Enabled = False
                btnOK.Visible = True
                btnOpen3XWebTemplate.Enabled = False
                cbPrepareXMLAuto.Enabled = False
                cbShowConversionInput.Enabled = False


                SetStep(3)
                ' OK is enabled only when Execute reports success. The two link labels then show
                ' the input XML and XSLT that the short control recorded in its shared fields.
                btnOK.Enabled = ctlShort.Execute()
                llbusedXSLSource.Text = CtlConversionShort.mInputXML
                llbUsedXSLT.Text = CtlConversionShort.mInputXSLT

                SetStep(4)

                ' The lock is released and the reference dropped, so neither a new selection nor
                ' the Closed handler releases it a second time.
                wadBackend.WADBackendTemplate35Services.ReleaseLocks(aWebTemplate, "S")
                aWebTemplate = Nothing
            End If
        Catch ex As Exception
            ' An exception skipped the release above. It is shown, the "S" lock held through
            ' aWebTemplate is freed, and the template given up, so the wizard starts again at
            ' step 1.
            Message.Error(Me.Text, ex.Message)
            If Not aWebTemplate Is Nothing Then
                wadBackend.WADBackendTemplate35Services.ReleaseLocks(aWebTemplate, "S")
            End If
            aWebTemplate = Nothing
            Template = Nothing
            SetStep(1)
            btnContinue.Visible = True
            btnContinue.Enabled = True
        End Try
    End Sub

    Private Sub FrmConversionView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnContinue.Visible = True
        btnContinue.Enabled = True
        ' The OK caption reuses the step 4 label text as its prefix, matching how SetStep builds
        ' the continue button caption.
        btnOK.Text = lblStep4.Text + ". " + WADText("861", "Close and Edit")
        btnCancel.Text = WADR3Text.cCANCEL
        Me.Text = WADText("866", "SAP BW 3.x to SAP NetWeaver Migration Tool")
        mTimer.Interval = 100

        ' The form and output panel start 70 pixels shorter, and SetStep(4) adds the 70 back only
        ' when the conversion input is shown. For example, a 500-pixel form opens at 430 and
        ' returns to 500.
        Me.Height = Me.Height - 70
        Me.pnlConversionOutput.Height = Me.pnlConversionOutput.Height - 70
        lblTemplateInfo.Text = WADText("863", "Source Template")
        lblTemplateName.Text = WADText("085", "Technical Name")
        lblTeplateDescription.Text = WADText("435", "Description")
        lblTemplateName.TextAlign = ContentAlignment.MiddleLeft
        lblTeplateDescription.TextAlign = ContentAlignment.MiddleLeft
        btnOpen3XWebTemplate.Text = WADText("834", "Change")
        '----------
        lblXMLConversion.Text = WADText("873", "Conversion Settings")
        cbPrepareXMLAuto.Text = WADText("874", "Attempt to create Input XML automatically")
        cbShowConversionInput.Text = WADText("875", "Show Conversion Input")

        '********************************************************
        'read settings from Registry
        '********************************************************
        cbPrepareXMLAuto.Checked = BExRegistryServices.RegistryGetBool("WAD", "MigrationConvertSourceToXMLAutomatically", True)
        ' Defaults apply when nothing is stored: automatic XML preparation on, showing the
        ' conversion input off.
        cbShowConversionInput.Checked = BExRegistryServices.RegistryGetBool("WAD", "MigrationShowConversionInput", False)

        ' Setting Checked fires CheckedChanged only when the value changes, so the shared fields
        ' are also set here for the case where the stored value matches the box's current state.
        CtlConversionShort.mCbPrepareXMLAuto = cbPrepareXMLAuto.Checked
        CtlConversionShort.mCbShowConversionInput = cbShowConversionInput.Checked
        '-----------
        ctlShort.Visible = True
        ctlShort.lblStep.Text = ""
        lblConversionOutput.Text = WADText("861", "Close and Edit")
        lblusedXSLSource.Text = WADText("864", "Used XML Source")
        lblUsedXSLT.Text = WADText("865", "Used XSLT")

        llbusedXSLSource.Text = ""
        llbUsedXSLT.Text = ""

        SetStep(1)

    End Sub

    ''' <summary>
    ''' In the code here, both old-name fields are only ever cleared, by SetStep(1) and by a
    ''' cancelled selection.
    ''' </summary>
    Public ReadOnly Property OldTechName() As String
        Get
            OldTechName = mOldTechName
        End Get
    End Property

    Public ReadOnly Property OldText() As String
        Get
            OldText = mOldText
        End Get
    End Property

    Private Sub mTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTimer.Tick
        ' The timer stops itself first, so each start yields exactly one simulated continue click,
        ' after which the button is disabled against a second press.
        mTimer.Stop()
        btnContinue_Click(Nothing, Nothing)
        btnContinue.Enabled = False
    End Sub

    Private Sub btnOpen3XWebTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen3XWebTemplate.Click


        ' Starting from step 1 clears the name labels and old names before a new selection is
        ' made. The template chosen before is given up with its lock.
        SetStep(1)
        If Not aWebTemplate Is Nothing Then WADBackendTemplate35Services.ReleaseLocks(aWebTemplate, "S")
        aWebTemplate = Nothing
        Template = Nothing

        Dim mCurrentTechName As String = ""
        Dim mOldText As String = ""
        Dim bIsLocked As Boolean

        ' Selection runs only when the application prefix is "WAD"; otherwise the dialog stays at
        ' step 1 with nothing selected.
        If BExTrace.APPPrefix = "WAD" Then
            Dim sTempName As String = ""
            'pt_39461 When opening a Template this template must be locked and remain locked
            'until the process is completed
            If Not wadBackend.WADOSDialogues.OpenTemplate35(mCurrentTechName, mOldText, sTempName, Me) Then
                SetStep(1)
                Me.mOldTechName = ""
                Me.mOldText = ""
                Converter = Nothing
                Template = Nothing
                Exit Sub
            ElseIf Not (WebTemplateFactory.FindTemplateByTechName(mCurrentTechName) Is Nothing) Then
                wadBackend.Message.MsgBox(WADR3Text.WADText("325", "A Web template with name &1 is already loaded", mCurrentTechName), MsgBoxStyle.OkOnly, Nothing)
                Exit Sub
            Else
                ' A lock held by someone else is checked with "X" before the template is loaded
                ' under this dialog's own "S" lock.
                bIsLocked = WADBackendTemplate35Services.TemplateIsLocked(mCurrentTechName, "X")
                If bIsLocked = True Then
                    wadBackend.Message.MsgBox(WADText("666", "Web Template &1 is currently locked by another user.", mCurrentTechName), MsgBoxStyle.OkOnly, Nothing)
                    Exit Sub
                Else

                    ' Load template definition
                    aWebTemplate = WADBackendTemplate35Services.LoadTemplate35BW(mCurrentTechName, "S", WebTemplateFactory.DefInstance, GlobalConst.cTemplateTempFullPath, True, True)

                    ' A fresh converter is made for each selection and given the loaded template's
                    ' document text as its input.
                    Dim mConverter As New com.sap.bi.et.wad.conv.T32T.T32TConverterIn10

                    Converter = mConverter
                    mConverter.TextIn = aWebTemplate.ValidDocumentText
                    Template = aWebTemplate
                    ' Empty source text leaves nothing to convert, so the dialog returns to step
                    ' 1. aWebTemplate keeps its lock until the next selection or until the dialog
                    ' closes.
                    If mConverter.TextIn <> String.Empty Then
                        SetStep(2)
                    Else
                        SetStep(1)
                        Me.mOldTechName = ""
                        Me.mOldText = ""
                        mConverter.TextIn = String.Empty
                        Template = Nothing
                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Steps 1, 2 and 4 each highlight their own label with the Info colours and a border. Step 3
    ''' highlights none while the short control is active, and step 4 deactivates it again.
    ''' </summary>
    Private Sub SetStep(ByVal iStep As Integer)

        Select Case iStep

            ' Step 1 also clears the displayed names and hides the Change button, because there is
            ' no template yet to change.
            Case 1
                btnContinue.Text = lblStep1.Text + ". " + WADText("867", "Select Web Template")
                lblStep1.BackColor = System.Drawing.SystemColors.Info
                lblStep2.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep4.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep1.ForeColor = System.Drawing.SystemColors.InfoText
                lblStep2.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep4.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep1.BorderStyle = BorderStyle.FixedSingle
                lblStep2.BorderStyle = BorderStyle.None
                lblStep4.BorderStyle = BorderStyle.None
                txtTemplateName.Text = ""
                txtTemplateDescription.Text = ""
                mOldTechName = ""
                mOldText = ""

                btnOpen3XWebTemplate.Visible = False
            ' The Change button appears only once a template is selected, letting the user pick
            ' another before converting.
            Case 2
                btnContinue.Text = lblStep2.Text + ". " + WADText("868", "Start Conversion")
                lblStep1.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep2.BackColor = System.Drawing.SystemColors.Info
                lblStep4.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep1.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep2.ForeColor = System.Drawing.SystemColors.InfoText
                lblStep4.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep1.BorderStyle = BorderStyle.None
                lblStep2.BorderStyle = BorderStyle.FixedSingle
                lblStep4.BorderStyle = BorderStyle.None
                btnOpen3XWebTemplate.Visible = True

            Case 3
                ctlShort.setActive(True)
                lblStep1.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep2.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep4.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep1.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep2.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep4.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep1.BorderStyle = BorderStyle.None
                lblStep2.BorderStyle = BorderStyle.None
                lblStep4.BorderStyle = BorderStyle.None

            Case 4
                ctlShort.setActive(False)
                lblStep1.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep2.BackColor = System.Drawing.SystemColors.InactiveCaption
                lblStep4.BackColor = System.Drawing.SystemColors.Info
                lblStep1.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep2.ForeColor = System.Drawing.SystemColors.HighlightText
                lblStep4.ForeColor = System.Drawing.SystemColors.InfoText
                lblStep1.BorderStyle = BorderStyle.None
                lblStep2.BorderStyle = BorderStyle.None
                lblStep4.BorderStyle = BorderStyle.FixedSingle
                ' This restores the 70 pixels taken off in the Load handler, so the panel has room
                ' for the conversion input.
                If cbShowConversionInput.Checked Then
                    Me.Height = Me.Height + 70
                    pnlConversionOutput.Height = pnlConversionOutput.Height + 70
                End If
            Case Else
                ' Any step number other than 1 to 4 is reported through the trace and changes
                ' nothing on screen.
                Log.Trace.Fail("Wrong Migration Step", "")
        End Select

    End Sub


    Private Sub llbusedXSLSource_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbusedXSLSource.LinkClicked
        ' The label's text is the recorded XML source, handed to Notepad to open.
        BExFileServices.ExecuteBatchFN("notepad", Me.llbusedXSLSource.Text, True, 5000)
    End Sub

    Private Sub cbPrepareXMLAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPrepareXMLAuto.CheckedChanged
        ' Keeps the short control's shared setting in step with the box, so the next conversion
        ' reads the current choice.
        CtlConversionShort.mCbPrepareXMLAuto = cbPrepareXMLAuto.Checked
    End Sub

    Private Sub llbUsedXSLT_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbUsedXSLT.LinkClicked
        ' The label's text is the recorded XSLT, handed to Notepad to open.
        BExFileServices.ExecuteBatchFN("notepad", Me.llbUsedXSLT.Text, True, 5000)
    End Sub

    Private Sub cbShowConversionInput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowConversionInput.CheckedChanged
        ' Keeps the short control's shared setting for showing the input in step with the box.
        CtlConversionShort.mCbShowConversionInput = cbShowConversionInput.Checked
    End Sub

    '*********************************************************************************************************
    '********************************************************************************************************
    '******************************************** RegistryCheck *********************************************
    '*********************************************************************************************************

    Private Sub dlgConversionView_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        '********************************************************
        'write new settings to Registry
        '********************************************************

        BExRegistryServices.RegistrySetBool("WAD", "MigrationConvertSourceToXMLAutomatically", Me.cbPrepareXMLAuto.Checked)
        ' Both settings are saved on every close, whether or not a conversion ran, so they become
        ' the defaults the Load handler reads next time.
        BExRegistryServices.RegistrySetBool("WAD", "MigrationShowConversionInput", Me.cbShowConversionInput.Checked)
        ' Closed before the conversion ran: the chosen template's lock is released.
        If Not aWebTemplate Is Nothing Then WADBackendTemplate35Services.ReleaseLocks(aWebTemplate, "S")
    End Sub

End Class
