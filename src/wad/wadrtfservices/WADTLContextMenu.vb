Imports com.sap.bi.et.wad.wadconst

Namespace Global.com.sap.bi.et.wad.wadrtfservices

   ''' <summary>
   ''' The XHTML editor's context menu: for the item (item, command or data provider), parameter
   ''' and HTML tag under the mouse it offers editing and documentation, and inside a parameter or
   ''' instruction tag a new command; the choices are raised as events.
   ''' </summary>
   Public Class WADTLContextMenu

      ''' <summary>
      ''' Chooses what IdentifyContext looks for: eHTML is a plain HTML tag; eMDItem is the
      ''' innermost enclosing bi:item, bi:command or bi:data_provider element; eMDParam is the
      ''' innermost enclosing bi: element of any other name except bisp and instruction.
      ''' </summary>
      Public Enum EnumContextType
         eHTML
         eMDItem
         eMDParam
      End Enum

      ''' <summary>
      ''' Carries only the kind of request; a handler reads the item, parameter or HTML tag from the
      ''' menu's current fields, which the popup has just set.
      ''' </summary>
      Public Class WADTLContextMenuClickedEventArgs
         Inherits EventArgs

         ''' <summary>
         ''' The popup raises eedit for the edit and insert choices and ewhere for the documentation
         ''' choices.
         ''' </summary>
         Public Enum EnumEventType
            ewhat
            ewhere
            eedit
         End Enum

         Public ReadOnly EventType As EnumEventType

         Public Sub New(ByVal iEventType As EnumEventType)
            EventType = iEventType
         End Sub
      End Class

      Public Event HTMLRequested(ByVal sender As Object, ByVal e As WADTLContextMenuClickedEventArgs)
      ''' <summary>
      ''' Raised with eedit after the item's whole text has been selected in the editor, or with
      ''' ewhere for its documentation.
      ''' </summary>
      Public Event ItemRequested(ByVal sender As Object, ByVal e As WADTLContextMenuClickedEventArgs)
      Public Event ParamRequested(ByVal sender As Object, ByVal e As WADTLContextMenuClickedEventArgs)
      ''' <summary>A new command is wanted in the parameter or instruction whose start tag the caret is at.</summary>
      Public Event NewCommandRequested(ByVal sender As Object, ByVal e As WADTLContextMenuClickedEventArgs)

      ''' <summary>The context last identified: the HTML tag, the item's and the parameter's start tags.</summary>
      Public currentHTML As WADTLSimpleParseToken
      ''' <summary>
      ''' Each is set only by IdentifyContext for its own type and keeps its value until the next
      ''' such call; it is Nothing when that search found nothing.
      ''' </summary>
      Public currentMDItem As WADTLSimpleParseToken
      Public currentMDParam As WADTLSimpleParseToken
      ''' <summary>The whole text of the item identified last.</summary>
      Public currentMDItemString As String

      ''' <summary>
      ''' The editor whose text is parsed and whose selection the menu choices move.
      ''' </summary>
      Private ReadOnly mEditor As WADRTFISColorEditor
      ''' <summary>
      ''' Declared WithEvents so mMenu_Popup can handle Popup; the items are built anew each time
      ''' the menu opens.
      ''' </summary>
      Private WithEvents mMenu As New ContextMenu

      ''' <summary>
      ''' Attaching the menu to the editor makes a right click in it open the menu.
      ''' </summary>
      Public Sub New(ByVal iEditor As WADRTFISColorEditor)
         mEditor = iEditor
         mEditor.ContextMenu = mMenu
      End Sub

      ''' <summary>Finds the context of that type at the caret (iAtCaret) or under the mouse; True when there is one.</summary>
      Public Function IdentifyContext(ByVal iAtCaret As Boolean, ByVal iType As EnumContextType) As Boolean
         Dim lPosition As Integer = Position(iAtCaret)
         ' The text is parsed anew on each call. Its tokens cover the text without gaps or
         ' overlaps, since the last two alternatives of the token pattern match any run of non-'<'
         ' characters and a lone '<'.
         Dim lTokens As List(Of WADTLSimpleParseToken) = WADTLSimpleParseToken.Parse(mEditor.Text)
         Select Case iType
            Case EnumContextType.eHTML
               ' Because tokens do not overlap, at most one token contains the position. At the
               ' end of the text (position = text length), none does.
               currentHTML = lTokens.FirstOrDefault(Function(t) t.Start <= lPosition AndAlso lPosition < t.Start + t.Length)
               ' Rejects text and comment tokens, prefixed names such as bi:item, and names that
               ' the tag list does not know; with no list, any unprefixed tag counts.
               If currentHTML IsNot Nothing AndAlso (currentHTML.TokenType <> WADTLSimpleParseToken.EnumTokenType.eTag OrElse currentHTML.Name.Contains(":") OrElse Not mEditor.IsKnownHTMLTag(currentHTML.Name)) Then currentHTML = Nothing
               Return currentHTML IsNot Nothing
            Case EnumContextType.eMDItem
               ' Innermost wins: with the mouse inside a bi:param of a bi:item, the item is found,
               ' and the bi:param is left for eMDParam.
               Dim lItem() As WADTLSimpleParseToken = WADTLSimpleParseToken.EnclosingElement(lTokens, lPosition, Function(t) t.IsBIStartTag AndAlso {"item", "command", "data_provider"}.Contains(t.LocalName))
               currentMDItem = If(lItem Is Nothing, Nothing, lItem(0))
               ' The text runs from the start tag's first character to the end tag's last one. For
               ' example, a start tag at 10 and an end tag at 40 of length 10 give Substring(10,
               ' 40). For an empty element both tokens are the same tag, so only that tag is
               ' taken.
               currentMDItemString = If(lItem Is Nothing, Nothing, mEditor.Text.Substring(lItem(0).Start, lItem(1).Start + lItem(1).Length - lItem(0).Start))
               Return lItem IsNot Nothing
            Case Else
               ' Every remaining bi: start tag counts as a parameter; when a parameter lies inside
               ' another, the inner one is taken.
               Dim lParam() As WADTLSimpleParseToken = WADTLSimpleParseToken.EnclosingElement(lTokens, lPosition, Function(t) t.IsBIStartTag AndAlso Not {"bisp", "item", "command", "data_provider", "instruction"}.Contains(t.LocalName))
               currentMDParam = If(lParam Is Nothing, Nothing, lParam(0))
               Return lParam IsNot Nothing
         End Select
      End Function

      ''' <summary>
      ''' At the caret it is the selection start; otherwise the mouse's screen point is converted to
      ''' editor coordinates and mapped to the nearest character.
      ''' </summary>
      Private Function Position(ByVal iAtCaret As Boolean) As Integer
         Return If(iAtCaret, mEditor.SelectionStart, mEditor.GetCharIndexFromPosition(mEditor.PointToClient(Control.MousePosition)))
      End Function

      Private Sub mMenu_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles mMenu.Popup
         mMenu.MenuItems.Clear()
         If IdentifyContext(False, EnumContextType.eMDItem) Then
            ' Locals keep this opening's item and length for the click handler, so the handler
            ' still works if the fields change before the click.
            Dim lItem As WADTLSimpleParseToken = currentMDItem
            Dim lLength As Integer = currentMDItemString.Length
            ' &1 is filled with the item's type (or tag name) and &2 with its name attribute, or
            ' "" when it has none.
            mMenu.MenuItems.Add(WADR3Text.WADText("R01", "Edit &1 &2...", lItem.DetailedTagName, If(lItem.Attribute("name"), "")),
               Sub()
                  mEditor.Select(lItem.Start, lLength)
                  RaiseEvent ItemRequested(Me, New WADTLContextMenuClickedEventArgs(WADTLContextMenuClickedEventArgs.EnumEventType.eedit))
               End Sub)
            mMenu.MenuItems.Add(WADR3Text.WADText("R02", "Documentation of &1", lItem.DetailedTagName), Sub() RaiseEvent ItemRequested(Me, New WADTLContextMenuClickedEventArgs(WADTLContextMenuClickedEventArgs.EnumEventType.ewhere)))
         End If
         If IdentifyContext(False, EnumContextType.eMDParam) Then
            mMenu.MenuItems.Add(WADR3Text.WADText("R03", "Documentation of parameter &1", currentMDParam.DetailedTagName), Sub() RaiseEvent ParamRequested(Me, New WADTLContextMenuClickedEventArgs(WADTLContextMenuClickedEventArgs.EnumEventType.ewhere)))
         End If
         ' Looks for the innermost bi:param or bi:instruction under the mouse, which is
         ' independent of the item and parameter found above.
         Dim lHolder() As WADTLSimpleParseToken = WADTLSimpleParseToken.EnclosingElement(WADTLSimpleParseToken.Parse(mEditor.Text), Position(False), Function(t) t.IsBIStartTag AndAlso (t.LocalName = "param" OrElse t.LocalName = "instruction"))
         If lHolder IsNot Nothing Then
            mMenu.MenuItems.Add(WADR3Text.WADText("R04", "Insert Command..."),
               Sub()
                  ' Puts an empty selection at the start of the holder's start tag, where
                  ' NewCommandRequested expects the caret.
                  mEditor.Select(lHolder(0).Start, 0)
                  RaiseEvent NewCommandRequested(Me, New WADTLContextMenuClickedEventArgs(WADTLContextMenuClickedEventArgs.EnumEventType.eedit))
               End Sub)
         End If
         If IdentifyContext(False, EnumContextType.eHTML) Then
            mMenu.MenuItems.Add(WADR3Text.WADText("R05", "HTML documentation of &1", currentHTML.DetailedTagName), Sub() RaiseEvent HTMLRequested(Me, New WADTLContextMenuClickedEventArgs(WADTLContextMenuClickedEventArgs.EnumEventType.ewhere)))
         End If
      End Sub

   End Class

End Namespace
