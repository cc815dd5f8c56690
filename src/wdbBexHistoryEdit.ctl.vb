' A combo box that remembers recent entries per edit field and user in the application's registry
' settings, and autocompletes typed text from those entries. Callers set EditID and UserID before
' InitHistory or SaveToHistory, because both name the registry section from them. SaveToHistory
' writes entries under keys "1".."n", most recent first, and InitHistory reads them back by those
' keys. The KeyPress handler sets gManualInput and the next TextChanged consumes it, so only typed
' characters trigger completion.
Partial Public Class wdbBexHistoryEdit

    Dim gEditID As String
    Dim gUserID As String
    Dim gHistoryLength As Integer

    ''' <summary>
    ''' Set for printable keystrokes and cleared by the next TextChanged, so text set by code,
    ''' including the completion itself, is never completed again.
    ''' </summary>
    Dim gManualInput As Boolean

    Const gcDefaultHistoryLength As Integer = 15
    Const gcRegistryAppName As String = "SAP BW BEx"


    Public Event Change()
    Public Event ComboboxClicked()
    Public Shadows Event KeyDown(ByVal KeyCode As Integer, ByVal Shift As Integer)
    Public Shadows Event KeyPress(ByVal KeyAscii As Integer)

    Public Overloads Property Enabled() As Boolean
        Get
            Enabled = ocxCombo.Enabled
        End Get
        Set(ByVal Value As Boolean)
            With ocxCombo
                .Enabled = Value
                .BackColor = IIf(Value, SystemColors.Window, SystemColors.Control)
            End With
        End Set
    End Property

    Public Overloads Property Text() As String
        Get
            Text = ocxCombo.Text
        End Get
        Set(ByVal Value As String)
            ocxCombo.Text = Value
        End Set
    End Property

    Public Property EditID() As String
        Get
            EditID = gEditID
        End Get
        Set(ByVal Value As String)
            gEditID = Value
        End Set
    End Property

    Public Property UserID() As String
        Get
            UserID = gUserID
        End Get
        Set(ByVal Value As String)
            gUserID = Value
        End Set
    End Property

    Public Property HistoryLength() As Integer
        Get
            HistoryLength = gHistoryLength
        End Get
        Set(ByVal Value As Integer)
            ' Zero or negative values are ignored and the previous limit stays.
            If Value > 0 Then
                gHistoryLength = Value
            End If
        End Set
    End Property
    Public Overloads Property Font() As System.Drawing.Font
        Get
            Font = ocxCombo.Font
        End Get
        Set(ByVal Value As System.Drawing.Font)
            MyBase.Font = Value
            ocxCombo.Font = Value
        End Set
    End Property

    Public Sub InitHistory()

        Dim KeyNo As Integer
        Dim Data(,) As String
        Dim Entry As String

        ocxCombo.Items.Clear()

        ' Without an EditID no history is loaded and the list stays empty.
        If Len(gEditID) = 0 Then Exit Sub

        Data = GetAllSettings(gcRegistryAppName, SectionID())
        If Data Is Nothing OrElse Data.Length = 0 Then Exit Sub
        ' For the two-dimensional key/value array, UBound gives the last key row; only the first
        ' gHistoryLength keys are loaded.
        For KeyNo = 0 To UBound(Data)
            If KeyNo < gHistoryLength Then
                Entry = Data(KeyNo, 0)

                ' Read by key number: the registry need not list the values in the order written.
                Entry = GetSetting(gcRegistryAppName, SectionID(), CStr(KeyNo + 1))
                ocxCombo.Items.Add(Entry)
            End If
        Next KeyNo

    End Sub
    Private Function SectionID() As String
        ' For example, EditID "Q1" and UserID "U7" give the section "EDIT_HISTORY:Q1:U7".
        SectionID = "EDIT_HISTORY:" & gEditID & ":" & gUserID
    End Function

    Public Sub MarkText()
        ocxCombo.SelectAll()
    End Sub

    Public Sub Clear()
        ocxCombo.Text = ""
        ocxCombo.Items.Clear()
    End Sub

    Public Sub SaveToHistory()
        Dim Index As Integer
        Dim HistorySection As String
        HistorySection = SectionID()
        With ocxCombo

            ' The current text goes first, then the first older copy is removed. For example, [a,
            ' b, c] with text "b" becomes [b, a, b, c], then [b, a, c].
            .Items.Insert(0, .Text)
            For Index = 2 To ocxCombo.Items.Count
                If CStr(.Items.Item(Index - 1)) = .Text Then
                    .Items.RemoveAt(Index - 1)
                    Exit For
                End If
            Next Index
            ' Only one item is dropped, which suffices when the list held at most gHistoryLength
            ' items before the insert.
            If ocxCombo.Items.Count > gHistoryLength Then
                .Items.RemoveAt(ocxCombo.Items.Count - 1)
            End If

            ' Registry errors are ignored. The section is rewritten whole so that keys 1..Count
            ' match the list order that InitHistory reads back.
            On Error Resume Next
            DeleteSetting(gcRegistryAppName, HistorySection)
            For Index = 1 To ocxCombo.Items.Count
                SaveSetting(gcRegistryAppName, HistorySection, Index.ToString(), .Items.Item(Index - 1).ToString())
            Next Index
            On Error GoTo 0
        End With
    End Sub

    Private Sub ocxCombo_TextChanged(sender As Object, e As System.EventArgs) Handles ocxCombo.TextChanged
        Dim Index As Integer
        Dim Prev As String

        If gManualInput Then
            ' Cleared before .Text is set below, so the re-entrant TextChanged skips completion.
            gManualInput = False
            With Me.ocxCombo
                If Len(.Text) > 0 Then
                    Index = Me.FirstMatchIndex()
                    ' FirstMatchIndex is 1-based and returns 0 when no item starts with the text.
                    If Index > 0 Then
                        Prev = .Text
                        .Text = CStr(ocxCombo.Items.Item(Index - 1))
                        ' The completed tail is selected so the next keystroke replaces it. For
                        ' example, typed "ab" and item "abcd" give text "abcd" with "cd" selected.
                        .Select(Len(Prev), Len(.Text) - Len(Prev))
                    End If
                End If
            End With
        End If
        RaiseEvent Change()
    End Sub

    Private Sub ocxCombo_Click() Handles ocxCombo.Click
        RaiseEvent ComboboxClicked()
    End Sub

    Private Sub ocxCombo_KeyDown(ByVal KeyCode As Integer, ByVal Shift As Integer)
        RaiseEvent KeyDown(KeyCode, Shift)
    End Sub

    Private Sub ocxCombo_KeyDownEvent(ByVal sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ocxCombo.KeyDown
        ' Dividing by Keys.Shift maps Shift, Control and Alt to 1, 2 and 4, summed for
        ' combinations, so Shift+Control gives 3.
        ocxCombo_KeyDown(CInt(e.KeyCode), CInt(e.Modifiers) \ CInt(System.Windows.Forms.Keys.Shift))
    End Sub

    Private Sub ocxCombo_KeyPress(ByVal sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles ocxCombo.KeyPress
        Dim KeyCode As Char
        KeyCode = e.KeyChar
        ' Control characters such as Backspace leave the flag False, so deleting text does not
        ' complete it again.
        gManualInput = Not Char.IsControl(KeyCode)
        RaiseEvent KeyPress(AscW(KeyCode))
    End Sub

    Private Function FirstMatchIndex() As Integer
        Dim Index As Integer
        Dim Text As String
        Dim Item As String
        Dim TextLength As Integer
        With ocxCombo
            For Index = 1 To ocxCombo.Items.Count
                Text = .Text
                Item = CStr(.Items.Item(Index - 1))
                TextLength = Len(Text)
                ' Items shorter than the text are skipped, so Substring never runs past the item's
                ' end.
                If TextLength <= Len(Item) Then
                    If Item.Substring(0, TextLength) = Text Then
                        FirstMatchIndex = Index
                        Exit For
                    End If
                End If
            Next Index
        End With

    End Function

 Private Sub UserControl_Initialize()
        gHistoryLength = gcDefaultHistoryLength
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' Height always follows the combo's height and width is at least 100, and the combo always
        ' takes the full width.
        If Me.Height <> ocxCombo.Height Then
            Me.Height = ocxCombo.Height
        End If
        If Me.Width < 100 Then
            Me.Width = 100
        End If
        With ocxCombo
            .Width = Me.Width
        End With
    End Sub


End Class
