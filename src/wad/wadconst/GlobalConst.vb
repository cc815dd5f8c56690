Namespace Global.com.sap.bi.et.wad.wadconst

   ''' <summary>
   ''' Shared constants and small helper types for the whole designer.
   ''' </summary>
   Public Class GlobalConst

      Public Shared ReadOnly Property AppTitle() As String
         Get
            ' The title is fetched anew on each read; it is not cached.
            Return WADR3Text.R3Text("ID_WP_MAIN_TITLE", "BEx Web Application Designer")
         End Get
      End Property

      ''' <summary>The folder where templates loaded from the server are kept while they are open.</summary>
      Public Shared ReadOnly Property cTemplateTempFullPath() As String
         Get
            ' Plain concatenation, so the result of GetTempPathFN must already end with a
            ' separator; the returned path also ends with one.
            Return common.BExFileServices.GetTempPathFN() & "Templates" & IO.Path.DirectorySeparatorChar
         End Get
      End Property

      ''' <summary>True on a server of release 7.0 or later (release and support package as "70007").</summary>
      Public Shared ReadOnly Property TrueWAD70() As Boolean
         Get
            ' A string comparison: "70007" >= "70000" is True and "64012" is False, which orders
            ' by release only while both sides have five digits.
            Return Communication.CommunicationFactory.SAPConnection.ServerVersion >= "70000"
         End Get
      End Property

      ''' <summary>
      ''' The answers to a save prompt; Cancel is 0, the default value of the type.
      ''' </summary>
      Public Enum PromptSaveTemplateResult
         Cancel
         ContinueEditing
         DiscardChanges
         SaveAllObjects
         SaveTemplateObjectsOnly
      End Enum

      ''' <summary>The view states of a template window; the first three are the TabIndex values of its tabs.</summary>
      Public NotInheritable Class ToolbarStatus
         ''' <summary>
         ''' Defined through Welcome.Tabs.NEWTALK, so a tab's TabIndex and its status are the same
         ''' number.
         ''' </summary>
         Public Const LAYOUT As Integer = Welcome.Tabs.NEWTALK.TAB_LAYOUT
         Public Const RTFONLY As Integer = Welcome.Tabs.NEWTALK.TAB_RTF
         Public Const LISTTEMPLATE_WITH_BICOLUMN As Integer = Welcome.Tabs.NEWTALK.TAB_LIST
         ''' <summary>
         ''' Continues the steps of 10 after TAB_LIST (30030), so no state shares a value with a
         ''' tab.
         ''' </summary>
         Public Const TEXTAREA As Integer = 30040
         Public Const BROWSER As Integer = 30050
         Public Const PATTERN_NAVIGATOR As Integer = 30060
         Public Const TEMPLATEWIZARD As Integer = 30070
         Public Const SWITCH_DATA_BINDING As Integer = 30080
      End Class

      Public NotInheritable Class Welcome
         Public NotInheritable Class Tabs
            Public NotInheritable Class NEWTALK
               ''' <summary>
               ''' The tab values run 30010, 30020 and 30030, and ToolbarStatus uses them as its
               ''' first three states.
               ''' </summary>
               Public Const TAB_LAYOUT As Integer = 30010
               Public Const TAB_RTF As Integer = 30020
               Public Const TAB_LIST As Integer = 30030
            End Class
         End Class
      End Class

      Public NotInheritable Class Fonts
         ''' <summary>
         ''' Family names only; a Font built from them picks its own substitute when the font is not
         ''' installed.
         ''' </summary>
         Public Const StandardFontFamily As String = "Tahoma"
         Public Const EnhancedFontFamily As String = "Arial"
      End Class

      ''' <summary>A key with its modifiers that stands for a command.</summary>
      Public Class KeyShortCut
         ''' <summary>
         ''' The key code and its modifiers are kept together in one Keys value.
         ''' </summary>
         Private ReadOnly mKeyData As Keys

         Public Sub New(ByVal iKeyData As Keys)
            mKeyData = iKeyData
         End Sub

         Public Function isKey(ByVal e As KeyEventArgs) As Boolean
            ' An exact match on KeyData: Ctrl+Shift+Z does not match Ctrl+Z, and Z alone does not
            ' match either.
            Return e.KeyData = mKeyData
         End Function
      End Class

      Public NotInheritable Class KeyShortCuts
         ''' <summary>
         ''' Shared instances, used as KeyShortCuts.cCopy.isKey(e) inside a KeyDown handler.
         ''' </summary>
         Public Shared ReadOnly cHelpGlobal As New KeyShortCut(Keys.F1)
         Public Shared ReadOnly cHelpBIParameters As New KeyShortCut(Keys.Shift Or Keys.F1)
         Public Shared ReadOnly cUndo As New KeyShortCut(Keys.Control Or Keys.Z)
         Public Shared ReadOnly cRedo As New KeyShortCut(Keys.Control Or Keys.Y)
         Public Shared ReadOnly cNextItem As New KeyShortCut(Keys.F8)
         Public Shared ReadOnly cPreviousItem As New KeyShortCut(Keys.Shift Or Keys.F8)
         ''' <summary>
         ''' Keys.Return and Keys.Enter have the same value, so this matches the Enter key.
         ''' </summary>
         Public Shared ReadOnly cReturn As New KeyShortCut(Keys.Return)
         Public Shared ReadOnly cSpace As New KeyShortCut(Keys.Space)
         ''' <summary>
         ''' Keys.Apps is the context-menu key of the keyboard.
         ''' </summary>
         Public Shared ReadOnly cApplications As New KeyShortCut(Keys.Apps)
         Public Shared ReadOnly cChangeListViewLayout As New KeyShortCut(Keys.Control Or Keys.L)
         Public Shared ReadOnly cCopy As New KeyShortCut(Keys.Control Or Keys.C)
         Public Shared ReadOnly cCut As New KeyShortCut(Keys.Control Or Keys.X)
         Public Shared ReadOnly cPaste As New KeyShortCut(Keys.Control Or Keys.V)
         Public Shared ReadOnly cDelete As New KeyShortCut(Keys.Delete)
      End Class

   End Class

End Namespace
