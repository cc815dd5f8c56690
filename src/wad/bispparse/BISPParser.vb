Namespace Global.com.sap.bi.et.wad.bispparse

   ''' <summary>
   ''' One run of the parser. It reads the text markup by markup onto a stack of open elements,
   ''' repairs what HTML allows or what can be told for sure (missing end tags, stray end tags,
   ''' attribute quoting, escaping) and notes every problem with its position. A problem that leaves
   ''' no single well-formed document (Fatal) ends the run with result 2.
   ''' </summary>
   Friend Class BISPParser

      ''' <summary>
      ''' Lowercase HTML element names; StartTag looks up the lowercased name, and a prefixed name
      ''' never counts as known.
      ''' </summary>
      Private Shared ReadOnly sKnownTags As HashSet(Of String) = Words("a abbr acronym address applet area b base basefont bdo big blockquote body br button caption center cite code col colgroup dd del dfn dir div dl dt em fieldset font form frame frameset h1 h2 h3 h4 h5 h6 head hr html i iframe img input ins isindex kbd label legend li link map menu meta noframes noscript object ol optgroup option p param pre q s samp script select small span strike strong style sub sup table tbody td textarea tfoot th thead title tr tt u ul var")
      ''' <summary>
      ''' Applied only to known tags: such an element is written empty and stays off the stack, and
      ''' its end tag is dropped.
      ''' </summary>
      Private Shared ReadOnly sVoidTags As HashSet(Of String) = Words("area base basefont br col frame hr img input isindex link meta param")
      ''' <summary>
      ''' CloseTop ends these silently when their end tag is missing; any other element closed that
      ''' way is reported as an error.
      ''' </summary>
      Private Shared ReadOnly sOptionalEnd As HashSet(Of String) = Words("html head body p li dt dd option tr td th thead tbody tfoot colgroup")
      ''' <summary>Per element with an optional end tag, the start tags that end it.</summary>
      Private Shared ReadOnly sEndedBy As New Dictionary(Of String, HashSet(Of String)) From {
         {"p", Words("address blockquote center dir div dl fieldset form h1 h2 h3 h4 h5 h6 hr menu noframes ol p pre table ul li dt dd td th tr thead tbody tfoot caption")},
         {"li", Words("li")}, {"dt", Words("dt dd")}, {"dd", Words("dt dd")}, {"option", Words("option optgroup")},
         {"tr", Words("tr thead tbody tfoot")}, {"td", Words("td th tr thead tbody tfoot")}, {"th", Words("td th tr thead tbody tfoot")},
         {"thead", Words("thead tbody tfoot")}, {"tbody", Words("thead tbody tfoot")}, {"tfoot", Words("thead tbody tfoot")}, {"head", Words("body")}}
      Private Shared ReadOnly sKnownAttributes As HashSet(Of String) = Words("abbr accept accept-charset accesskey action align alink alt archive axis background bgcolor border cellpadding cellspacing char charoff charset checked cite class classid clear code codebase codetype color cols colspan compact content coords data datetime declare defer dir disabled enctype face for frame frameborder headers height href hreflang hspace http-equiv id ismap label lang language link longdesc marginheight marginwidth maxlength media method multiple name nohref noresize noshade nowrap object onblur onchange onclick ondblclick onfocus onkeydown onkeypress onkeyup onload onmousedown onmousemove onmouseout onmouseover onmouseup onreset onselect onsubmit onunload profile readonly rel rev rows rowspan rules scheme scope scrolling selected shape size span src standby start style summary tabindex target text title type usemap valign value valuetype version vlink vspace width")
      ''' <summary>
      ''' \G anchors the match at the index given to IsMatch, so only a whole entity starting at
      ''' that '&amp;' counts: "&amp;amp;" stays, while "&amp;nbsp" without its semicolon is
      ''' escaped.
      ''' </summary>
      Private Shared ReadOnly sEntity As New Text.RegularExpressions.Regex("\G&(#[0-9]+|#x[0-9a-f]+|[a-z][a-z0-9]*);", Text.RegularExpressions.RegexOptions.IgnoreCase)

      Private ReadOnly mConfig As Config
      Private ReadOnly mText As String
      Private mPos As Integer
      ''' <summary>
      ''' Offsets where each line starts, ascending from 0, so Report can find a position's line by
      ''' binary search.
      ''' </summary>
      Private ReadOnly mLineStarts As New List(Of Integer) From {0}
      ''' <summary>
      ''' The document's own root: it is never written itself, and its name "" matches no end tag
      ''' and no sEndedBy entry.
      ''' </summary>
      Private ReadOnly mDoc As New BISPNode("", Nothing, 0)
      ''' <summary>
      ''' The open elements, innermost last; the document root at index 0 is never popped, which is
      ''' why loops stop at a count of 1.
      ''' </summary>
      Private ReadOnly mStack As New List(Of BISPNode) From {mDoc}
      ''' <summary>
      ''' Keys of the form "KEY name", with the name lowercased, so ReportOnce warns once per key
      ''' and name.
      ''' </summary>
      Private ReadOnly mReported As New HashSet(Of String)

      ''' <summary>type ("error"/"warning"), line, column, key, text</summary>
      Public ReadOnly Messages As New List(Of Tuple(Of String, Integer, Integer, String, String))
      ''' <summary>
      ''' 0 when clean, raised to 1 by any reported error, set to 2 by Fatal.
      ''' </summary>
      Public Result As Integer

      Public Sub New(ByVal iConfig As Config, ByVal iText As String)
         mConfig = iConfig
         mText = iText
         For i As Integer = 0 To mText.Length - 1
            ' AndAlso binds before OrElse: an LF starts a line after it, and a CR does so only
            ' when no LF follows, so "a\r\nb" gets one start, at 3.
            If mText(i) = ControlChars.Lf OrElse mText(i) = ControlChars.Cr AndAlso (i + 1 = mText.Length OrElse mText(i + 1) <> ControlChars.Lf) Then mLineStarts.Add(i + 1)
         Next
      End Sub

      ''' <summary>The repaired text; empty when the result is 2.</summary>
      Public Function Parse() As String
         ' Fatal throws InvalidDataException to stop the run from any depth; it is caught here so
         ' the result is "", while Finally still sorts the messages gathered so far.
         Try
            While mPos < mText.Length
               Dim lLt As Integer = mText.IndexOf("<"c, mPos)
               If lLt < 0 Then lLt = mText.Length
               If lLt > mPos Then Top.Children.Add(New BISPNode(Nothing, Escape(mText.Substring(mPos, lLt - mPos), mPos, False), mPos))
               mPos = lLt
               If mPos < mText.Length Then ReadMarkup()
            End While
            ' Elements still open at the end are closed innermost first, so CloseTop reports each
            ' missing end tag and applies the empty-tag rule.
            While mStack.Count > 1
               CloseTop()
            End While
            CheckRoot()
            If mConfig.TidyMark Then AddMark()
         Catch ex As IO.InvalidDataException
            Return ""
         Finally
            ' Sorts by line, then column, because repairs such as CloseTop and CheckRoot report
            ' earlier positions after later ones.
            Messages.Sort(Function(a, b) If(a.Item2 <> b.Item2, a.Item2 - b.Item2, a.Item3 - b.Item3))
         End Try
         Dim lOut As New Text.StringBuilder
         For Each lNode As BISPNode In mDoc.Children
            lNode.WriteTo(lOut, mConfig.xHTML)
         Next
         Return lOut.ToString
      End Function

      Private ReadOnly Property Top() As BISPNode
         Get
            Return mStack(mStack.Count - 1)
         End Get
      End Property

      ''' <summary>
      ''' Chooses by what follows the '&lt;'; anything that is no tag, comment, CDATA, declaration
      ''' or processing instruction is fatal, such as "&lt; " or a '&lt;' at the very end.
      ''' </summary>
      Private Sub ReadMarkup()
         Dim lStart As Integer = mPos
         Dim lNext As Char = If(mPos + 1 < mText.Length, mText(mPos + 1), " "c)
         If Char.IsLetter(lNext) Then
            StartTag()
         ElseIf lNext = "/"c AndAlso mPos + 2 < mText.Length AndAlso Char.IsLetter(mText(mPos + 2)) Then
            EndTag()
         ElseIf At("<!--") Then
            ' The search for "-->" starts past "<!--", so "<!-->" does not end at its own dashes;
            ' the four opening and three closing characters are then cut off.
            Dim lBody As String = UpTo("-->", 4)
            lBody = lBody.Substring(4, lBody.Length - 7)
            If lBody.Contains("--") OrElse lBody.EndsWith("-") Then
               Report("error", lStart, "BAD_COMMENT", "'--' inside a comment is written as '- -'")
               ' A single Replace turns "---" into "- --", hence the loop; a trailing '-' gets a
               ' space so it cannot join the closing "--".
               Do While lBody.Contains("--")
                  lBody = lBody.Replace("--", "- -")
               Loop
               If lBody.EndsWith("-") Then lBody &= " "
            End If
            Top.Children.Add(New BISPNode(Nothing, "<!--" & lBody & "-->", lStart))
         ElseIf At("<![CDATA[") Then
            Top.Children.Add(New BISPNode(Nothing, UpTo("]]>", 9), lStart))
         ElseIf At("<!DOCTYPE") Then
            Dim lDocType As String = UpTo(">", 9)
            If mConfig.SAPDiscardDocTypeNodes Then Return
            ' Kept only while no element is open and the top level holds nothing but white space,
            ' comments, processing instructions or an earlier DOCTYPE.
            If mStack.Count > 1 OrElse mDoc.Children.Exists(AddressOf IsContent) Then
               Report("warning", lStart, "MISPLACED_DOCTYPE", "The DOCTYPE does not stand before the root element and is dropped")
            Else
               Top.Children.Add(New BISPNode(Nothing, lDocType, lStart))
            End If
         ElseIf At("<!") Then
            Report("error", lStart, "BAD_DECLARATION", "'&1' is not a known declaration and is dropped", UpTo(">", 2))
         ElseIf At("<?") Then
            Dim lBody As String = UpTo(">", 2)
            If mConfig.SAPDiscardPINode Then Return
            lBody = lBody.Substring(2, lBody.Length - 3).TrimEnd("?"c)
            Dim lTarget As String = lBody.Split(" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf)(0)
            ' The PI is dropped when its target is no name, holds a colon, or is "xml" after
            ' anything else; the document root alone on the stack makes the sum 1, so an xml
            ' declaration at the very start is kept.
            If Not Xml.XmlReader.IsName(lTarget) OrElse lTarget.Contains(":") OrElse lTarget.ToLowerInvariant = "xml" AndAlso mDoc.Children.Count + mStack.Count > 1 Then
               Report("warning", lStart, "BAD_PI", "The processing instruction '&1' is dropped", lBody)
            Else
               Top.Children.Add(New BISPNode(Nothing, "<?" & lBody & "?>", lStart))
            End If
         Else
            Fatal(mPos, "BAD_LT", "'<' does not start a tag (write &lt; for the character)")
         End If
      End Sub

      Private Sub StartTag()
         Dim lStart As Integer = mPos
         mPos += 1
         Dim lName As String = ReadName()
         ' XmlReader.IsName allows any number of colons, while IsQName allows one: "bi:item"
         ' passes and "bi:x:y" ends the run.
         If Not IsQName(lName) Then Fatal(lStart, "BAD_NAME", "'&1' is not a valid tag name", lName)
         Dim lLower As String = lName.ToLowerInvariant
         Dim lPrefixed As Boolean = lName.Contains(":")
         Dim lKnown As Boolean = Not lPrefixed AndAlso sKnownTags.Contains(lLower)
         Dim lCustom As Config.CustomTag = mConfig.CustomTags.Find(Function(t) t.Matches(lName))
         Dim lUnknown As Boolean = Not lKnown AndAlso lCustom Is Nothing
         ' A known tag is lowercased when FixKnownTagCasing is set; otherwise an unknown tag keeps
         ' its case only with KeepTagCasing, and a known or custom one only with RetainTagCasing.
         Dim lFix As Boolean = lKnown AndAlso mConfig.FixKnownTagCasing OrElse Not If(lUnknown, mConfig.KeepTagCasing, mConfig.RetainTagCasing)
         Dim lNode As New BISPNode(If(lFix, lLower, lName), Nothing, lStart)
         ' Attributes are read before the node is placed, so all its names are there for the
         ' checks below; the result is True for "<x >".
         Dim lSpaceGT As Boolean = ReadAttributes(lNode, lKnown, lUnknown)

         If lCustom IsNot Nothing AndAlso Not mConfig.SuppressKnownCustomTagWarning Then ReportOnce(lStart, "CUSTOM_TAG", "<&1> is a custom tag", lName)
         If lUnknown AndAlso Not (lPrefixed AndAlso mConfig.CheckPrefixTags) Then ReportOnce(lStart, "UNKNOWN_TAG", "<&1> is not a known tag", lName)
         If mConfig.CheckPrefixTags Then
            Dim lUsed As New List(Of String) From {lNode.Name}
            lUsed.AddRange(lNode.Attrs.ConvertAll(Function(a) a.Key))
            For Each lQName As String In lUsed
               Dim lPrefix As String = lQName.Split(":"c)(0).ToLowerInvariant
               ' Names without a colon are skipped, and xmlns and xml need no declaration; any
               ' other prefix needs an xmlns:prefix attribute, compared without case, on this tag
               ' or an open ancestor.
               If lQName.Contains(":") AndAlso lPrefix <> "xmlns" AndAlso lPrefix <> "xml" AndAlso Not Declares(lNode, lPrefix) AndAlso Not mStack.Exists(Function(n) Declares(n, lPrefix)) Then
                  ReportOnce(lStart, "UNDECLARED_PREFIX", "The prefix of '&1' is not declared", lQName)
               End If
            Next
         End If

         Dim lEnds As HashSet(Of String) = Nothing
         ' Known start tags end the elements HTML ends implicitly: "<tr><td>x<tr>" closes the td,
         ' then the tr, so the new tr becomes a sibling.
         While lKnown AndAlso sEndedBy.TryGetValue(Top.Name.ToLowerInvariant, lEnds) AndAlso lEnds.Contains(lLower)
            CloseTop()
         End While
         lNode.IsVoid = lKnown AndAlso sVoidTags.Contains(lLower)
         ' Empty when written "/>", when void, or when a space stands before '>' and the config
         ' takes that as empty for every tag or only for prefixed ones.
         lNode.IsEmpty = lNode.IsEmpty OrElse lNode.IsVoid OrElse lSpaceGT AndAlso (mConfig.SpaceGTIndicatesEmpty OrElse lPrefixed AndAlso mConfig.SpaceGTIndicatesEmptyForNS)
         lNode.MayBeEmpty = lCustom IsNot Nothing AndAlso lCustom.Type = TagTypes.empty
         Top.Children.Add(lNode)
         If lNode.IsEmpty Then Return
         mStack.Add(lNode)
         If lKnown AndAlso (lLower = "script" OrElse lLower = "style") Then
            ' Script and style bodies are not parsed for tags: everything up to the next end tag
            ' of that name, in any case, becomes one text node, escaped unless it holds CDATA. The
            ' cursor stays on "</" for EndTag.
            Dim lEnd As Integer = mText.IndexOf("</" & lLower, mPos, StringComparison.OrdinalIgnoreCase)
            If lEnd < 0 Then Fatal(lStart, "UNTERMINATED", "'&1' is not terminated", "<" & lName)
            Dim lBody As String = mText.Substring(mPos, lEnd - mPos)
            If lBody <> "" Then lNode.Children.Add(New BISPNode(Nothing, If(lBody.Contains("<![CDATA["), lBody, Escape(lBody, mPos, False)), mPos))
            mPos = lEnd
         End If
      End Sub

      ''' <summary>Reads the attributes up to the end of the start tag; True if a space stands before its "&gt;".</summary>
      Private Function ReadAttributes(ByVal iNode As BISPNode, ByVal iKnown As Boolean, ByVal iUnknown As Boolean) As Boolean
         ' Names are compared without case, so "ID" after "id" is a repeat and the first one is
         ' kept.
         Dim lSeen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
         Do
            Dim lSpace As Boolean = SkipSpace()
            If mPos >= mText.Length Then Fatal(iNode.Pos, "UNTERMINATED", "'&1' is not terminated", "<" & iNode.Name)
            Dim lChar As Char = mText(mPos)
            If lChar = ">"c Then
               mPos += 1
               Return lSpace
            ElseIf At("/>") Then
               iNode.IsEmpty = True
               mPos += 2
               Return False
            ElseIf lChar = "<"c Then
               Report("error", mPos, "MISSING_GT", "'>' is missing at the end of <&1>", iNode.Name)
               Return False
            End If
            Dim lAttrPos As Integer = mPos
            Dim lName As String = ReadName()
            If lName = "" Then
               ' The cursor is on '/', '=' or a quote: a single '/' or '=' is skipped, while a
               ' quoted run is read whole and named in the message.
               Report("error", mPos, "BAD_ATTRIBUTE", "'&1' in <&2> is dropped", If(lChar = "/"c OrElse lChar = "="c, lChar, ReadQuoted()), iNode.Name)
               If lChar = "/"c OrElse lChar = "="c Then mPos += 1
               Continue Do
            End If
            Dim lValue As String = Nothing
            Dim lAfterName As Integer = mPos
            SkipSpace()
            If mPos < mText.Length AndAlso mText(mPos) = "="c Then
               mPos += 1
               SkipSpace()
               Dim lValuePos As Integer = mPos
               If mPos < mText.Length AndAlso (mText(mPos) = """"c OrElse mText(mPos) = "'"c) Then
                  lValuePos += 1
                  lValue = ReadQuoted()
               Else
                  While mPos < mText.Length AndAlso Not Char.IsWhiteSpace(mText(mPos)) AndAlso mText(mPos) <> ">"c AndAlso mText(mPos) <> "<"c
                     mPos += 1
                  End While
                  lValue = mText.Substring(lValuePos, mPos - lValuePos)
               End If
               ' Attribute mode also turns '"' into &quot;, since WriteTo always writes double
               ' quotes; lValuePos lies past any opening quote, so warnings point inside the
               ' value.
               lValue = Escape(lValue, lValuePos, True)
            Else
               ' Without '=', the skipped white space is given back so the next pass sees it; in
               ' "<td nowrap >" that space makes the result True.
               mPos = lAfterName
            End If
            Dim lLower As String = lName.ToLowerInvariant
            If Not IsQName(lName) Then
               Report("error", lAttrPos, "BAD_ATTRIBUTE", "'&1' in <&2> is dropped", lName, iNode.Name)
            ElseIf Not lSeen.Add(lName) Then
               Report("error", lAttrPos, "DUPLICATE_ATTRIBUTE", "'&1' is given twice in <&2>; the second one is dropped", lName, iNode.Name)
            Else
               ' The same casing rule as for tags, except that a known attribute is lowercased
               ' only on a known tag.
               Dim lFix As Boolean = iKnown AndAlso mConfig.FixKnownAttributeCasing AndAlso sKnownAttributes.Contains(lLower) OrElse Not If(iUnknown, mConfig.KeepAttributeCasing, mConfig.RetainAttributeCasing)
               iNode.Attrs.Add(New KeyValuePair(Of String, String)(If(lFix, lLower, lName), lValue))
            End If
         Loop
      End Function

      Private Sub EndTag()
         Dim lStart As Integer = mPos
         mPos += 2
         Dim lName As String = ReadName()
         ' After the name, '>' is consumed, '<' is left for the main loop, and anything else is
         ' dropped up to and including the next '>'.
         SkipSpace()
         If mPos >= mText.Length Then Fatal(lStart, "UNTERMINATED", "'&1' is not terminated", "</" & lName)
         If mText(mPos) = "<"c Then
            Report("error", mPos, "MISSING_GT", "'>' is missing at the end of </&1>", lName)
         ElseIf mText(mPos) <> ">"c Then
            Report("error", mPos, "BAD_ENDTAG", "'&1' in </&2> is dropped", UpTo(">", 0).TrimEnd(">"c), lName)
         Else
            mPos += 1
         End If
         ' The innermost open element of that name, matched without case, is found; those inside
         ' it are closed with a report first, so in "<b><i>x</b>" the i is reported. The document
         ' root at index 0 is never matched.
         For i As Integer = mStack.Count - 1 To 1 Step -1
            If mStack(i).IsNamed(lName) Then
               While mStack.Count - 1 > i
                  CloseTop()
               End While
               mStack.RemoveAt(i)
               Return
            End If
         Next
         If sVoidTags.Contains(lName.ToLowerInvariant) Then
            ' The end tag of a void element is dropped, with no warning right after its own start
            ' tag, as in "<br></br>".
            If Top.Children.Count = 0 OrElse Not Top.Children(Top.Children.Count - 1).IsNamed(lName) Then
               Report("warning", lStart, "VOID_ENDTAG", "</&1> is dropped: <&1> has no end tag", lName)
            End If
         Else
            Report("error", lStart, "STRAY_ENDTAG", "</&1> has no start tag and is dropped", lName)
         End If
      End Sub

      ''' <summary>Ends the innermost open element whose end tag is missing.</summary>
      Private Sub CloseTop()
         Dim lNode As BISPNode = Top
         mStack.RemoveAt(mStack.Count - 1)
         ' A custom tag of type empty left open becomes empty and its children move to follow it
         ' in its parent, so "<bi:x>text" gives "<bi:x />text".
         If lNode.MayBeEmpty Then
            Report("warning", lNode.Pos, "EMPTY_TAG", "<&1> has no end tag and is taken as empty", lNode.Name)
            Top.Children.InsertRange(Top.Children.IndexOf(lNode) + 1, lNode.Children)
            lNode.Children.Clear()
            lNode.IsEmpty = True
         ElseIf Not sOptionalEnd.Contains(lNode.Name.ToLowerInvariant) Then
            Report("error", lNode.Pos, "MISSING_ENDTAG", "<&1> is not closed; </&1> is added", lNode.Name)
         End If
      End Sub

      ''' <summary>
      ''' The document must have one root element. Content after it moves into its body; content
      ''' before it, or after a root without a body, cannot be placed.
      ''' </summary>
      Private Sub CheckRoot()
         Dim lNodes As List(Of BISPNode) = mDoc.Children
         ' The first element at the top level is the root; comments, processing instructions, a
         ' DOCTYPE and white space may stand around it.
         Dim lRoot As Integer = lNodes.FindIndex(Function(n) n.Name IsNot Nothing)
         If lRoot < 0 Then Fatal(mText.Length, "NO_ROOT", "The text holds no element")
         Dim lFirst As Integer = lNodes.FindIndex(AddressOf IsContent)
         ' The root is content itself, so the first content lies before it only when text or CDATA
         ' precedes the root.
         If lFirst < lRoot Then Fatal(lNodes(lFirst).Pos, "TEXT_BEFORE_ROOT", "Text stands before the root element <&1>", lNodes(lRoot).Name)
         Dim lAfter As Integer = lNodes.FindIndex(lRoot + 1, AddressOf IsContent)
         If lAfter < 0 Then Return
         Dim lBody As BISPNode = lNodes(lRoot).Find("body")
         If lBody Is Nothing Then Fatal(lNodes(lAfter).Pos, "MULTIPLE_ROOTS", "Content stands after the end of the root element <&1>", lNodes(lRoot).Name)
         Report("error", lNodes(lAfter).Pos, "AFTER_ROOT", "Content after the end of <&1> is moved into <&2>", lNodes(lRoot).Name, lBody.Name)
         ' Every top-level node after the root, white space and comments included, moves in order
         ' into the first body in the root's subtree, which is then written with its end tag.
         lBody.Children.AddRange(lNodes.GetRange(lRoot + 1, lNodes.Count - lRoot - 1))
         lNodes.RemoveRange(lRoot + 1, lNodes.Count - lRoot - 1)
         lBody.IsEmpty = False
      End Sub

      Private Sub AddMark()
         Dim lHead As BISPNode = mDoc.Find("head")
         If lHead Is Nothing Then Return
         Dim lMeta As New BISPNode("meta", Nothing, 0) With {.IsEmpty = True, .IsVoid = True}
         lMeta.Attrs.Add(New KeyValuePair(Of String, String)("name", "generator"))
         lMeta.Attrs.Add(New KeyValuePair(Of String, String)("content", "BISPParse"))
         lHead.Children.Insert(0, lMeta)
         lHead.IsEmpty = False
      End Sub

      ''' <summary>An element, or text that is not only white space.</summary>
      Private Shared Function IsContent(ByVal iNode As BISPNode) As Boolean
         ' An element counts, and so does text or CDATA that is not only white space; comments,
         ' processing instructions and a DOCTYPE do not.
         Return iNode.Name IsNot Nothing OrElse (Not iNode.Raw.StartsWith("<") OrElse iNode.Raw.StartsWith("<![CDATA[")) AndAlso iNode.Raw.Trim <> ""
      End Function

      ''' <summary>Text or an attribute value as XML: a bare "&amp;" and "&lt;" are escaped (entities stay as written).</summary>
      Private Function Escape(ByVal iText As String, ByVal iPos As Integer, ByVal iAttribute As Boolean) As String
         Dim lOut As New Text.StringBuilder
         ' One warning per kind for each call: "a & b & c" is warned at the first '&' only, though
         ' both are escaped.
         Dim lAmp As Boolean, lLt As Boolean
         For i As Integer = 0 To iText.Length - 1
            Dim lChar As Char = iText(i)
            If lChar = "&"c AndAlso Not sEntity.IsMatch(iText, i) Then
               If Not lAmp Then Report("warning", iPos + i, "UNESCAPED_AMP", "'&' is written as '&amp;'")
               lAmp = True
               lOut.Append("&amp;")
            ElseIf lChar = "<"c Then
               If Not lLt Then Report("warning", iPos + i, "UNESCAPED_LT", "'<' is written as '&lt;'")
               lLt = True
               lOut.Append("&lt;")
            ElseIf lChar = """"c AndAlso iAttribute Then
               lOut.Append("&quot;")
            Else
               lOut.Append(lChar)
            End If
         Next
         Return lOut.ToString
      End Function

      Private Function At(ByVal iWhat As String) As Boolean
         Return String.Compare(mText, mPos, iWhat, 0, iWhat.Length, StringComparison.OrdinalIgnoreCase) = 0
      End Function

      ''' <summary>The text from here to the end of the next iEnd (searched from iSkip on); moves past it.</summary>
      Private Function UpTo(ByVal iEnd As String, ByVal iSkip As Integer) As String
         ' The start of the search is clamped to the text's length so a skip past the end cannot
         ' throw; a missing iEnd is fatal.
         Dim lEnd As Integer = mText.IndexOf(iEnd, Math.Min(mPos + iSkip, mText.Length), StringComparison.Ordinal)
         If lEnd < 0 Then Fatal(mPos, "UNTERMINATED", "'&1' is not terminated", mText.Substring(mPos, Math.Min(20, mText.Length - mPos)))
         Dim lStart As Integer = mPos
         mPos = lEnd + iEnd.Length
         Return mText.Substring(lStart, mPos - lStart)
      End Function

      Private Function ReadName() As String
         Dim lStart As Integer = mPos
         While mPos < mText.Length AndAlso Not Char.IsWhiteSpace(mText(mPos)) AndAlso "/>=<""'".IndexOf(mText(mPos)) < 0
            mPos += 1
         End While
         Return mText.Substring(lStart, mPos - lStart)
      End Function

      Private Function ReadQuoted() As String
         ' The cursor must be on the opening quote; the value runs to the next identical quote,
         ' with no escapes, and the cursor ends past it.
         Dim lEnd As Integer = mText.IndexOf(mText(mPos), mPos + 1)
         If lEnd < 0 Then Fatal(mPos, "UNTERMINATED", "'&1' is not terminated", mText.Substring(mPos, Math.Min(20, mText.Length - mPos)))
         Dim lValue As String = mText.Substring(mPos + 1, lEnd - mPos - 1)
         mPos = lEnd + 1
         Return lValue
      End Function

      Private Function SkipSpace() As Boolean
         Dim lStart As Integer = mPos
         While mPos < mText.Length AndAlso Char.IsWhiteSpace(mText(mPos))
            mPos += 1
         End While
         Return mPos > lStart
      End Function

      Private Shared Function Declares(ByVal iNode As BISPNode, ByVal iPrefix As String) As Boolean
         Return iNode.Attrs.Exists(Function(a) String.Equals(a.Key, "xmlns:" & iPrefix, StringComparison.OrdinalIgnoreCase))
      End Function

      Private Shared Function IsQName(ByVal iName As String) As Boolean
         Return Xml.XmlReader.IsName(iName) AndAlso iName.Split(":"c).Length <= 2 AndAlso Not iName.StartsWith(":") AndAlso Not iName.EndsWith(":")
      End Function

      Private Shared Function Words(ByVal iList As String) As HashSet(Of String)
         Return New HashSet(Of String)(iList.Split(" "c))
      End Function

      Private Sub ReportOnce(ByVal iPos As Integer, ByVal iKey As String, ByVal iDefault As String, ByVal iName As String)
         If mReported.Add(iKey & " " & iName.ToLowerInvariant) Then Report("warning", iPos, iKey, iDefault, iName)
      End Sub

      Private Sub Report(ByVal iType As String, ByVal iPos As Integer, ByVal iKey As String, ByVal iDefault As String, ByVal ParamArray iArgs() As String)
         ' Placeholders are replaced from the highest number down, so "&1" cannot consume the
         ' start of "&10".
         Dim lText As String = If(mConfig.mDelegGetText Is Nothing, iDefault, mConfig.mDelegGetText("BISPPARSE", iKey, iDefault))
         For i As Integer = iArgs.Length To 1 Step -1
            lText = lText.Replace("&" & i, iArgs(i - 1))
         Next
         Dim lLine As Integer = mLineStarts.BinarySearch(iPos)
         If lLine < 0 Then lLine = (Not lLine) - 1
         Messages.Add(Tuple.Create(iType, lLine + 1, iPos - mLineStarts(lLine) + 1, iKey, lText))
         If iType = "error" Then Result = Math.Max(Result, 1)
      End Sub

      Private Sub Fatal(ByVal iPos As Integer, ByVal iKey As String, ByVal iDefault As String, ByVal ParamArray iArgs() As String)
         Report("error", iPos, iKey, iDefault, iArgs)
         Result = 2
         ' Code after a Fatal call never runs: the exception unwinds to Parse, which returns "".
         Throw New IO.InvalidDataException(iKey)
      End Sub

   End Class

End Namespace
