''' <summary>
''' The edit engine. A handler sets ActionName (and the state below) and calls
''' Process_ActionName: either before the change, and the engine makes the edit as one
''' replacement of a selected span (one step of the box's own Undo history), or after the box
''' changed its text (TextChanged), and the engine only follows up: Enter's indent, and the
''' shift of bookmarks and change bars below an edit that added or removed lines.
''' </summary>
Module RTBox_TextChanged

    ' True while Process_ActionName runs: TextChanged does not start it again and Paste waits.
    Friend Process_ActionName_in_Process As Boolean = False
    ' True while the engine rewrites text: SelectionChanged then only updates the counts.
    Friend Text_Changing As Boolean = False

    ' Text a Paste action puts in place of the selection (line ends already LF only).
    Friend Paste_str As String = ""
    ' The selection when the key was pressed or the menu item chosen.
    Friend Selected_Text_KeyDown As String = ""
    ' Line feeds removed by Backspace, Delete or Cut.
    Friend Line_delta_Keydown As Integer = 0

    ' Caret before the edit: bookmarks and change bars below its line follow an edit.
    Friend SelectionStart_init_Bmk As Integer = 0
    ' 1-based caret line at KeyDown / MouseDown.
    Friend Line_Number_init_Bmk As Integer = 0
    Friend SelectionStart_initial As Integer = 0
    ' Start of the match a Replace rewrites.
    Friend Sel_Start_init_Replace As Integer = 0

    ' A mouse move of text: line count of the selection and its 1-based line (MouseDown), the drop
    ' point and its 1-based line (DragDrop).
    Friend SelectedText_Line_count_init As Integer = 0
    Friend Line_Num_init_Bmk_From As Integer = 0
    Friend Sel_Start_init_Bmk_To As Integer = 0
    Friend Line_Num_init_Bmk_To As Integer = 0

    ' Enter: start of the caret line, and its leading blanks when auto-indent is on.
    Friend First_char_inx_initial As Integer = 0
    Friend Leading_Whitespace As String = ""

    Friend Sub Process_ActionName()
        If Process_ActionName_in_Process Then Exit Sub
        Process_ActionName_in_Process = True
        Try
            Select Case ActionName
                Case Action.Typing, Action.Enter, Action.DeleteToWordStart, Action.Cut, Action.Move
                    ' The box already changed the text.
                    Follow_Text_Change()
                Case Action.UnDo, Action.ReDo
                    ' Undo and Redo shift bookmarks themselves.
                    Undo_Redo(ActionName = Action.UnDo)
                Case Action.None, Action.Replace_text_All
                    ' Replace All has written its block already.
                Case Else
                    Make_Edit()
            End Select
            Record_Edit()
        Finally
            ' A click leaves Move and an arrow key Typing with no text change: reset, so a later
            ' programmatic edit does not replay them.
            ActionName = Action.None
            SubActionName = SubAction.None
            Text_Changing = False
            Process_ActionName_in_Process = False
        End Try
    End Sub

    ''' <summary>
    ''' After the box's own change: Enter's indent, bookmarks and bars for added or removed lines,
    ''' and the move of a dragged block.
    ''' </summary>
    Private Sub Follow_Text_Change()
        With frmPgmEditWindow
            Dim d As Integer = 0
            Select Case ActionName
                Case Action.Typing
                    If SubActionName = SubAction.Backspace OrElse SubActionName = SubAction.Delete Then
                        d = -Line_delta_Keydown
                    ElseIf Selected_Text_KeyDown <> "" Then
                        ' a character typed over a selection
                        d = -Count_LF(Selected_Text_KeyDown)
                    End If
                Case Action.Enter
                    ' The box put in the line feed; the indent follows it as a second step.
                    If Leading_Whitespace <> "" Then
                        Text_Changing = True
                        .Current_rtb.SelectedText = Leading_Whitespace
                        Text_Changing = False
                    End If
                    d = 1 - Count_LF(Selected_Text_KeyDown)
                Case Action.DeleteToWordStart
                    If Selected_Text_KeyDown <> "" Then
                        d = -Count_LF(Selected_Text_KeyDown)
                    Else
                        d = .Current_rtb.GetLineFromCharIndex(.Current_rtb.SelectionStart) + 1 - Line_Number_init_Bmk
                    End If
                Case Action.Cut
                    d = -Line_delta_Keydown
                Case Action.Move
                    ' Only a text drop sets the target line.
                    If Line_Num_init_Bmk_To > 0 Then
                        Adjust_LineChange_Bars_Move()
                        Adjust_Bookmark_Line_Move()
                        Line_Num_init_Bmk_To = 0
                    End If
            End Select
            If Add_Color_to_Rtf AndAlso ActionName = Action.Typing Then Color_Caret_Line(0)
            If Add_Color_to_Rtf AndAlso ActionName = Action.Enter Then Color_Caret_Line(1)
            If d <> 0 Then
                ' The changed span starts at the caret before or after the change, whichever is
                ' first (Backspace joins at the caret after it).
                SelectionStart_init_Bmk = Math.Min(SelectionStart_init_Bmk, .Current_rtb.SelectionStart)
                Adjust_Bookmark_Line(d)
                Adjust_LineChange_Bars(d)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Edits made here: each one replaces one span of the current box, so one Undo takes it back.
    ''' </summary>
    Private Sub Make_Edit()
        With frmPgmEditWindow
            Dim rtb As RichTextBox = .Current_rtb
            If rtb.ReadOnly OrElse MM_Mode(tab_num_sel) Then Exit Sub

            Dim sel_start As Integer = rtb.SelectionStart
            ' (Mono counts each line feed of a selection twice in SelectionLength.)
            Dim sel_len As Integer = Len(rtb.SelectedText)
            Dim d As Integer = 0          ' lines added (removed if negative)
            Dim new_text As String
            Text_Changing = True

            Select Case ActionName
                Case Action.Paste
                    d = Count_LF(Paste_str) - Count_LF(rtb.SelectedText)
                    Replace_Span(sel_start, sel_len, Paste_str)
                    rtb.Select(sel_start + Len(Paste_str), 0)
                    rtb.ScrollToCaret()

                Case Action.Replace_text
                    new_text = Search_Common.RE_Replace_str
                    d = Count_LF(new_text) - Count_LF(rtb.SelectedText)
                    Replace_Span(sel_start, sel_len, new_text)
                    ' The next Find computes its start from here.
                    rtb.Select(Sel_Start_init_Replace, 0)

                Case Action.LowerCase, Action.UpperCase, Action.ProperCase, Action.InvertCase
                    If sel_len > 0 Then
                        Dim old_text As String = rtb.SelectedText
                        Select Case ActionName
                            Case Action.LowerCase
                                new_text = LCase(old_text)
                            Case Action.UpperCase
                                new_text = UCase(old_text)
                            Case Action.ProperCase
                                new_text = StrConv(old_text, VbStrConv.ProperCase)
                            Case Else
                                new_text = Invert_Case(old_text)
                        End Select
                        If new_text <> old_text Then Replace_Span(sel_start, sel_len, new_text)
                        rtb.Select(sel_start, Len(new_text))
                    End If

                Case Action.DeleteToWordEnd
                    Dim text As String = rtb.Text
                    Dim delims As String = Lang_Info_Array(CL_inx).Delim_list
                    Dim i As Integer = sel_start
                    ' The character at the caret goes unless it is the line feed; then up to the
                    ' next delimiter.
                    If i < text.Length AndAlso text(i) <> ControlChars.Lf Then
                        i += 1
                        Do While i < text.Length AndAlso InStr(delims, text(i)) = 0
                            i += 1
                        Loop
                    End If
                    If i > sel_start Then Replace_Span(sel_start, i - sel_start, "")
                    rtb.Select(sel_start, 0)

                Case Action.DeleteToLineEnd
                    Dim line_end As Integer = Line_End_inx(rtb.Text, sel_start)
                    If line_end > sel_start Then Replace_Span(sel_start, line_end - sel_start, "")
                    rtb.Select(sel_start, 0)

                Case Action.DeleteLine
                    Dim text As String = rtb.Text
                    Dim line_start As Integer = Line_Start_inx(text, sel_start)
                    Dim line_end As Integer = Line_End_inx(text, sel_start)
                    If line_end < text.Length Then
                        ' the line and its line feed
                        Replace_Span(line_start, line_end - line_start + 1, "")
                        d = -1
                    ElseIf line_end > line_start Then
                        ' last line without a line feed: its text only
                        Replace_Span(line_start, line_end - line_start, "")
                    End If
                    rtb.Select(line_start, 0)
                    SelectionStart_init_Bmk = line_start

                Case Action.Transpose
                    Dim text As String = rtb.Text
                    If sel_start + 2 <= text.Length Then
                        Dim c1 As Char = text(sel_start)
                        Dim c2 As Char = text(sel_start + 1)
                        If c1 <> ControlChars.Lf AndAlso c2 <> ControlChars.Lf Then
                            Replace_Span(sel_start, 2, c2 & c1)
                        End If
                    End If
                    rtb.Select(sel_start, 0)

                Case Action.WordWrap
                    Dim span_start As Integer = sel_start
                    Dim span_len As Integer = sel_len
                    Dim old_text As String
                    If sel_len > 0 Then
                        old_text = Selected_Text_KeyDown
                    Else
                        ' no selection: the caret line
                        Dim text As String = rtb.Text
                        span_start = Line_Start_inx(text, sel_start)
                        span_len = Line_End_inx(text, sel_start) - span_start
                        old_text = text.Substring(span_start, span_len)
                    End If
                    new_text = Wrap_Text(old_text, CInt(Str_Config(19)), CInt(Str_Config(22)))
                    d = Count_LF(new_text) - Count_LF(old_text)
                    Replace_Span(span_start, span_len, new_text)
                    rtb.Select(span_start, Len(new_text))

                Case Action.TabRight
                    Dim text As String = rtb.Text
                    If InStr(rtb.SelectedText, vbLf) = 0 Then
                        ' At the caret (over a one-line selection): a tab, or spaces to the next stop.
                        Dim line_start As Integer = Line_Start_inx(text, sel_start)
                        Dim col As Integer = Column_of(text.Substring(line_start, sel_start - line_start))
                        Dim tab_str As String = vbTab
                        If TabExpand Then tab_str = Space(TabSize - (col - 1) Mod TabSize)
                        Replace_Span(sel_start, sel_len, tab_str)
                        rtb.Select(sel_start + Len(tab_str), 0)
                    Else
                        Dim tab_str As String = vbTab
                        If TabExpand Then tab_str = Space(TabSize)
                        Rewrite_Selected_Lines(text, sel_start, sel_len, "TabRight", tab_str)
                    End If

                Case Action.TabLeft
                    Dim text As String = rtb.Text
                    If sel_len = 0 Then
                        Dim line_start As Integer = Line_Start_inx(text, sel_start)
                        Dim line As String = text.Substring(line_start, Line_End_inx(text, sel_start) - line_start)
                        Dim removed As Integer = 0
                        Dim new_line As String = Line_Tab_Left(line, removed)
                        If removed > 0 Then
                            ' The blanks removed end just before the line's first other character.
                            Dim first_other As Integer = line_start + Len(line) - Len(LTrim_Blanks(line))
                            Replace_Span(line_start, Len(line), new_line)
                            Dim caret As Integer = sel_start
                            If caret >= first_other Then
                                caret -= removed
                            ElseIf caret > first_other - removed Then
                                caret = first_other - removed
                            End If
                            rtb.Select(caret, 0)
                        End If
                    Else
                        Rewrite_Selected_Lines(text, sel_start, sel_len, "TabLeft", "")
                    End If

                Case Action.Comment
                    Rewrite_Selected_Lines(rtb.Text, sel_start, sel_len, "Comment", "")

            End Select

            If d <> 0 Then
                Adjust_Bookmark_Line(d)
                Adjust_LineChange_Bars(d)
            End If
            Text_Changing = False
            .Current_rtb_SelectionChanged(frmPgmEditWindow, EventArgs.Empty)
            StatusBar_Update_Request = True
        End With
    End Sub

    ''' <summary>
    ''' Replaces length chars at start by new_text as one replacement: coloured when the language
    ''' is coloured, highlighted when Highlight is on, else plain. The change bar goes on start's
    ''' line.
    ''' </summary>
    Private Sub Replace_Span(ByVal start As Integer, ByVal length As Integer, ByVal new_text As String)
        SelectionStart_init_Bmk = start
        If new_text <> "" AndAlso Add_Color_to_Rtf Then
            Process_Color(new_text, start, length)
        ElseIf new_text <> "" AndAlso Highlight_Active(tab_num_sel) Then
            Process_Mono_HL(new_text, start, length)
        Else
            With frmPgmEditWindow.Current_rtb
                .SelectionStart = start
                .SelectionLength = length
                .SelectedText = new_text
            End With
        End If
    End Sub

    ''' <summary>
    ''' Comment, TabRight or TabLeft on every line the selection touches (a selection ending just
    ''' after a line feed does not take in the next line); the lines are selected afterwards.
    ''' </summary>
    Private Sub Rewrite_Selected_Lines(ByVal text As String, ByVal sel_start As Integer, ByVal sel_len As Integer, _
                                       ByVal how As String, ByVal tab_str As String)
        Dim last_char As Integer = sel_start
        If sel_len > 0 Then last_char = sel_start + sel_len - 1
        Dim block_start As Integer = Line_Start_inx(text, sel_start)
        Dim block_len As Integer = Line_End_inx(text, last_char) - block_start
        Dim lines() As String = Split(text.Substring(block_start, block_len), vbLf)
        Dim i As Integer
        Select Case how
            Case "TabRight"
                For i = 0 To UBound(lines)
                    lines(i) = tab_str & lines(i)
                Next
            Case "TabLeft"
                For i = 0 To UBound(lines)
                    lines(i) = Line_Tab_Left(lines(i), 0)
                Next
            Case "Comment"
                If Not Comment_Lines(lines) Then Exit Sub
        End Select
        Dim new_block As String = Join(lines, vbLf)
        With frmPgmEditWindow.Current_rtb
            If new_block <> text.Substring(block_start, block_len) Then Replace_Span(block_start, block_len, new_block)
            .Select(block_start, Len(new_block))
        End With
    End Sub

    ''' <summary>
    ''' Comments the lines with the language's end-of-line marker at each line start (a word
    ''' marker such as "Rem" takes a space), or wraps each in the block comment marks where the
    ''' language has no end-of-line marker. Uncomments instead when the first line is commented.
    ''' False when the language has no comment marks.
    ''' </summary>
    Private Function Comment_Lines(ByVal lines() As String) As Boolean
        Dim lr As LanguageRecord = Lang_Info_Array(CL_inx)
        Dim cmp As CompareMethod = CompareMethod.Text
        If lr.CaseSensitive Then cmp = CompareMethod.Binary
        Dim mark As String = lr.EolComment1
        If mark = "" Then mark = lr.EolComment2
        Dim i As Integer
        If mark <> "" Then
            If Char.IsLetter(mark(0)) Then mark &= " "
            Dim uncomment As Boolean = (StrComp(Left(lines(0), Len(mark)), mark, cmp) = 0)
            For i = 0 To UBound(lines)
                If Not uncomment Then
                    lines(i) = mark & lines(i)
                ElseIf StrComp(Left(lines(i), Len(mark)), mark, cmp) = 0 Then
                    lines(i) = Mid(lines(i), Len(mark) + 1)
                End If
            Next
        ElseIf lr.BlockCommentStart <> "" Then
            Dim b_start As String = lr.BlockCommentStart
            Dim b_end As String = lr.BlockCommentEnd
            Dim uncomment As Boolean = Is_Block_Commented(lines(0), b_start, b_end)
            For i = 0 To UBound(lines)
                If Not uncomment Then
                    lines(i) = b_start & lines(i) & b_end
                ElseIf Is_Block_Commented(lines(i), b_start, b_end) Then
                    lines(i) = Mid(lines(i), Len(b_start) + 1, Len(lines(i)) - Len(b_start) - Len(b_end))
                End If
            Next
        Else
            Return False
        End If
        Return True
    End Function

    Private Function Is_Block_Commented(ByVal line As String, ByVal b_start As String, ByVal b_end As String) As Boolean
        Return Len(line) >= Len(b_start) + Len(b_end) AndAlso Left(line, Len(b_start)) = b_start AndAlso Right(line, Len(b_end)) = b_end
    End Function

    ''' <summary>
    ''' One indent off a line: the blanks before its first other character back to the previous
    ''' tab stop.
    ''' </summary>
    Private Function Line_Tab_Left(ByVal line As String, ByRef removed As Integer) As String
        removed = 0
        Dim first_other As Integer = Len(line) - Len(LTrim_Blanks(line)) + 1
        If first_other = 1 Then Return line
        Return TabTextLeft(line, first_other, removed)
    End Function

    ''' <summary>
    ''' line less the blanks (spaces and tabs) just left of character number col (1-based) back to
    ''' the tab stop before col's column. removed gets their count and col the character's new
    ''' number.
    ''' </summary>
    Friend Function TabTextLeft(ByVal line As String, ByRef col As Integer, ByRef removed As Integer) As String
        removed = 0
        ' column of each character up to col, tabs expanded
        Dim cols(col) As Integer
        Dim c As Integer = 1
        Dim k As Integer
        For k = 1 To col
            cols(k) = c
            If Mid(line, k, 1) = vbTab Then
                c += TabSize - (c - 1) Mod TabSize
            Else
                c += 1
            End If
        Next
        If cols(col) <= 1 Then Return line
        Dim prev_stop As Integer = ((cols(col) - 2) \ TabSize) * TabSize + 1
        k = col - 1
        Do While k >= 1
            Dim ch As String = Mid(line, k, 1)
            If (ch = " " OrElse ch = vbTab) AndAlso cols(k) >= prev_stop Then
                removed += 1
                k -= 1
            Else
                Exit Do
            End If
        Loop
        Dim new_line As String = Left(line, k) & Mid(line, col)
        col -= removed
        Return new_line
    End Function

    ''' <summary>
    ''' Refills text between the left margin column (>= 1) and the right margin column; blank lines
    ''' part paragraphs and stay, a final line feed stays.
    ''' </summary>
    Private Function Wrap_Text(ByVal text As String, ByVal left_margin As Integer, ByVal right_margin As Integer) As String
        Dim trailing_lf As String = ""
        If Right(text, 1) = vbLf Then
            trailing_lf = vbLf
            text = Left(text, Len(text) - 1)
        End If
        Dim indent As String = Space(left_margin - 1)
        Dim result As New List(Of String)
        Dim current As String = ""
        For Each line As String In Split(text, vbLf)
            Dim words() As String = line.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length = 0 Then
                If current <> "" Then result.Add(current)
                current = ""
                result.Add("")
            End If
            For Each word As String In words
                If current = "" Then
                    current = indent & word
                ElseIf Len(current) + 1 + Len(word) <= right_margin Then
                    current &= " " & word
                Else
                    result.Add(current)
                    current = indent & word
                End If
            Next
        Next
        If current <> "" Then result.Add(current)
        Return Join(result.ToArray, vbLf) & trailing_lf
    End Function

    Private Function Invert_Case(ByVal text As String) As String
        Dim chars() As Char = text.ToCharArray
        For i As Integer = 0 To chars.Length - 1
            If Char.IsUpper(chars(i)) Then
                chars(i) = Char.ToLower(chars(i))
            ElseIf Char.IsLower(chars(i)) Then
                chars(i) = Char.ToUpper(chars(i))
            End If
        Next
        Return New String(chars)
    End Function

    Private Function Count_LF(ByVal text As String) As Integer
        Return Len(text) - Len(Replace(text, vbLf, ""))
    End Function

    ' Column (1-based, tabs expanded) after the characters of line_part.
    Private Function Column_of(ByVal line_part As String) As Integer
        Dim col As Integer = 1
        For Each ch As Char In line_part
            If ch = ControlChars.Tab Then
                col += TabSize - (col - 1) Mod TabSize
            Else
                col += 1
            End If
        Next
        Return col
    End Function

    Private Function LTrim_Blanks(ByVal line As String) As String
        Return line.TrimStart(" "c, ControlChars.Tab)
    End Function

    ' 0-based start of the line holding pos.
    Private Function Line_Start_inx(ByVal text As String, ByVal pos As Integer) As Integer
        If pos <= 0 Then Return 0
        Return text.LastIndexOf(ControlChars.Lf, Math.Min(pos, text.Length) - 1) + 1
    End Function

    ' 0-based index of the line feed that ends the line holding pos, or the text length.
    Private Function Line_End_inx(ByVal text As String, ByVal pos As Integer) As Integer
        If pos >= text.Length Then Return text.Length
        Dim i As Integer = text.IndexOf(ControlChars.Lf, pos)
        If i < 0 Then Return text.Length
        Return i
    End Function

    ''' <summary>
    ''' "selection start, selection length, first visible character, 0"; "0 0 0 0" is the top.
    ''' </summary>
    Friend Function Get_Current_Positions(ByVal rtb As RichTextBox) As String
        Dim first_visible As Integer = rtb.GetCharIndexFromPosition(New Point(0, 0))
        Return CStr(rtb.SelectionStart) & " " & CStr(Len(rtb.SelectedText)) & " " & CStr(first_visible) & " 0"
    End Function

    ' The four numbers of a positions string; a malformed string gives "0 0 0 0".
    Private Function Parse_Positions(ByVal positions As String) As Integer()
        Dim p(3) As Integer
        Dim parts() As String = Split(Trim(positions), " ")
        If parts.Length <> 4 Then Return p
        For i As Integer = 0 To 3
            If Not IsNumeric(parts(i)) Then Return New Integer(3) {}
            p(i) = Math.Max(0, CInt(parts(i)))
        Next
        Return p
    End Function

    ''' <summary>
    ''' Scrolls the stored first visible character to the top, then (restore_sel) selects the
    ''' stored selection, both kept within the text.
    ''' </summary>
    Friend Sub Restore_Selection_and_ScrollPosition(ByVal rtb As RichTextBox, ByVal positions As String, ByVal restore_sel As Boolean)
        Dim p() As Integer = Parse_Positions(positions)
        Dim text_len As Integer = rtb.TextLength
        ' From the end back up, so the first visible character lands on the top line.
        rtb.Select(text_len, 0)
        rtb.ScrollToCaret()
        rtb.Select(Math.Min(p(2), text_len), 0)
        rtb.ScrollToCaret()
        If restore_sel Then
            Dim start As Integer = Math.Min(p(0), text_len)
            rtb.Select(start, Math.Min(p(1), text_len - start))
        End If
    End Sub

    ''' <summary>
    ''' Goes to bookmark bkmk_num: its line (which follows edits) plus the stored offset in the
    ''' line, kept within the line, and the stored selection length.
    ''' </summary>
    Friend Sub Restore_Selection_and_ScrollPosition_Bookmark(ByVal rtb As RichTextBox, ByVal positions As String, ByVal bkmk_num As Integer)
        Dim p() As Integer = Parse_Positions(positions)
        Dim line_num As Integer = Get_Bookmark_Line_number(bkmk_num)
        Dim line_start As Integer = Math.Max(0, rtb.GetFirstCharIndexFromLine(line_num - 1))
        Dim next_start As Integer = rtb.GetFirstCharIndexFromLine(line_num)
        Dim line_end As Integer = rtb.TextLength
        If next_start > 0 Then line_end = next_start - 1
        Dim start As Integer = Math.Min(line_start + p(0), line_end)
        rtb.Select(start, Math.Min(p(1), rtb.TextLength - start))
        rtb.ScrollToCaret()
        Smooth_Scroll_Align(True, True)
    End Sub

    ''' <summary>
    ''' Replaces length chars at start by new_text in syntax colour, as one SelectedRtf replacement.
    ''' </summary>
    Friend Sub Process_Color(ByVal new_text As String, ByVal start As Integer, ByVal length As Integer)
        If Lines_one_by_one(new_text, start, length) Then
            Put_Lines(new_text, start, length, Function(line As String)
                                                   Text_to_RTF(line, 1)
                                                   Return RTF_string & "}"
                                               End Function)
            Exit Sub
        End If
        Text_to_RTF(new_text, 1)
        With frmPgmEditWindow.Current_rtb
            .SelectionStart = start
            .SelectionLength = length
            .SelectedRtf = RTF_string & "}"
        End With
    End Sub

    ''' <summary>
    ''' Replaces length chars at start by new_text with the search highlights, as one SelectedRtf
    ''' replacement.
    ''' </summary>
    Friend Sub Process_Mono_HL(ByVal new_text As String, ByVal start As Integer, ByVal length As Integer)
        If Lines_one_by_one(new_text, start, length) Then
            Put_Lines(new_text, start, length, Function(line As String) RTF_header & HighLight_Mono(line) & "}")
            Exit Sub
        End If
        Dim body As String = HighLight_Mono(new_text)
        With frmPgmEditWindow.Current_rtb
            .SelectionStart = start
            .SelectionLength = length
            .SelectedRtf = RTF_header & body & "}"
        End With
    End Sub

    ' Mono's RichTextBox drops or moves line feeds when a SelectedRtf holding several lines goes in
    ' before more text. There the text goes in plain and each line is then formatted on its own.
    Private ReadOnly On_Mono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Private Function Lines_one_by_one(ByVal new_text As String, ByVal start As Integer, ByVal length As Integer) As Boolean
        Return On_Mono AndAlso new_text.Contains(vbLf) AndAlso start + length < frmPgmEditWindow.Current_rtb.TextLength
    End Function

    Private Sub Put_Lines(ByVal new_text As String, ByVal start As Integer, ByVal length As Integer, ByVal line_rtf As Func(Of String, String))
        With frmPgmEditWindow.Current_rtb
            .SelectionStart = start
            .SelectionLength = length
            .SelectedText = new_text
            Dim pos As Integer = start
            For Each line As String In new_text.Split(ChrW(10))
                If line <> "" Then
                    .SelectionStart = pos
                    .SelectionLength = line.Length
                    .SelectedRtf = line_rtf(line)
                End If
                pos += line.Length + 1
            Next
        End With
    End Sub

    ''' <summary>
    ''' Undo and Redo replay the engine's own record of each box's changes, since Mono's
    ''' RichTextBox.Undo is wrong for text changed from code: the box's text at its last step, and
    ''' its steps, each the start of one change with the text before and after it.
    ''' </summary>
    Private Class Edit_Step
        Friend Start As Integer
        Friend Old_Text, New_Text As String
    End Class
    Private Class Edit_History
        Friend Text As String = ""
        Friend Undo_Steps As New Stack(Of Edit_Step)
        Friend Redo_Steps As New Stack(Of Edit_Step)
    End Class
    Private ReadOnly Histories As New System.Runtime.CompilerServices.ConditionalWeakTable(Of RichTextBox, Edit_History)

    ' A loaded file starts with nothing to undo.
    Friend Sub Clear_Edit_History(ByVal rtb As RichTextBox)
        Histories.Remove(rtb)
        Histories.GetOrCreateValue(rtb).Text = rtb.Text
    End Sub

    Friend Function Can_Undo() As Boolean
        Return Histories.GetOrCreateValue(frmPgmEditWindow.Current_rtb).Undo_Steps.Count > 0
    End Function

    Friend Function Can_Redo() As Boolean
        Return Histories.GetOrCreateValue(frmPgmEditWindow.Current_rtb).Redo_Steps.Count > 0
    End Function

    ''' <summary>
    ''' The change since the last step, the span between the text both versions begin and end
    ''' with, becomes a new step; the redo list is emptied.
    ''' </summary>
    Friend Sub Record_Edit()
        Dim h As Edit_History = Histories.GetOrCreateValue(frmPgmEditWindow.Current_rtb)
        Dim text As String = frmPgmEditWindow.Current_rtb.Text
        If text = h.Text Then Exit Sub
        Dim same_len As Integer = Math.Min(text.Length, h.Text.Length)
        Dim start As Integer = 0
        Do While start < same_len AndAlso text(start) = h.Text(start)
            start += 1
        Loop
        Dim tail As Integer = 0
        Do While tail < same_len - start AndAlso text(text.Length - 1 - tail) = h.Text(h.Text.Length - 1 - tail)
            tail += 1
        Loop
        h.Undo_Steps.Push(New Edit_Step With {.Start = start, .Old_Text = h.Text.Substring(start, h.Text.Length - start - tail), .New_Text = text.Substring(start, text.Length - start - tail)})
        h.Redo_Steps.Clear()
        h.Text = text
    End Sub

    ' Puts back the text before (undo) or after the last undone step, caret after it.
    Private Sub Undo_Redo(ByVal undo As Boolean)
        Dim rtb As RichTextBox = frmPgmEditWindow.Current_rtb
        If rtb.ReadOnly Then Exit Sub
        Record_Edit()
        Dim h As Edit_History = Histories.GetOrCreateValue(rtb)
        Dim steps As Stack(Of Edit_Step) = If(undo, h.Undo_Steps, h.Redo_Steps)
        Dim other As Stack(Of Edit_Step) = If(undo, h.Redo_Steps, h.Undo_Steps)
        If steps.Count = 0 Then Exit Sub
        Dim s As Edit_Step = steps.Pop()
        Dim put_back As String = If(undo, s.Old_Text, s.New_Text)
        Text_Changing = True
        Replace_Span(s.Start, Len(If(undo, s.New_Text, s.Old_Text)), put_back)
        rtb.Select(s.Start + Len(put_back), 0)
        If Add_Color_to_Rtf Then Color_Caret_Line(0)
        h.Text = rtb.Text
        other.Push(s)
    End Sub

    ''' <summary>
    ''' Typed text takes the colour beside it: the caret line (and, after Enter, the line it
    ''' ended) is coloured again, caret kept.
    ''' </summary>
    Private Sub Color_Caret_Line(ByVal lines_before As Integer)
        With frmPgmEditWindow
            Dim rtb As RichTextBox = .Current_rtb
            Dim caret As Integer = rtb.SelectionStart
            Dim caret_line As Integer = rtb.GetLineFromCharIndex(caret)
            .TextChanged_Inhibit = True
            Text_Changing = True
            For line_no As Integer = Math.Max(0, caret_line - lines_before) To caret_line
                Dim line_start As Integer = rtb.GetFirstCharIndexFromLine(line_no)
                Dim line_end As Integer = rtb.GetFirstCharIndexFromLine(line_no + 1) - 1
                If line_end < 0 Then line_end = rtb.TextLength
                If line_end > line_start Then
                    rtb.Select(line_start, line_end - line_start)
                    Process_Color(rtb.SelectedText, line_start, line_end - line_start)
                End If
            Next
            rtb.Select(caret, 0)
            ' Mono raises no SelectionChanged for this Select: the status bar counts are cleared here.
            .Current_rtb_SelectionChanged(rtb, EventArgs.Empty)
            Text_Changing = False
            .TextChanged_Inhibit = False
        End With
    End Sub

End Module
