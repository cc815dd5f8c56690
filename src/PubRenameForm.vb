' A modal dialog for changing the description of an item identified by a technical name. Run fills
' the name, old-description and new-description boxes, blocks in WADDialogStarter.ShowDialog until
' a button hides the form, then writes the new-description box back through the ByRef argument and
' closes. The buttons record the outcome in OKCode: 0 for Save, 1 for Cancel. Save is enabled only
' while the new description is non-empty. A shared default instance is kept in the form's shared
' fields.
Option Strict Off
Option Explicit On

Imports System
Imports com.sap.bi.et.common
Imports com.sap.bi.et.common.BExTree
Imports com.sap.bi.et.common.Trace
Imports com.sap.bi.et.common.TDebug
Imports com.sap.bi.et.wad
Imports com.sap.bi.et.wad.ui.Forms
Imports com.sap.bi.et.wad.wadconst
Imports com.sap.bi.et.wad.wadconst.GlobalConst

Partial Friend Class PubRenameForm
    Inherits com.sap.bi.et.wad.ui.Forms.Form

    Private Shared m_vb6FormDefInstance As PubRenameForm
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' The first instance becomes the shared default only if DefInstance is building it or the
    ''' form's type hosts the assembly entry point. Any reflection failure is swallowed, for example
    ''' a library assembly whose EntryPoint is Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    Public Shared Property DefInstance() As PubRenameForm
        Get
            ' A disposed default instance is replaced. The flag is raised around New so the
            ' constructor stores the new form as the default.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New PubRenameForm()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As PubRenameForm)
            m_vb6FormDefInstance = Value
        End Set
    End Property
    WriteOnly Property Title() As String
        Set(ByVal Value As String)
            MyBase.Text = Value
        End Set
    End Property
    Public OKCode As Short
    Private gNewDescription As String
    ''' <summary>
    ''' eDescription holds the starting text on entry and receives whatever the new-description box
    ''' contains when the dialog returns.
    ''' </summary>
    Function Run(ByVal iTechName As String, ByRef eDescription As String)
        BExGlobal.InitDialog(Me, Nothing, True, True, Nothing, Nothing)
        edtName.Text = iTechName
        edtOldDesc.Text = eDescription
        edtNewDesc.Text = eDescription

        WADDialogStarter.ShowDialog(Me, Nothing, Nothing, Nothing)
        eDescription = edtNewDesc.Text
        Me.Close()
        Exit Function

    End Function
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        OKCode = 1
        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        OKCode = 0
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub edtNewDesc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles edtNewDesc.TextChanged
        UpdateButtonState()
    End Sub
    Private Sub UpdateButtonState()
        ' Len returns 0 for an empty or Nothing string, so clearing the box disables Save.
        cmdOK.Enabled = Len(edtNewDesc.Text) > 0
        ' Save acts as the default button only while it is enabled.
        Microsoft.VisualBasic.Compatibility.VB6.Support.SetDefault(cmdOK, cmdOK.Enabled)
    End Sub

    Private Sub PubRenameForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Each caption is looked up by text key, with the English string used as the fallback.
        lblName.Text = WADR3Text.R3Text("ID_SW_LBL_NAME", "Name")
        lblOldDesc.Text = WADR3Text.R3Text("ID_WP_OLD_DESC", "Old description")
        lblNewDesc.Text = WADR3Text.R3Text("ID_WP_NEW_DESC", "New description")

        cmdCancel.Text = WADR3Text.R3Text("ID_DLG_CANCEL", "Cancel")
        cmdOK.Text = WADR3Text.R3Text("ID_DLG_MNU_SAVE", "Save")
    End Sub

    ''' <summary>
    ''' While DialogResult is Cancel, for example when the window's close box is used, closing is
    ''' refused and the cancel path runs instead. -1 converts to True for the Cancel flag.
    ''' </summary>
    Private Sub PubRenameForm_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Cancel As Short = eventArgs.Cancel
        ' use this event justto avioid closing y the 'x' symbol
        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            Call cmdCancel_Click(cmdCancel, New System.EventArgs())
            Cancel = -1
        End If
        eventArgs.Cancel = Cancel
    End Sub
End Class
