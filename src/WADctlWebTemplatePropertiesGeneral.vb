' Shows the general properties of one web template (technical name, description, owner and
' last-change details) and lets the user edit the description. Assigning MyTemplate refills every
' field through UpdateAll, or blanks them through ClearAll when the template is Nothing.
' Description edits are copied into the template's TxtLG on every keystroke, but the
' template-changed event is raised only when the box loses focus. On load the control sets its
' caption texts and subscribes to the factory's rename event, so it redraws when its own template
' is renamed elsewhere.
Option Strict On
Option Explicit On 


Imports com.sap.bi.et.common.BExGlobal
Imports com.sap.bi.et.wad.wadconst.WADR3Text
Imports com.sap.bi.et.common.appl
Imports com.sap.bi.et.Communication
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.pageobjects

Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.common

Partial Public Class WADctlWebTemplatePropertiesGeneral
    Inherits com.sap.bi.et.wad.ui.Forms.UserControl

#Region "Members"
    Private oTemplateChangedEventCausedByMe As Boolean = False
#End Region

#Region "Constructor / Destructor"
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub 'New
#End Region


    Protected WithEvents oMyTemplate As WebTemplate

    ' set or fetch current WebTemplate
    Public Property MyTemplate() As WebTemplate
        Set(ByVal Value As WebTemplate)
            ' Fields are reloaded only when a different instance is assigned, so reassigning the
            ' same template does not overwrite text the user is typing.
            If Value IsNot Me.oMyTemplate Then
                oMyTemplate = Value
                UpdateAll()
            End If
            oMyTemplate = Value
        End Set
        Get
            Return oMyTemplate
        End Get
    End Property

    Private Sub ClearAll()
        txtTechName.Text = ""
        txtDescription.Text = ""
        lblOwner.Text = ""
        lblLastChangedBy.Text = ""
        lblLastChangedOn.Text = ""
    End Sub

    Private Sub cmdStylesheetF4_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim newName As String = WADdlgPickStylesheet.DefInstance.Run("Stylesheets", False)
        If WADdlgPickStylesheet.DefInstance.OK Then
            Log.Trace.Fail("NIY", "")
        End If
    End Sub

    Private Sub cmdStylesheetF4_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        CheckIfWasEdit()
    End Sub

    Private Sub edtTmplStylesheet_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        CheckIfWasEdit()
    End Sub

    Private Sub CheckIfWasEdit()
        If (oMyTemplate Is Nothing) Then
            ' nothing
        ElseIf oMyTemplate.IsEdited Then
        End If
    End Sub

    Private Sub UpdateAll()

        Dim objWebTemplate As IWebTemplate = oMyTemplate
        ' The caret position is saved before the text is replaced so it can be put back
        ' afterwards.
        Dim oldselstart As Integer = txtDescription.SelectionStart

        With objWebTemplate
            If objWebTemplate Is Nothing Then
                ClearAll()
            Else
                txtTechName.Text = .TechName
                txtDescription.Text = .TxtLG
                lblOwner.Text = WADR3Text.WADText("X48", "Owner") & ": " & .Owner
                lblLastChangedBy.Text = WADR3Text.WADText("X49", "Last Changed By") & ": " & .LastChangedBy
                lblLastChangedOn.Text = WADR3Text.WADText("X50", "Date / Time") & ": " & ToVisibleString(.LastChangedOn)
                ' A new template gets a read-only description box, while a stored one can be
                ' edited.
                If objWebTemplate.IsNew Then
                    txtDescription.ReadOnly = True
                Else
                    txtDescription.ReadOnly = False
                End If
            End If
        End With

        txtDescription.SelectionLength = 0
        ' The saved caret is restored only if it still lies inside the new text; for example, a
        ' caret at 10 with new text of length 8 is left where the text assignment put it.
        If oldselstart < 0 OrElse txtDescription.Text Is Nothing OrElse oldselstart >= txtDescription.Text.Length Then
            ' do nothing
        Else
            txtDescription.SelectionStart = oldselstart
        End If

    End Sub

    ''' <summary>
    ''' Formats a 14-character timestamp into a readable form by slicing fixed positions:
    ''' "12345678901234" becomes "1234.56.78 90:12:34". Nothing gives an empty string, and any other
    ''' length is returned unchanged.
    ''' </summary>
    Private Function ToVisibleString(ByVal lInternal As String) As String
        If (lInternal Is Nothing) Then
            Return ""
        End If
        If (lInternal.Length = 14) Then
            Dim lToVisible As String = ""
            lToVisible &= lInternal.Substring(0, 4) & "."
            lToVisible &= lInternal.Substring(4, 2) & "."
            lToVisible &= lInternal.Substring(6, 2) & " "
            lToVisible &= lInternal.Substring(8, 2) & ":"
            lToVisible &= lInternal.Substring(10, 2) & ":"
            lToVisible &= lInternal.Substring(12, 2)

            Return lToVisible
        End If
        Return lInternal
    End Function


    Private Sub wdbWebTemplProbsPub_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Initialize the dialog. The function is located in the BExGlobal module.
        InitDialog(Me, Me.Controls, True, True, Nothing, Nothing)

        lblName.Text = BExTextPool.R3Text("ID_C_DLG_ITEM_NAME", "Technical Name")
        lblDesc.Text = BExTextPool.R3Text("ID_C_DESCRIPTION", "Description")
        grpLastChange.Text = WADText("X51", "Last Changed")
        grpTemplate.Text = WADText("142", "Web Template")
        ' The factory event is shared by all templates, so WTF_TemplateRenamed compares instances
        ' and refreshes only for the template this control shows.
        AddHandler WebTemplateFactory.TemplateRenamed, AddressOf WTF_TemplateRenamed
    End Sub

    Private Sub WTF_TemplateRenamed(ByVal iTemplate As WebTemplate, ByVal iOldname As String)
        If iTemplate Is oMyTemplate Then
            UpdateAll()
        End If
    End Sub

    Private Sub lblTmplStyleSheet_Click(ByVal sender As Object, ByVal e As EventArgs)
        Log.Debug.Fail("TODO", "")
    End Sub

    Private Sub txtDescription_FocusLost(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescription.Leave
        If oMyTemplate Is Nothing Then
            Return
        End If
        ' Leaving the box writes the final text and then notifies listeners once per edit, rather
        ' than once per keystroke as TextChanged would.
        oMyTemplate.TxtLG = txtDescription.Text
        oMyTemplate.RaiseEventTemplateChanged()
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescription.TextChanged
        If oMyTemplate Is Nothing Then
            Return
        End If
        ' The model is kept in step with every keystroke without raising the change event, which
        ' is left to the Leave handler.
        oMyTemplate.TxtLG = txtDescription.Text
    End Sub
End Class
