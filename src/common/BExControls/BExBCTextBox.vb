Namespace Global.com.sap.bi.et.common.BExControls
    ''' <summary>
    ''' A text box that takes only the characters that Charlist (if not empty) and RestrictionMode
    ''' allow, upper-cases typed technical names, and offers the user's recent entries, kept in the
    ''' registry unless RegMode is [Nothing], as completions.
    ''' </summary>
    Public Class BExBCTextBox
        Inherits TextBox
        Implements IBExBCRestriction

        ''' <summary>
        ''' OnLeave trims the history to this many entries: with 15 stored and a new one put on top,
        ''' the list holds 16, and RemoveRange(15, 1) drops the oldest.
        ''' </summary>
        Private Const cHistoryLength As Integer = 15
        ''' <summary>
        ''' The ASCII letters, digits and underscore are the only characters the two name modes
        ''' accept; the lower-case letters reach that check only when mUpperCaseNames is False.
        ''' </summary>
        Private Const cNameChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789_"

        ''' <summary>
        ''' Empty means no list check; otherwise a character must be in this list and also pass the
        ''' RestrictionMode check in IsAllowed.
        ''' </summary>
        Public Property Charlist As String = ""
        ''' <summary>The history when the registry has none yet.</summary>
        Public Property InitReg As String = ""
        ''' <summary>
        ''' The registry section; RegSection falls back to "BExBCTextBox" when this is empty.
        ''' </summary>
        Public Property RegKeyAppKey As String = ""
        ''' <summary>
        ''' The registry value name; RegKey falls back to the form name, a dot and the control name
        ''' when this is empty.
        ''' </summary>
        Public Property RegKeyValueKey As String = ""
        ''' <summary>
        ''' Only [Nothing] is told apart here: any other value turns on both the stored history and
        ''' the completions.
        ''' </summary>
        Public Property RegMode As BExControlsConst.EnumRegMode
        Public Property RestrictionMode As IBExBCRestriction.BExBCRestrictionMode Implements IBExBCRestriction.RestrictionMode
        ''' <summary>False leaves the casing of technical names to CharacterCasing.</summary>
        Protected mUpperCaseNames As Boolean = True

        ''' <summary>
        ''' Charlist is checked first, then the mode. Modes without a case here (None,
        ''' NoRestriction, cAnyTextRE, Custom) accept every character Charlist lets through.
        ''' alphanumAndSpace uses Char.IsLetterOrDigit, so it also takes non-ASCII letters such as
        ''' "é", which the name modes refuse.
        ''' </summary>
        Private Function IsAllowed(ByVal iChar As Char) As Boolean
            If Charlist <> "" AndAlso Charlist.IndexOf(iChar) < 0 Then Return False
            Select Case RestrictionMode
                Case IBExBCRestriction.BExBCRestrictionMode.alphanumAndSpace
                    Return Char.IsLetterOrDigit(iChar) OrElse iChar = " "c
                Case IBExBCRestriction.BExBCRestrictionMode.RestrictNameNoSpecialChars, IBExBCRestriction.BExBCRestrictionMode.vlbeW3C_ITEMNAME
                    Return cNameChars.IndexOf(iChar) >= 0
                Case IBExBCRestriction.BExBCRestrictionMode.BCrestrictWAD_ELTypes
                    Return ".()[]{}<>".IndexOf(iChar) < 0
            End Select
            Return True
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) Then
                ' The >= test depends on the enum order: RestrictNameNoSpecialChars,
                ' vlbeW3C_ITEMNAME and BCrestrictWAD_ELTypes are its last three members, so all
                ' three upper-case input, and reordering the enum changes which modes do.
                ' Upper-casing comes before IsAllowed, so Charlist must hold the upper-case forms:
                ' with Charlist "ABC", a typed "a" becomes "A" and is accepted.
                If mUpperCaseNames AndAlso RestrictionMode >= IBExBCRestriction.BExBCRestrictionMode.RestrictNameNoSpecialChars Then
                    e.KeyChar = Char.ToUpper(e.KeyChar)
                End If
                ' Handled = True drops the character, but the base call still runs, so KeyPress
                ' handlers see it either way.
                e.Handled = Not IsAllowed(e.KeyChar)
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Private ReadOnly Property RegSection() As String
            Get
                Return If(RegKeyAppKey = "", "BExBCTextBox", RegKeyAppKey)
            End Get
        End Property

        Private ReadOnly Property RegKey() As String
            Get
                If RegKeyValueKey <> "" Then Return RegKeyValueKey
                Dim lForm As Form = FindForm()
                ' FindForm is called each time, so the key follows where the control sits at that
                ' moment: "txtName" on form "frmOpen" gives "frmOpen.txtName", and with no form it
                ' is just "txtName".
                Return If(lForm Is Nothing, "", lForm.Name & ".") & Name
            End Get
        End Property

        Private Function History() As List(Of String)
            Dim lStored As String = BExRegistryServices.RegistryGet(RegSection, RegKey, InitReg)
            ' The history is stored as one tab-separated string, with InitReg used when the value
            ' is absent; empty parts are dropped, so an empty value gives an empty list.
            Return New List(Of String)(lStored.Split(New Char() {ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries))
        End Function

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If RegMode = BExControlsConst.EnumRegMode.Nothing Then Return
            ' The completions are filled once, when the control is created; after that, only this
            ' box's own OnLeave adds to them.
            AutoCompleteCustomSource.AddRange(History().ToArray())
            AutoCompleteSource = AutoCompleteSource.CustomSource
            AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End Sub

        ''' <summary>An entry the user typed goes to the top of the history.</summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Modified is set only by a user edit, so text set by code and empty text are never
            ' recorded.
            If RegMode <> BExControlsConst.EnumRegMode.Nothing AndAlso Modified AndAlso Text <> "" Then
                Dim lHistory As List(Of String) = History()
                ' Removing before inserting moves an existing entry to the top instead of storing
                ' it twice. List.Remove compares case-sensitively, so "abc" and "ABC" are kept as
                ' two entries.
                lHistory.Remove(Text)
                lHistory.Insert(0, Text)
                If lHistory.Count > cHistoryLength Then lHistory.RemoveRange(cHistoryLength, lHistory.Count - cHistoryLength)
                BExRegistryServices.RegistrySet(RegSection, RegKey, String.Join(ControlChars.Tab, lHistory))
                ' This adds the new entry to the completions without reading the registry again,
                ' and the Contains test keeps it from appearing twice.
                If Not AutoCompleteCustomSource.Contains(Text) Then AutoCompleteCustomSource.Add(Text)
                ' Resetting Modified means leaving the box again without a further edit does not
                ' record the entry a second time.
                Modified = False
            End If
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace
