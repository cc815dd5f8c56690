' A modal picker dialog lets the user choose a customer image, a stylesheet or a print stylesheet
' from a list, or type a URL instead, and returns the choice as a string. Callers get the form
' through DefInstance and call Run with the kind of item. Run fills the list from the mime server
' logic, sets the texts and the initial selection, and shows the dialog. It then reads the OK flag
' that the button handlers set before hiding the form. Selecting a list entry previews it in the
' embedded browser; for stylesheets the preview is a page written into the BW folder under the
' temp path. The fields gWhat and lURL carry state between Run and the selection handler.
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.Communication.BExTextPool
Imports com.sap.bi.et.wad.pageobjects
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.WADBackend


Public Class WADdlgPickStylesheet

    ''' <summary>
    ''' The new form registers itself as the shared instance only while DefInstance is creating it,
    ''' so a form built with New elsewhere does not replace the shared one.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            End If
        End If
        InitializeComponent()
    End Sub

    Private Shared m_vb6FormDefInstance As WADdlgPickStylesheet
    ''' <summary>
    ''' True only for the duration of the New call inside the DefInstance getter.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' The getter creates the shared form lazily and again after disposal; assigning Nothing
    ''' through the setter makes the next read build a fresh form.
    ''' </summary>
    Public Shared Property DefInstance() As WADdlgPickStylesheet
        Get
            ' The form is rebuilt when missing or disposed.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New WADdlgPickStylesheet
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal Value As WADdlgPickStylesheet)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#Region "Private Control handling"
#Region "Form Handling"

    ''' <summary>
    ''' Run reads this after the dialog returns; only the OK button sets it to True.
    ''' </summary>
    Public OK As Boolean
    Private gLoaded As Boolean
    Private gPrintSS As Boolean
    ''' <summary>
    ''' The mode is one of "Images", "PrintStylesheets" or "Stylesheets"; any other value leaves the
    ''' title unchanged and the list empty, which forces URL entry.
    ''' </summary>
    Dim gWhat As String

    ''' <summary>
    ''' This relative path follows lURL in both the image preview address and the image result of
    ''' Run.
    ''' </summary>
    Const lPathToMIMES As String = "MIME/Customer/Images/"
    Dim lURL As String

    ''' <summary>
    ''' This object supplies the image names, the stylesheets and the preview template; each form
    ''' instance has its own.
    ''' </summary>
    Dim gLogic As IPublisherLogic = New WADStyleSheetServices.WADMimeServer

    ''' <summary>
    ''' A CheckState of 1 is Checked, so exactly one of the URL box and the list is enabled at any
    ''' time.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If Check1.CheckState = 1 Then
            Me.txtURL.Enabled = True
            Me.lstStylesheets.Enabled = False
        Else
            Me.txtURL.Enabled = False
            Me.lstStylesheets.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Hiding ends the modal display but keeps the form, so Run can still read its controls.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        OK = False
        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        OK = True
        Me.Hide()
    End Sub

#End Region

#End Region

#Region "Main Class Routines"

    ''' <summary>
    ''' The title and heading depend on gWhat, so Run must set gWhat before calling this; an unknown
    ''' mode changes only the URL label and the buttons.
    ''' </summary>
    Private Sub InitR3Texts()

        Select Case gWhat
            Case "Images"
                Me.Text = R3Text("ID_WP_TTT_PICTURE_F4", "Select Picture")
                lblHead.Text = R3Text("ID_WP_LBL_SELECT_PICTURE_FROM_LIST", "Select an Image from the list:")

            Case "PrintStylesheets"
                Me.Text = R3Text("ID_WP_TTT_PRINTCSS_F4", "Select Stylesheet for printing")
                lblHead.Text = R3Text("ID_WP_LBL_SELECT_PRINTCSS_FROM_LIST", "Select a Print Stylesheet from the list:")

            Case "Stylesheets"
                Me.Text = R3Text("ID_WP_TTT_STYLESHEET_F4", "Select Stylesheet")
                lblHead.Text = R3Text("ID_WP_LBL_SELECT_STYLESHEET_FROM_LIST", "Select a Stylesheet from the list:")

        End Select
        lblURL.Text = R3Text("ID_WP_LBL_CSSURL", "To specify the URL address directly use the check box:")
        cmdCancel.Text = R3Text("ID_DLG_CANCEL", "Cancel")
        cmdOK.Text = R3Text("ID_DLG_OK", "OK")

    End Sub
    '
    Function Run( _
            ByVal iWhat As String, _
            ByVal idefValue As Boolean) As String

        ' Run resets the controls, fills the list for the requested mode, shows the dialog modally
        ' and turns the user's action into the returned string.
        Me.Cursor = Cursors.WaitCursor

        Call BExGlobal.InitDialog(Me, Nothing, True, True, False, False)

        ' This is set before the list is filled and selected, because selecting an entry runs the
        ' preview handler, which reads gWhat.
        gWhat = iWhat

        Dim lI As Short

        Dim lCh As String
        Dim lRet As String
        Dim lDefaultSS As String
        Dim lList As com.sap.bi.et.wad.ui.Forms.ListBox
        ' Pfad, wo bei PEP die Preview-Datei zu finden ist
        Dim lPath As String

        ' The shared form is reused across calls, so the state from any earlier run is cleared
        ' first.
        Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check1.Enabled = True
        lstStylesheets.Enabled = True
        Me.txtURL.Enabled = False

        ' For example, "C:\Temp" becomes "C:\Temp\BW\", while a bare drive "C:" gets no backslash
        ' and becomes "C:BW\".
        lPath = BExFileServices.GetTempPathFN

        ' get local path
        If Not (Microsoft.VisualBasic.Right(lPath, 1) = "\") Then
            If Not (Microsoft.VisualBasic.Right(lPath, 1) = ":") Then
                lPath = lPath & "\"
            End If
        End If

        lPath = lPath & "BW\"

        Call InitR3Texts()

        lList = lstStylesheets
        lList.Items.Clear()
        Select Case gWhat
            Case "Images"
                '**************************
                ' load images
                '**************************
                For lI = 1 To gLogic.gCustomerImages.Count
                    ' The image collection is read with indexes 1 to Count, so it is 1-based; when
                    ' it is empty the loop does not run.
                    lCh = gLogic.gCustomerImages(lI)
                    lList.Items.Add(lCh)
                Next lI

            Case "PrintStylesheets"
                '***************************
                ' load stylesheets
                '***************************
                Dim oSS As WebStyleSheet
                ' Print stylesheets and ordinary stylesheets are listed from the same collection.
                For Each oSS In gLogic.Stylesheets
                    lList.Items.Add(oSS.Name)
                Next
                If idefValue Then
                Else
                    lDefaultSS = Nothing
                End If

            Case "Stylesheets"
                Dim oSS As WebStyleSheet
                For Each oSS In gLogic.Stylesheets
                    lList.Items.Add(oSS.Name)
                Next
                If Not idefValue Then
                Else
                End If

        End Select

        ' When there is nothing to pick, the dialog switches to URL entry and disables the check
        ' box so the user cannot switch back.
        If lList.Items.Count = 0 Then
            Check1.CheckState = System.Windows.Forms.CheckState.Checked
            Check1.Enabled = False
            lstStylesheets.Enabled = False
            txtURL.Enabled = True
        End If

        '********************************************
        ' Set default for list
        '********************************************
        If gWhat = "Stylesheets" Then
            ' setting style for style sheet list
            For lI = 0 To lList.Items.Count - 1
                ' Only the first entry that equals lDefaultSS is selected; the other modes select
                ' the first entry.
                If GetItemString(lstStylesheets, lI) = lDefaultSS Then
                    lList.SetSelected(lI, True)
                    Exit For
                End If
            Next lI
        Else
            If lList.Items.Count > 0 Then
                ' Selecting an entry raises SelectedIndexChanged, so the first preview is built
                ' before the dialog appears.
                lList.SetSelected(0, True)
            End If
        End If
        lList = Nothing

        ' Setzt den Default Button des Dialoges auf OK
        Call SetDefault(Me.cmdOK, True)

        Me.Cursor = Cursors.Default

        Call WADDialogStarter.ShowDialog(Me, Nothing, Nothing, Nothing)

        ' With the box checked, the typed URL is returned. Otherwise the list text is returned,
        ' and for images it is prefixed, so "logo.gif" becomes lURL &
        ' "MIME/Customer/Images/logo.gif". Cancel returns lDefaultSS for stylesheets and an empty
        ' string for the other modes.
        If OK = True Then
            ' Any nonzero CheckState counts as True here.
            If Check1.CheckState Then
                lRet = txtURL.Text
            Else
                lRet = lstStylesheets.Text
                If gWhat = "Images" Then
                    lRet = lURL & lPathToMIMES & lRet
                End If
            End If
        Else
            If iWhat = "Stylesheets" Then
                lRet = lDefaultSS
            Else
                lRet = ""
            End If
        End If

        Return lRet

    End Function
    ''' <summary>
    ''' The form's KeyDown event handles only the global help key, which opens a fixed help topic.
    ''' </summary>
    Private Sub frmStylesheet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Handles Main Help Key (F1)
        If GlobalConst.KeyShortCuts.cHelpGlobal.IsKey(eventArgs) Then
            WADBackendServices.LaunchDisplayHelp("1A456A3BADC1B315E10000000A114084")
        End If
    End Sub
    ''' <summary>
    ''' Each selection previews the chosen item in DHTMLPreview; it also clears lURL, which Run
    ''' later uses as the prefix of an image result.
    ''' </summary>
    Private Sub lstStylesheets_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStylesheets.SelectedIndexChanged
        Dim lSubFolderPEP As String
        Dim lh As String
        Dim lnavurl As String
        ' This skips the preview when no entry is selected, for example while the list is being
        ' cleared.
        If lstStylesheets.Text = "" Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        lnavurl = BExFileServices.GetTempPathFN

        ' get local path
        If Not (Microsoft.VisualBasic.Right(lnavurl, 1) = "\") Then
            If Not (Microsoft.VisualBasic.Right(lnavurl, 1) = ":") Then
                lnavurl = lnavurl & "\"
            End If
        End If
        ' This builds the same "<temp>\BW\" folder as Run, so the preview files for all
        ' stylesheets sit in one folder.
        lnavurl = lnavurl & "BW\"

        ' Muss hier aufbrechen, um wenigstens halbwegs zu funktionieren.
        Log.Trace.Fail("Deprecated. This Method has to be updated as the URL services are now in backend", "")

        lURL = ""

        ' The whole list entry is the subfolder name, e.g. "corp.css" gives "corp.css", so
        ' each stylesheet has its own preview file.
        lSubFolderPEP = lstStylesheets.Text

        ' The preview page is only written when it is not already on disk, so an existing file
        ' is reused as is, e.g. "<temp>\BW\corp.cssPreview.htm" for "corp.css".
        If gWhat <> "Images" Then
            ' check if file already avaliable
            If Dir(lnavurl & lSubFolderPEP & "Preview.htm") = "" Then
                ' does not exist, give an unknown url as parameter 
                lh = Replace(gLogic.gCSSPreviewTemplate, "###STYLESHEET###", lURL & GetStyleSheetPrefix(lstStylesheets.Text) & lstStylesheets.Text, , , CompareMethod.Binary)
                Try
                    ' When the write fails, the error is logged and swallowed, and navigation to
                    ' the possibly missing file is still attempted.
                    BExFileServices.StringToFileFN(lnavurl & lSubFolderPEP & "Preview.htm", lh)
                Catch exc As Exception
                    Log.Debug.Exception("SelecteIndexChanged Stylesheets", exc)
                End Try
            End If
        End If

        ' Images are shown directly from their mime path; both stylesheet modes show the generated
        ' preview page.
        Select Case gWhat
            Case "Images"
                Try
                    Me.DHTMLPreview.Navigate(lURL & lPathToMIMES & lstStylesheets.Text)
                Catch exc As Exception
                    Log.Debug.Exception("$nav " & lURL & lPathToMIMES & lstStylesheets.Text, exc)
                End Try

            Case "Stylesheets", "PrintStylesheets"
                Try
                    Me.DHTMLPreview.Navigate(lnavurl & lSubFolderPEP & "Preview.htm")
                Catch exc As Exception
                    Log.Debug.Exception("$nav gcStyleSheets, gcPrintCSS : " & lnavurl & lSubFolderPEP & "Preview.htm", exc)
                End Try

        End Select

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Its result is placed between lURL and the stylesheet name when the preview template is
    ''' filled in.
    ''' </summary>
    Public Function GetStyleSheetPrefix(ByVal lName As String) As String
    End Function
#End Region
End Class
