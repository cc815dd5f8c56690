Imports System.Xml
Imports com.sap.bi.et.wad.WADServices

Namespace Global.com.sap.bi.et.wad.prop3

   ''' <summary>
   ''' The grid of an element's parameters: a row of caption and editor each. An edit is written
   ''' into the element at once (a text when it is left or Enter is pressed), so the document's
   ''' change events tell who listens. The parameters of an element in an included Web template
   ''' are shown only.
   ''' </summary>
   Public Class WADctlPropertiesTable

      Private Const cRowHeight As Integer = 24

      Private ReadOnly mEditors As New List(Of Control)
      Private mRefreshing As Boolean

      Public Sub New()
         InitializeComponent()
      End Sub

      ''' <summary>The height that shows every row.</summary>
      Protected ReadOnly Property RowsHeight() As Integer
         Get
            Return mEditors.Count * cRowHeight + 4
         End Get
      End Property

      ''' <summary>True while the grid is filled: its layout waits until False.</summary>
      Public Sub SetRefresh(ByVal iRefreshing As Boolean)
         If iRefreshing = mRefreshing Then Exit Sub
         mRefreshing = iRefreshing
         If iRefreshing Then SuspendLayout() Else ResumeLayout(True)
      End Sub

      Public Sub ClearScreen()
         Dim lControls As List(Of Control) = Controls.Cast(Of Control).ToList
         Controls.Clear()
         For Each lControl As Control In lControls
            lControl.Dispose()
         Next
         mEditors.Clear()
      End Sub

      ''' <summary>Shows the parameters; the editor of row iFocusRow gets the focus (none for -1), and the grid is scrolled to iScrollTop.</summary>
      Public Sub SetParameterset(ByVal iSet As WADcParameterSet, ByVal iFocusRow As Integer, ByVal iScrollTop As Integer)
         ClearScreen()
         AutoScrollPosition = New Point(0, 0)
         Dim lCaptionWidth As Integer = ClientSize.Width * 2 \ 5
         For Each lParam As WADcParameterInstance In iSet.Parameters
            Dim lTop As Integer = mEditors.Count * cRowHeight
            Dim lLabel As New Label With {.Text = lParam.MDParam.Caption, .AutoEllipsis = True}
            lLabel.SetBounds(2, lTop + 3, lCaptionWidth, cRowHeight - 3)
            ToolTip1.SetToolTip(lLabel, lParam.Name & If(lParam.MDParam.Description = "", "", vbCrLf & lParam.MDParam.Description))
            Controls.Add(lLabel)
            Dim lEditor As Control = CreateEditor(lParam)
            lEditor.SetBounds(lCaptionWidth + 4, lTop, ClientSize.Width - lCaptionWidth - 6, cRowHeight - 2)
            lEditor.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            lEditor.Enabled = Not iSet.Fixed
            If lEditor.Parent Is Nothing Then Controls.Add(lEditor)
            mEditors.Add(lEditor)
         Next
         If iFocusRow >= 0 AndAlso iFocusRow < mEditors.Count Then mEditors(iFocusRow).Select()
         AutoScrollPosition = New Point(0, iScrollTop)
      End Sub

      Private Function CreateEditor(ByVal iParam As WADcParameterInstance) As Control
         Select Case iParam.MDParam.ParamType
            Case "dataprovider"
               Return New WADctlTSDDListBox(iParam, Me)
            Case "bool"
               Dim lCheck As New CheckBox With {.Checked = iParam.Value = "X"}
               AddHandler lCheck.CheckedChanged, Sub() iParam.Value = If(lCheck.Checked, "X", "")
               Return lCheck
            Case "choice"
               Dim lEntries As List(Of XmlElement) = iParam.MDParam.Entries
               Dim lCombo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
               lCombo.Items.AddRange((From e In lEntries Select If(e.GetAttribute("caption") = "", e.GetAttribute("value"), e.GetAttribute("caption"))).ToArray)
               lCombo.SelectedIndex = lEntries.FindIndex(Function(e) e.GetAttribute("value") = iParam.Value)
               AddHandler lCombo.SelectedIndexChanged, Sub() If lCombo.SelectedIndex >= 0 Then iParam.Value = lEntries(lCombo.SelectedIndex).GetAttribute("value")
               Return lCombo
         End Select
         Dim lCommands As List(Of String) = (From c As XmlElement In iParam.Owner.SelectNodes("bi:param[@name=" & pageobjects.WebTemplate.XPathLiteral(iParam.Name) & "]/bi:instruction/bi:command", wadconst.BINamespaceManager.xmlnsmgr) Select c.GetAttribute("type")).ToList
         If lCommands.Count > 0 Then
            ' A parameter that holds an instruction (as a button's ACTION): its commands are shown
            ' and kept; the grid has no editor for them.
            Return New TextBox With {.Text = String.Join(", ", lCommands), .ReadOnly = True}
         End If
         Dim lText As New TextBox With {.Text = iParam.Value}
         AddHandler lText.Validated, Sub() CommitText(iParam, lText)
         AddHandler lText.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then CommitText(iParam, lText)
         If Array.IndexOf(cServerObjectF4Types, iParam.MDParam.F4TYPE) < 0 Then Return lText
         ' A query, query view or InfoProvider of the server: a button opens its value help.
         Dim lPanel As New Panel
         Dim lButton As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 24}
         AddHandler lButton.Click, Sub() ValueHelp(iParam, lText)
         lText.Dock = DockStyle.Fill
         lPanel.Controls.Add(lText)
         lPanel.Controls.Add(lButton)
         Return lPanel
      End Function

      ''' <summary>A text that isn't a whole number is refused for a number parameter (the box shows the value again).</summary>
      Private Sub CommitText(ByVal iParam As WADcParameterInstance, ByVal iBox As TextBox)
         If iBox.Text = iParam.Value Then Exit Sub
         If iParam.MDParam.ParamType = "int" AndAlso Not Integer.TryParse(iBox.Text, Nothing) Then
            iBox.Text = iParam.Value
         Else
            iParam.Value = iBox.Text
         End If
      End Sub

      Private Shared ReadOnly cServerObjectF4Types() As String = {"QUERY", "VIEW", "INFOPROVIDER"}

      ''' <summary>The value help of a query, query view or InfoProvider parameter (in WADctlPropertiesTable.ValueHelp.vb).</summary>
      Partial Private Sub ValueHelp(ByVal iParam As WADcParameterInstance, ByVal iBox As TextBox)
      End Sub

   End Class

End Namespace
