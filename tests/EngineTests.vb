' Edit engine: every action through RTBox_TextChanged.Process_ActionName on the main
' window's own tab box, each edit one step of the engine's Undo record, the change bars and
' bookmarks that follow the lines, and the position helpers.
Public Class EngineTests

    ' Mono's SelectionLength counts a line feed twice, so selections are checked by SelectedText.

    ' Shows the main window of this (STA) thread as FilesTests does (its timer restores the
    ' session; the runner's arguments, taken for a command-line file, are dropped), opens a new
    ' tab and puts text in it as a load does (no edit, empty undo history), with the selection.
    Private Shared Function Box(ByVal text As String, ByVal sel_start As Integer, ByVal sel_len As Integer) As RichTextBox
        ' Every helper here uses the application's default instance of the form, so all the tests
        ' share one window and its tabs.
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        ' form_loaded is private, so it is read through reflection; the loop below waits on it so
        ' the session restore has finished before any edit.
        Dim loaded As Reflection.FieldInfo = f.GetType().GetField("form_loaded", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' Only the first call shows the form; later calls reuse it and just open another tab.
        If Not f.Visible Then
            tab_num_sel = 0
            tab_num_UB = 0
            f.Show()
            Command_Line_App = False
            ' The wait is capped at 20 seconds and pumps messages with DoEvents every 20 ms so the
            ' form's timer can run.
            Dim until As Date = Now.AddSeconds(20)
            Do Until CBool(loaded.GetValue(f)) OrElse Now > until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
        End If
        f.Create_New()
        ' Highlighting and RTF colouring are switched off for the new tab so edits take the plain
        ' path; the tests that need them switch them on.
        Highlight_Active(tab_num_sel) = False
        Add_Color_to_Rtf = False
        ' Fixed tab settings make the expected text in the tab tests hold: a stop every 4 columns,
        ' filled with spaces.
        TabSize = 4 : TabExpand = True
        Str_Config(78) = "10"
        ' TextChanged_Inhibit brackets the load so it is not recorded as an edit;
        ' Clear_Edit_History then empties undo, which UndoRedo relies on when it expects Can_Undo
        ' to be False after one undo.
        f.TextChanged_Inhibit = True
        f.Current_rtb.Text = text
        f.TextChanged_Inhibit = False
        Clear_Edit_History(f.Current_rtb)
        f.Current_rtb.Select(sel_start, sel_len)
        Return f.Current_rtb
    End Function

    ' Path A: the handler sets the action and calls the engine.
    Private Shared Sub Run(ByVal what As Action)
        ' Process_ActionName reads the global ActionName; several tests check it is back to
        ' Action.None afterwards.
        ActionName = what
        Process_ActionName()
    End Sub

    ' The edit is one step that the UnDo item takes back to before, and ReDo gives after again.
    Private Shared Sub UndoRedo(ByVal rtb As RichTextBox, ByVal before As String, ByVal after As String)
        ' Can_Undo being False after a single undo proves the edit was recorded as exactly one
        ' step.
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        Assert.Equal(after, rtb.Text)
        Assert.True(Can_Undo())
        f.UnDoToolStripMenuItem.PerformClick()
        Assert.Equal(before, rtb.Text)
        Assert.False(Can_Undo())
        Assert.True(Can_Redo())
        f.ReDoToolStripMenuItem.PerformClick()
        Assert.Equal(after, rtb.Text)
    End Sub

    Private Shared Function Bars() As Integer()
        ' Reads the first ten change-bar slots of the selected tab; the tests compare only the
        ' leading entries.
        Return Enumerable.Range(0, 10).Select(Function(i) LineChange_LnNum(tab_num_sel, i)).ToArray()
    End Function

    ' Change bars on the given 1-based lines, most recent first.
    Private Shared Sub SetBars(ByVal ParamArray lines() As Integer)
        ' Clearing first drops bars left by earlier edits in this shared window before the given
        ' lines go into slots 0 onward.
        Clear_File_LineChange_Array(tab_num_sel)
        For i As Integer = 0 To lines.Length - 1
            LineChange_LnNum(tab_num_sel, i) = lines(i)
        Next
    End Sub

    <Fact>
    Public Sub Case_changes_rewrite_the_selection_and_keep_it()
        RunSta(Sub()
                   ' Each case starts from the 13 characters selected at index 2, so x and y stay
                   ' as they are; InvertCase flips each letter, wORLD becoming World.
                   Dim cases = {Tuple.Create(Action.UpperCase, "HELLO WORLD 1"), Tuple.Create(Action.LowerCase, "hello world 1"),
                                Tuple.Create(Action.ProperCase, "Hello World 1"), Tuple.Create(Action.InvertCase, "hELLO World 1")}
                   For Each c In cases
                       Dim rtb = Box("x Hello wORLD 1" & vbLf & "y", 2, 13)
                       Run(c.Item1)
                       Assert.Equal("x " & c.Item2 & vbLf & "y", rtb.Text)
                       ' Start and length are unchanged because a case change keeps the text
                       ' length.
                       Assert.Equal(2, rtb.SelectionStart)
                       Assert.Equal(13, rtb.SelectionLength)
                       UndoRedo(rtb, "x Hello wORLD 1" & vbLf & "y", "x " & c.Item2 & vbLf & "y")
                       Assert.Equal(Action.None, ActionName)
                   Next
                   ' Nothing selected: nothing to change.
                   Dim r2 = Box("abc", 1, 0)
                   ' An empty selection leaves both the text and the undo history untouched.
                   Run(Action.UpperCase)
                   Assert.Equal("abc", r2.Text)
                   Assert.False(Can_Undo())
               End Sub)
    End Sub

    <Fact>
    Public Sub Delete_to_word_end_and_line_end_stop_at_the_line_feed()
        RunSta(Sub()
                   ' Caret 5 is just after the h of "hello"; the delete stops at the ( delimiter,
                   ' leaving "say h(world)".
                   Dim rtb = Box("say hello(world)" & vbLf & "next", 5, 0)
                   Run(Action.DeleteToWordEnd)
                   UndoRedo(rtb, "say hello(world)" & vbLf & "next", "say h(world)" & vbLf & "next")
                   ' At a delimiter the delimiter alone goes; at the line feed nothing.
                   rtb = Box("a (b)" & vbLf & "c", 1, 0)
                   ' Caret 1 is on the space, a delimiter, so that one character goes.
                   Run(Action.DeleteToWordEnd)
                   Assert.Equal("a(b)" & vbLf & "c", rtb.Text)
                   rtb = Box("ab" & vbLf & "c", 2, 0)
                   Run(Action.DeleteToWordEnd)
                   Assert.Equal("ab" & vbLf & "c", rtb.Text)

                   rtb = Box("one two" & vbLf & "three", 3, 0)
                   ' From index 3 the rest of the line, " two", goes but its line feed stays.
                   Run(Action.DeleteToLineEnd)
                   UndoRedo(rtb, "one two" & vbLf & "three", "one" & vbLf & "three")
                   ' Caret 5 is after the l of the last line, which has no line feed; the rest of
                   ' the text goes and the caret stays at 5.
                   rtb = Box("one" & vbLf & "last", 5, 0)
                   Run(Action.DeleteToLineEnd)
                   Assert.Equal("one" & vbLf & "l", rtb.Text)
                   Assert.Equal(5, rtb.SelectionStart)
               End Sub)
    End Sub

    <Fact>
    Public Sub Delete_line_removes_it_and_moves_the_lines_below_up()
        RunSta(Sub()
                   Dim rtb = Box("l1" & vbLf & "l2" & vbLf & "l3" & vbLf & "l4", 4, 0)
                   SetBars(4)
                   SelectionStart_init_Bmk = rtb.SelectionStart
                   Run(Action.DeleteLine)
                   Assert.Equal(3, rtb.SelectionStart)
                   ' The bar of line 4 is now on line 3, the edited line 2 has its bar.
                   Assert.Equal({2, 3}, Bars().Take(2).ToArray())
                   UndoRedo(rtb, "l1" & vbLf & "l2" & vbLf & "l3" & vbLf & "l4", "l1" & vbLf & "l3" & vbLf & "l4")
                   ' The last line has no line feed: its text goes, the line stays.
                   rtb = Box("l1" & vbLf & "l2", 4, 0)
                   ' Caret 4 is on "l2", the last line, which has no trailing line feed.
                   Run(Action.DeleteLine)
                   Assert.Equal("l1" & vbLf, rtb.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Transpose_swaps_the_two_characters_after_the_caret()
        RunSta(Sub()
                   ' Caret 1 is before b, so b and c swap and the caret stays at 1.
                   Dim rtb = Box("abcd", 1, 0)
                   Run(Action.Transpose)
                   Assert.Equal(1, rtb.SelectionStart)
                   UndoRedo(rtb, "abcd", "acbd")
                   ' Not across a line feed, not past the end.
                   rtb = Box("ab" & vbLf & "c", 1, 0)
                   ' The character after b is a line feed, so a swap would cross it and nothing
                   ' changes.
                   Run(Action.Transpose)
                   Assert.Equal("ab" & vbLf & "c", rtb.Text)
                   ' Only one character follows caret 1 in "ab", so there is nothing to swap.
                   rtb = Box("ab", 1, 0)
                   Run(Action.Transpose)
                   Assert.Equal("ab", rtb.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Comment_toggles_the_languages_marker_on_the_selected_lines()
        RunSta(Sub()
                   ' The language table is built on first use, and indices are found by name so
                   ' the test does not depend on the table's order.
                   If Lang_Info_Array Is Nothing Then InitializeLanguage_Info_Array()
                   Dim vb As Integer = Array.FindIndex(Lang_Info_Array, Function(l) l.Lname = "VB")
                   Dim bat As Integer = Array.FindIndex(Lang_Info_Array, Function(l) l.Lname = "Batch")
                   Dim html As Integer = Array.FindIndex(Lang_Info_Array, Function(l) l.Lname = "HTML")
                   Dim text As String = "a = 1" & vbLf & "  b" & vbLf & "c"
                   ' The selection ends just after line 2's line feed: lines 1 and 2.
                   Dim rtb = Box(text, 2, 8)
                   ' CL_inx picks the language whose comment marker is used; for VB an apostrophe
                   ' goes at the start of each line.
                   CL_inx = vb
                   Run(Action.Comment)
                   Dim done As String = "'a = 1" & vbLf & "'  b" & vbLf & "c"
                   Assert.Equal(done, rtb.Text)
                   Assert.Equal(0, rtb.SelectionStart)
                   Assert.Equal("'a = 1" & vbLf & "'  b", rtb.SelectedText)
                   ' A second Comment on the same lines removes the markers and gives back the
                   ' original text.
                   Run(Action.Comment)
                   Assert.Equal(text, rtb.Text)
                   ' With no selection, just the caret line is commented.
                   rtb = Box(text, 0, 0)
                   CL_inx = vb
                   Run(Action.Comment)
                   UndoRedo(rtb, text, "'a = 1" & vbLf & "  b" & vbLf & "c")

                   ' Batch uses "Rem " at the start of the line, even though the caret is at
                   ' column 2.
                   rtb = Box("echo" & vbLf & "x", 1, 0)
                   CL_inx = bat
                   Run(Action.Comment)
                   Assert.Equal("Rem echo" & vbLf & "x", rtb.Text)
                   ' Selection 0 to 5 covers "<b>", the line feed and "<i", so both lines are
                   ' wrapped in <!-- and -->.
                   rtb = Box("<b>" & vbLf & "<i>", 0, 5)
                   CL_inx = html
                   Run(Action.Comment)
                   Assert.Equal("<!--<b>-->" & vbLf & "<!--<i>-->", rtb.Text)
                   Run(Action.Comment)
                   Assert.Equal("<b>" & vbLf & "<i>", rtb.Text)
                   ' CL_inx is a shared global, set back to 0 for later tests.
                   CL_inx = 0
               End Sub)
    End Sub

    <Fact>
    Public Sub Tab_right_indents_to_the_next_stop_or_each_selected_line()
        RunSta(Sub()
                   ' Caret at column 2 with TabSize 4: three spaces reach the stop at column 5,
                   ' leaving the caret at index 4.
                   Dim rtb = Box("ab" & vbLf & "c", 1, 0)
                   Run(Action.TabRight)
                   Assert.Equal(4, rtb.SelectionStart)
                   UndoRedo(rtb, "ab" & vbLf & "c", "a   b" & vbLf & "c")
                   rtb = Box(vbTab & "x", 1, 0)
                   ' With TabExpand off a tab character is inserted instead of spaces.
                   TabExpand = False
                   Run(Action.TabRight)
                   Assert.Equal(vbTab & vbTab & "x", rtb.Text)
                   ' Several lines: each one, then the lines are selected.
                   rtb = Box("ab" & vbLf & "cd" & vbLf & "ef", 1, 3)
                   TabExpand = True
                   Run(Action.TabRight)
                   Assert.Equal(0, rtb.SelectionStart)
                   Assert.Equal("    ab" & vbLf & "    cd", rtb.SelectedText)
                   UndoRedo(rtb, "ab" & vbLf & "cd" & vbLf & "ef", "    ab" & vbLf & "    cd" & vbLf & "ef")
               End Sub)
    End Sub

    <Fact>
    Public Sub Tab_left_takes_one_indent_back_to_the_previous_stop()
        RunSta(Sub()
                   ' Caret 7 is column 8 after six spaces; the previous stop is column 5, so two
                   ' spaces go and the caret moves to 5.
                   Dim rtb = Box("      x" & vbLf & "y", 7, 0)
                   Run(Action.TabLeft)
                   Assert.Equal(5, rtb.SelectionStart)
                   UndoRedo(rtb, "      x" & vbLf & "y", "    x" & vbLf & "y")
                   rtb = Box(vbTab & "a" & vbLf & "  b" & vbLf & "c", 0, 6)
                   Run(Action.TabLeft)
                   Assert.Equal("a" & vbLf & "b" & vbLf & "c", rtb.Text)
                   Assert.Equal("a" & vbLf & "b", rtb.SelectedText)
                   ' No indent: no edit.
                   rtb = Box("x", 0, 0)
                   ' With no indent no edit is recorded.
                   Run(Action.TabLeft)
                   Assert.False(Can_Undo())
               End Sub)
    End Sub

    <Fact>
    Public Sub TabTextLeft_removes_blanks_back_to_the_previous_stop_only()
        ' TabSize is set directly because this test calls the helper without a window.
        TabSize = 4
        ' col and removed are passed ByRef; the helper moves col back by the number of characters
        ' it removed, 6 minus 2 giving 4.
        Dim col As Integer = 6, removed As Integer = 0
        ' "ab", a tab to column 5, two spaces: the spaces go, the tab stays.
        Assert.Equal("ab" & vbTab & "x" & vbLf, TabTextLeft("ab" & vbTab & "  x" & vbLf, col, removed))
        Assert.Equal(2, removed)
        Assert.Equal(4, col)
        ' At a stop the tab before it goes.
        col = 4
        Assert.Equal("abx", TabTextLeft("ab" & vbTab & "x", col, removed))
        Assert.Equal(1, removed)
        ' No blank before col, or col at column 1: unchanged.
        col = 2
        Assert.Equal("ab", TabTextLeft("ab", col, removed))
        Assert.Equal(0, removed)
        col = 1
        Assert.Equal(" a", TabTextLeft(" a", col, removed))
        Assert.Equal(0, removed)
    End Sub

    <Fact>
    Public Sub Paste_replaces_the_selection_and_shifts_later_bars_and_bookmarks()
        RunSta(Sub()
                   Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                   Dim rtb = Box("a1" & vbLf & "a2" & vbLf & "a3", 1, 1)
                   Dim name As String = TS_MenuItem(tab_num_sel).Name
                   Str_Config(51) = name & TRFP_delim & "3" & TRFP_delim & "0 0 0 0" & TRFP_delim
                   f.Panel2.Controls("pb1").Visible = True
                   SetBars(3)
                   SelectionStart_init_Bmk = 1
                   Paste_str = "x" & vbLf & "y"
                   Run(Action.Paste)
                   Assert.Equal(4, rtb.SelectionStart)
                   Assert.Equal(0, rtb.SelectionLength)
                   Assert.Equal(4, Get_Bookmark_Line_number(1))
                   Assert.Equal({1, 4}, Bars().Take(2).ToArray())
                   UndoRedo(rtb, "a1" & vbLf & "a2" & vbLf & "a3", "ax" & vbLf & "y" & vbLf & "a2" & vbLf & "a3")
                   ' Cleared so later tests sharing this state find no bookmark 1.
                   Str_Config(51) = ""
                   ' An empty Paste_str deletes the selection.
                   rtb = Box("abc", 1, 1)
                   Paste_str = ""
                   Run(Action.Paste)
                   Assert.Equal("ac", rtb.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Replace_writes_the_replacement_and_leaves_the_caret_at_the_match()
        RunSta(Sub()
                   Dim rtb = Box("one two" & vbLf & "two", 4, 3)
                   SetBars(2)
                   Search_Common.RE_Replace_str = "2" & vbLf & "2"
                   Sel_Start_init_Replace = 4
                   Run(Action.Replace_text)
                   Assert.Equal(4, rtb.SelectionStart)
                   Assert.Equal({1, 3}, Bars().Take(2).ToArray())
                   UndoRedo(rtb, "one two" & vbLf & "two", "one 2" & vbLf & "2" & vbLf & "two")
               End Sub)
    End Sub

    <Fact>
    Public Sub Word_wrap_refills_between_the_margins()
        RunSta(Sub()
                   ' Selection 0 to 22 covers everything but the final "z".
                   Dim rtb = Box("aaa bbb  ccc" & vbLf & "ddd" & vbLf & vbLf & "eee" & vbLf & "z", 0, 22)
                   ' Indices 19 and 22 serve as the margins: with 3 and 12 each line starts with
                   ' two spaces and fills to 12 characters, so "  aaa bbb" is 9 long and adding "
                   ' ccc" would make 13.
                   Str_Config(19) = "3" : Str_Config(22) = "12"
                   ' Selected_Text_KeyDown is filled with the selection, as KeyDown would fill it.
                   Selected_Text_KeyDown = rtb.SelectedText
                   Run(Action.WordWrap)
                   ' The double space collapses, the empty line between paragraphs stays, and the
                   ' selection covers the wrapped text through its last line feed.
                   Dim wrapped As String = "  aaa bbb" & vbLf & "  ccc ddd" & vbLf & vbLf & "  eee" & vbLf
                   Assert.Equal(0, rtb.SelectionStart)
                   Assert.Equal(wrapped, rtb.SelectedText)
                   UndoRedo(rtb, "aaa bbb  ccc" & vbLf & "ddd" & vbLf & vbLf & "eee" & vbLf & "z", wrapped & "z")
                   ' No selection: the caret line.
                   rtb = Box("x" & vbLf & "ab cd ef", 3, 0)
                   ' Margins 1 and 5 break "ab cd ef" after "ab cd", which is exactly five
                   ' characters.
                   Str_Config(19) = "1" : Str_Config(22) = "5"
                   Selected_Text_KeyDown = ""
                   Run(Action.WordWrap)
                   Assert.Equal("x" & vbLf & "ab cd" & vbLf & "ef", rtb.Text)
                   ' Reset to 1 and 80 because Str_Config is shared with later tests.
                   Str_Config(19) = "1" : Str_Config(22) = "80"
               End Sub)
    End Sub

    <Fact>
    Public Sub Enter_indents_the_new_line_and_moves_the_lines_below()
        RunSta(Sub()
                   Dim rtb = Box("    ab" & vbLf & "c", 6, 0)
                   SetBars(2)
                   ' What KeyDown and the box do for Return with auto-indent on.
                   ActionName = Action.Enter
                   SelectionStart_init_Bmk = 6
                   Selected_Text_KeyDown = ""
                   ' Leading_Whitespace is the indent added after the new line feed, so the caret
                   ' lands at 6 + 1 + 4 = 11.
                   Leading_Whitespace = "    "
                   ' Setting SelectedText fires TextChanged, which runs the engine just as a typed
                   ' Return would.
                   rtb.SelectedText = vbLf
                   Assert.Equal("    ab" & vbLf & "    " & vbLf & "c", rtb.Text)
                   Assert.Equal(11, rtb.SelectionStart)
                   Assert.Equal({1, 3}, Bars().Take(2).ToArray())
                   Assert.Equal(Action.None, ActionName)
               End Sub)
    End Sub

    <Fact>
    Public Sub Backspace_cut_and_typing_over_lines_move_the_bars_up()
        RunSta(Sub()
                   ' Backspace at the start of line 2 joins it to line 1.
                   Dim rtb = Box("a" & vbLf & "b" & vbLf & "c", 2, 0)
                   SetBars(3)
                   ActionName = Action.Typing : SubActionName = SubAction.Backspace
                   SelectionStart_init_Bmk = 2 : Line_delta_Keydown = 1 : Selected_Text_KeyDown = ""
                   rtb.Select(1, 1) : rtb.SelectedText = ""
                   Assert.Equal({1, 2}, Bars().Take(2).ToArray())
                   ' Cut of two lines, as mnuCut_Click does it.
                   rtb = Box("a" & vbLf & "b" & vbLf & "c" & vbLf & "d", 0, 4)
                   SetBars(4)
                   ActionName = Action.Cut : SelectionStart_init_Bmk = 0
                   ' Selection 0 to 4 is "a", a line feed, "b" and a line feed, two lines, hence
                   ' Line_delta_Keydown 2; the bar on 4 ends on 2.
                   Selected_Text_KeyDown = rtb.SelectedText : Line_delta_Keydown = 2
                   rtb.SelectedText = ""
                   Assert.Equal({1, 2}, Bars().Take(2).ToArray())
                   ' A character typed over a selection that held a line feed.
                   rtb = Box("ab" & vbLf & "cd" & vbLf & "e", 1, 3)
                   SetBars(3)
                   ActionName = Action.Typing : SubActionName = SubAction.None
                   ' The selection holds "b", a line feed and "c"; typing X over it leaves "aXd"
                   ' and a line feed then "e", so the bar on 3 moves to 2.
                   SelectionStart_init_Bmk = 1 : Selected_Text_KeyDown = rtb.SelectedText
                   rtb.SelectedText = "X"
                   Assert.Equal({1, 2}, Bars().Take(2).ToArray())
                   ' An arrow key leaves Typing with no change: the next change is no edit of it.
                   Assert.Equal(Action.None, ActionName)
                   ' Delete at the very start of a text whose first line is empty, through KeyDown.
                   rtb = Box(vbLf & "b" & vbLf & "c", 0, 0)
                   SetBars(3)
                   TalneRix.My.MyProject.Forms.frmPgmEditWindow.Current_rtb_KeyDown(rtb, New KeyEventArgs(Keys.Delete))
                   rtb.Select(0, 1) : rtb.SelectedText = ""
                   Assert.Equal({1, 2}, Bars().Take(2).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub A_text_drop_moves_the_bars_between_its_two_lines_once()
        RunSta(Sub()
                   Dim rtb = Box("a" & vbLf & "b" & vbLf & "c" & vbLf & "d" & vbLf & "e", 0, 2)
                   SetBars(3)
                   ' MouseDown on the selected line 1, the drop at line 4.
                   ActionName = Action.Move : SelectionStart_init_Bmk = 0
                   ' These globals stand in for what MouseDown records; the removal and insertion
                   ' below are the two TextChanged events of one drop.
                   Line_Num_init_Bmk_From = 1 : SelectedText_Line_count_init = 1 : Line_Num_init_Bmk_To = 4
                   ' The box takes the text out, then puts it in: the bars shift once.
                   rtb.SelectedText = ""
                   Assert.Equal(0, Line_Num_init_Bmk_To)
                   rtb.Select(4, 0)
                   rtb.SelectedText = "a" & vbLf
                   Assert.Equal({1, 2}, Bars().Take(2).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub Select_Line_widens_a_selection_to_its_whole_lines()
        RunSta(Sub()
                   ' The selection starts inside its first line.
                   Dim rtb = Box("ab" & vbLf & "cd" & vbLf & "ef", 1, 3)
                   ' Selection 1 to 4 starts in "ab" and ends in "cd", so both lines are selected
                   ' whole, including the line feed after "cd".
                   TalneRix.My.MyProject.Forms.frmPgmEditWindow.mnuSelectLine.PerformClick()
                   Assert.Equal(0, rtb.SelectionStart)
                   Assert.Equal("ab" & vbLf & "cd" & vbLf, rtb.SelectedText)
               End Sub)
    End Sub

    <Fact>
    Public Sub Match_Brackets_selects_through_the_partner_past_many_pairs()
        RunSta(Sub()
                   ' An outer pair encloses 60 inner "()" pairs; the partner of the first ( is the
                   ' last character, so the whole text is selected.
                   Dim text As String = "(" & String.Concat(Enumerable.Repeat("f()", 60)) & ")"
                   Dim rtb = Box(text, 0, 0)
                   TalneRix.My.MyProject.Forms.frmPgmEditWindow.mnuMatchBrackets.PerformClick()
                   Assert.Equal(0, rtb.SelectionStart)
                   Assert.Equal(text, rtb.SelectedText)
               End Sub)
    End Sub

    <Fact>
    Public Sub Read_only_and_column_mode_refuse_and_the_state_is_reset()
        RunSta(Sub()
                   Dim rtb = Box("abc", 0, 3)
                   rtb.ReadOnly = True
                   ' SubActionName is set so the test can show a refused action clears it too.
                   SubActionName = SubAction.Delete
                   Run(Action.UpperCase)
                   Assert.Equal("abc", rtb.Text)
                   Assert.Equal(Action.None, ActionName)
                   Assert.Equal(SubAction.None, SubActionName)
                   ' Process_ActionName_in_Process must be False again after the refused run, or
                   ' later actions would be blocked.
                   Assert.False(Process_ActionName_in_Process)
                   rtb.ReadOnly = False
                   ' With MM_Mode on for the tab, TabRight is refused as well.
                   MM_Mode(tab_num_sel) = True
                   Run(Action.TabRight)
                   Assert.Equal("abc", rtb.Text)
                   MM_Mode(tab_num_sel) = False
                   ' While the engine runs, a second call does nothing.
                   Process_ActionName_in_Process = True
                   ActionName = Action.UpperCase
                   Process_ActionName()
                   Assert.Equal("abc", rtb.Text)
                   ' Both globals are put back so later tests are not blocked.
                   Process_ActionName_in_Process = False
                   ActionName = Action.None
               End Sub)
    End Sub

    <Fact>
    Public Sub Highlighted_text_is_rewritten_through_Process_Mono_HL()
        RunSta(Sub()
                   Dim rtb = Box("find me" & vbLf & "x", 0, 7)
                   ' With highlighting on and "ME" as the tab's highlight text, UpperCase takes
                   ' the Process_Mono_HL path; the whole selection is upper-cased, not just the
                   ' match, and one undo step is recorded.
                   Highlight_Active(tab_num_sel) = True
                   Text_DropDownArray_HL(tab_num_sel) = "ME"
                   ' Plain text, not whole words and not case-sensitive, so "ME" matches "me".
                   Option_RegEx = False : Option_AllWords = False : Option_MatchCase = False
                   Run(Action.UpperCase)
                   Highlight_Active(tab_num_sel) = False
                   Assert.Equal("FIND ME" & vbLf & "x", rtb.Text)
                   Assert.Equal(7, rtb.SelectionLength)
                   Assert.True(Can_Undo())
               End Sub)
    End Sub

    <Fact>
    Public Sub Coloured_lines_keep_their_line_feeds_and_typing_colours_a_keyword()
        RunSta(Sub()
                   Dim rtb = Box("x" & vbLf & "y" & vbLf & "z", 0, 3)
                   ' Set_Language_and_Color with a .vb name switches Add_Color_to_Rtf on, so edits
                   ' take the coloured path.
                   Set_Language_and_Color("a.vb")
                   Assert.True(Add_Color_to_Rtf)
                   Run(Action.TabRight)
                   Assert.Equal("    x" & vbLf & "    y" & vbLf & "z", rtb.Text)
                   ' What KeyDown and the box do for typed text at the end of the last line.
                   rtb.Select(rtb.TextLength, 0)
                   ActionName = Action.Typing
                   SubActionName = SubAction.None
                   Selected_Text_KeyDown = ""
                   rtb.SelectedText = " Dim"
                   Assert.Equal("    x" & vbLf & "    y" & vbLf & "z Dim", rtb.Text)
                   Assert.Equal(rtb.TextLength, rtb.SelectionStart)
                   ' Selects the i of "Dim", whose colour must be the ARGB stored in
                   ' Str_Config(35).
                   rtb.Select(rtb.TextLength - 2, 1)
                   Assert.Equal(CInt(Str_Config(35)), rtb.SelectionColor.ToArgb())
                   ' Switched off again because the flag is shared with later tests.
                   Add_Color_to_Rtf = False
               End Sub)
    End Sub

    <Fact>
    Public Sub Positions_round_trip_and_bad_strings_go_to_the_top()
        RunSta(Sub()
                   Dim rtb = Box("0123456789" & vbLf & "abc", 3, 4)
                   ' The position string has four space-separated numbers; the first two are the
                   ' selection start and length.
                   Dim p As String = Get_Current_Positions(rtb)
                   Dim parts() As String = p.Split(" "c)
                   Assert.Equal(4, parts.Length)
                   Assert.Equal("3", parts(0))
                   Assert.Equal("4", parts(1))
                   rtb.Select(0, 0)
                   Restore_Selection_and_ScrollPosition(rtb, p, True)
                   Assert.Equal(3, rtb.SelectionStart)
                   Assert.Equal(4, rtb.SelectionLength)
                   ' Kept within the text; malformed means "0 0 0 0".
                   Restore_Selection_and_ScrollPosition(rtb, "12 50 0 0", True)
                   Assert.Equal(12, rtb.SelectionStart)
                   Assert.Equal(2, rtb.SelectionLength)
                   ' A non-numeric field makes the whole string count as "0 0 0 0".
                   Restore_Selection_and_ScrollPosition(rtb, "7 x 0 0", True)
                   Assert.Equal(0, rtb.SelectionStart)
                   Assert.Equal(0, rtb.SelectionLength)
                   Restore_Selection_and_ScrollPosition(rtb, "", True)
                   Assert.Equal(0, rtb.SelectionStart)
               End Sub)
    End Sub

    <Fact>
    Public Sub Bookmark_restore_goes_to_its_line_plus_the_offset_kept_in_the_line()
        RunSta(Sub()
                   Dim rtb = Box("l1" & vbLf & "line2" & vbLf & "l3", 0, 0)
                   Dim name As String = TS_MenuItem(tab_num_sel).Name
                   Str_Config(52) = name & TRFP_delim & "2" & TRFP_delim & "3 1 0 0" & TRFP_delim
                   Restore_Selection_and_ScrollPosition_Bookmark(rtb, Get_Bookmark_Positions(2), 2)
                   Assert.Equal(6, rtb.SelectionStart)
                   Assert.Equal(1, rtb.SelectionLength)
                   ' An offset past the line end stops at the line end; "" is offset 0.
                   Restore_Selection_and_ScrollPosition_Bookmark(rtb, "40 0 0 0", 2)
                   Assert.Equal(8, rtb.SelectionStart)
                   Restore_Selection_and_ScrollPosition_Bookmark(rtb, "", 2)
                   Assert.Equal(3, rtb.SelectionStart)
                   Str_Config(52) = ""
               End Sub)
    End Sub

    ' Mono closes the Edit menu before the item's Click: the selection must stay for it.
    <Fact>
    Public Sub Closing_the_Edit_menu_keeps_the_selection()
        RunSta(Sub()
                   Dim rtb = Box("ab" & vbLf & "cd", 0, 0)
                   rtb.SelectAll()
                   Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                   ' The handler is private, so it is invoked through reflection with the form as
                   ' sender.
                   f.GetType().GetMethod("mnuEdit_DropDownClosed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
                   Assert.Equal("ab" & vbLf & "cd", rtb.SelectedText)
               End Sub)
    End Sub

    ' Overwrite mode: a typed character takes the one under the caret, never a line feed.
    <Fact>
    Public Sub Overwrite_mode_selects_the_character_a_key_replaces()
        RunSta(Sub()
                   Dim rtb = Box("ab" & vbLf & "c", 1, 0)
                   Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                   Overwrite_Mode(tab_num_sel) = True
                   ' With Overwrite_Mode on, KeyPress selects the next character, b at index 1,
                   ' for the key to replace.
                   f.Current_rtb_KeyPress(rtb, New KeyPressEventArgs("X"c))
                   Assert.Equal("b", rtb.SelectedText)
                   rtb.Select(2, 0)
                   ' At index 2 the next character is a line feed, so nothing is selected.
                   f.Current_rtb_KeyPress(rtb, New KeyPressEventArgs("X"c))
                   Overwrite_Mode(tab_num_sel) = False
                   Assert.Equal("", rtb.SelectedText)
               End Sub)
    End Sub

    ' A key typed in a column block goes on each line and leaves only a caret behind it.
    <Fact>
    Public Sub Typing_in_a_column_block_leaves_no_selection()
        RunSta(Sub()
                   Dim rtb = Box("ab" & vbLf & "cd" & vbLf & "e", 0, 0)
                   MM_Mode(tab_num_sel) = True
                   MM_start_posn(tab_num_sel) = New Point(0, 0)
                   MM_curr_posn(tab_num_sel) = New Point(0, Font_Height_SessionFixed)
                   Edit_Columns("#")
                   MM_Mode(tab_num_sel) = False
                   Assert.Equal("#ab" & vbLf & "#cd" & vbLf & "e", rtb.Text)
                   Assert.Equal("", rtb.SelectedText)
                   Assert.Equal(1, rtb.SelectionStart)
               End Sub)
    End Sub

    ' Real input on the test display (the X test extension): Alt held and a left drag down three
    ' lines, which Mono gives the box's own handlers first and the program's after them. The drag
    ' makes a column block, and a typed key goes on each line.
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal d As IntPtr, ByVal keysym As IntPtr) As Byte
    Private Declare Function XFlush Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal d As IntPtr) As Integer
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal keycode As UInteger, ByVal down As Boolean, ByVal delay As IntPtr) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal button As UInteger, ByVal down As Boolean, ByVal delay As IntPtr) As Integer
    Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal d As IntPtr, ByVal screen As Integer, ByVal x As Integer, ByVal y As Integer, ByVal delay As IntPtr) As Integer

    <Fact>
    Public Sub An_Alt_drag_over_three_lines_makes_a_column_block()
        RunSta(Sub()
                   Dim rtb = Box("abcd" & vbLf & "efgh" & vbLf & "ijkl" & vbLf & "mnop", 0, 0)
                   Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                   ' IntPtr.Zero makes Xlib open the display named by the DISPLAY environment
                   ' variable.
                   Dim d As IntPtr = XOpenDisplay(IntPtr.Zero)
                   Dim alt As Byte = XKeysymToKeycode(d, New IntPtr(&HFFE9)) ' Alt_L
                   ' send flushes the queued fake events to the X server, then pumps the message
                   ' loop for about 100 ms so the form handles them.
                   Dim send = Sub()
                                  XFlush(d)
                                  For i As Integer = 1 To 10
                                      Application.DoEvents()
                                      Threading.Thread.Sleep(10)
                                  Next
                              End Sub
                   ' From the middle of "c" on line 1 down to line 3, in small steps.
                   Dim p As Point = rtb.PointToScreen(rtb.GetPositionFromCharIndex(2))
                   ' Half a character cell in from the corner of "c", in screen coordinates,
                   ' because XTest works on the whole screen.
                   p.Offset(Font_Width_SessionFixed \ 2, Font_Height_SessionFixed \ 2)
                   ' Screen -1 tells XTestFakeMotionEvent to use the current screen.
                   XTestFakeMotionEvent(d, -1, p.X, p.Y, IntPtr.Zero) : send()
                   XTestFakeKeyEvent(d, alt, True, IntPtr.Zero) : send()
                   XTestFakeButtonEvent(d, 1, True, IntPtr.Zero) : send()
                   For y As Integer = 3 To 2 * Font_Height_SessionFixed Step 3
                       XTestFakeMotionEvent(d, -1, p.X, p.Y + y, IntPtr.Zero) : send()
                   Next
                   XTestFakeButtonEvent(d, 1, False, IntPtr.Zero) : send()
                   XTestFakeKeyEvent(d, alt, False, IntPtr.Zero) : send()
                   XCloseDisplay(d)
                   ' The drag has switched the tab into column mode.
                   Assert.True(MM_Mode(tab_num_sel))
                   f.Current_rtb_KeyPress(rtb, New KeyPressEventArgs("W"c))
                   ' Column mode is ended so later tests find a normal tab.
                   Clear_MM_Mode(False)
                   Assert.Equal("abWcd" & vbLf & "efWgh" & vbLf & "ijWkl" & vbLf & "mnop", rtb.Text)
               End Sub)
    End Sub

End Class
