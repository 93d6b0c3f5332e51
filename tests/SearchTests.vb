' Drives the editor's search features end to end on a live main window: Main builds the window
' with known text, Open shows a dialog modeless, the test sets its controls, and Click invokes its
' private button handlers. The results are then checked through Sel, the status bar and
' module-wide arrays such as Search_Result_array. File tests write sample files with NewFolder
' under a per-run temporary folder, add dangling symbolic links with Unreadable, and rely on
' Message_Box_Closer to dismiss the message boxes a failing file raises. Tab indices, option
' flags, histories and limits are shared module state, so each test resets what it depends on
' first. The last tests call Find_All_Matches and Get_Next_Line_New directly.
Imports System.Reflection

' Search: Find, Find Next, Replace, Find All, File Find, File Replace, Highlight and
' GoTo and Tidy through the dialogs' own handlers, then the result lines of Find_All_Matches and
' the edges of Get_Next_Line_New.
Public Class SearchTests

    ''' <summary>
    ''' A GUID in "N" form (32 hex digits, no hyphens) gives each run its own folder, so files from
    ''' an earlier run cannot add hits or change the "Scanned n files" counts.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "SearchTests_" & Guid.NewGuid().ToString("N"))

    ' "one Two" 0-6, LF 7, "two three" 8-16, LF 17, "TWO four two" 18-29.
    Private Const Sample As String = "one Two" & vbLf & "two three" & vbLf & "TWO four two"

    ' Shows the main window of this thread, waits for its timer to load the session (the second
    ' tick), then puts text in a new tab with all search options off.
    Private Shared Function Main(ByVal text As String) As frmPgmEditWindow
        ' The tabs of an earlier test's window are not this window's.
        tab_num_sel = 0
        ' With both indices back at zero, the tab Create_New makes is numbered from this window,
        ' so tab_num_sel indexes TS_MenuItem and RTB_Array correctly.
        tab_num_UB = 0
        ' The My.Forms default instance is the same object on each access while it is not
        ' disposed.
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        f.Show()
        ' form_loaded is private, so it is read by reflection. The loop pumps messages so the
        ' window's timer can tick, and polls every 20 ms. After 10 seconds it stops waiting
        ' without failing, and the test goes on with whatever has loaded.
        Dim loaded As FieldInfo = GetType(frmPgmEditWindow).GetField("form_loaded", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim wait As Stopwatch = Stopwatch.StartNew()
        Do Until CBool(loaded.GetValue(f)) OrElse wait.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' Config entries 14 to 18 hold their flags as the strings "True"/"False". Setting them and
        ' the three option flags here keeps an earlier test's dialog choices from changing this
        ' test's hits.
        For i As Integer = 14 To 18
            Str_Config(i) = "False"
        Next
        Option_MatchCase = False
        Option_RegEx = False
        Option_AllWords = False
        ' Resets the search history, so the Find dialog does not open with an earlier test's text.
        Text_DropDownArray = {""}
        f.Create_New()
        ' Text is set with change handling held off, and the edit history is cleared next. Undo
        ' therefore starts empty: the Replace test counts exactly two Undo steps before Can_Undo
        ' is False.
        f.TextChanged_Inhibit = True
        f.Current_rtb.Text = text
        f.TextChanged_Inhibit = False
        Clear_Edit_History(f.Current_rtb)
        ' Caret at 0, so the first Find hit is the first match in the text. In Sample that is
        ' "Two" at 4, since Match case is off.
        f.Current_rtb.Select(0, 0)
        Return f
    End Function

    ' Shows a dialog modeless (its Load runs) and returns it.
    Private Shared Function Open(Of T As Form)(ByVal dialog As T) As T
        ' Show, not ShowDialog, returns at once, so the test can fill the dialog's controls and
        ' press its buttons while it stays open.
        dialog.Show()
        Return dialog
    End Function

    ' Clicks a dialog's button through its Private handler.
    Private Shared Sub Click(ByVal dialog As Object, ByVal handler As String)
        Try
            ' The handler is looked up by name among private instance methods and called with a
            ' Nothing sender and EventArgs.Empty. A wrong name makes GetMethod return Nothing, so
            ' the call fails with NullReferenceException.
            dialog.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, {Nothing, EventArgs.Empty})
        Catch ex As TargetInvocationException
            ' Reflection wraps a handler's exception in TargetInvocationException.
            ' ExceptionDispatchInfo rethrows the inner exception with its own stack trace, so
            ' xunit reports the handler's real failure.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    Private Shared Sub Sel(ByVal f As frmPgmEditWindow, ByVal start As Integer, ByVal length As Integer)
        ' Expected values come first, as xunit's Assert.Equal takes them. Checking both start and
        ' length tells a wrong hit from a wrong selection width.
        Assert.Equal(start, f.Current_rtb.SelectionStart)
        Assert.Equal(length, f.Current_rtb.SelectionLength)
    End Sub

    Private Shared Function NewFolder(ByVal name As String, ByVal ParamArray files() As String) As String
        Dim folder As String = Path.Combine(Dir, name)
        Directory.CreateDirectory(folder)
        ' files holds name, content pairs: files(0) is a name, files(1) its text, and so on. Step
        ' 2 walks the names, and WriteAllText overwrites any file already there.
        For i As Integer = 0 To UBound(files) Step 2
            File.WriteAllText(Path.Combine(folder, files(i)), files(i + 1))
        Next
        Return folder
    End Function

    ' A file that the listing finds and that cannot be read: a link to nothing.
    Private Shared Sub Unreadable(ByVal folder As String, ByVal name As String)
        ' ln -s makes a link to "missing", which is never created. The link shows up in the folder
        ' listing, but opening it fails. WaitForExit makes sure the link exists before the search
        ' starts.
        Process.Start("ln", "-s " & Path.Combine(folder, "missing") & " " & Path.Combine(folder, name)).WaitForExit()
    End Sub

    ' A failing search shows a message box: this timer closes it so the test goes on.
    Private Shared Function Message_Box_Closer() As Timer
        ' A Windows Forms timer ticks on the UI thread, and the modal message box's own loop keeps
        ' it ticking. Callers must Stop it when their failing part is done.
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, Sub()
                                    ' OpenForms is copied with ToList first, because closing a
                                    ' form removes it from the collection being walked.
                                    For Each m As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If m.GetType().Name = "MessageBoxForm" Then m.Close()
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    <Fact>
    Public Sub Find_goes_from_hit_to_hit_with_each_option_and_Find_Next_goes_on()
        RunSta(Sub()
                   Dim f = Main(Sample)
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   d.txtSearch.Text = "two"
                   ' Hits of "two" with Match case off are at 4, 8, 18 and 27. Two clicks move
                   ' from 0 to 4, then to 8.
                   Click(d, "ButtonFind_Click")
                   Sel(f, 4, 3)
                   Click(d, "ButtonFind_Click")
                   Sel(f, 8, 3)
                   ' The status reads 2 after two hits, though the text holds four.
                   Assert.Equal("Found ""two"" 2 times", f.StatusBar_Count.Text)
                   d.Close()
                   ' Find Next goes on after the hit with the last text, from the history.
                   FindNext()
                   ' Find Next starts after the hit at 8 and goes 18, 27, then wraps to the first
                   ' hit at 4.
                   Sel(f, 18, 3)
                   FindNext()
                   Sel(f, 27, 3)
                   FindNext()
                   Sel(f, 4, 3)

                   f.Current_rtb.Select(0, 0)
                   d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   ' The new dialog takes "two" from Text_DropDownArray, where the first search
                   ' put it.
                   Assert.Equal("two", d.txtSearch.Text)
                   d.cbMatchCase.Checked = True
                   ' With Match case on, only the lower-case "two" at 8 and 27 are hits; "Two" at
                   ' 4 and "TWO" at 18 are passed over.
                   Click(d, "ButtonFind_Click")
                   Sel(f, 8, 3)
                   Click(d, "ButtonFind_Click")
                   Sel(f, 27, 3)
                   d.cbMatchCase.Checked = False
                   d.Close()

                   f.Current_rtb.Select(0, 0)
                   d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   d.cbRegEx.Checked = True
                   d.txtSearch.Text = "^t\w+"
                   Click(d, "ButtonFind_Click")
                   Sel(f, 8, 3)
                   Click(d, "ButtonFind_Click")
                   Sel(f, 18, 3)
                   d.cbRegEx.Checked = False
                   d.Close()

                   ' All words: the line holding both words, with its longest word selected.
                   f.Current_rtb.Select(0, 0)
                   d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   d.cbAllWords.Checked = True
                   d.txtSearch.Text = "two  four"
                   Click(d, "ButtonFind_Click")
                   Sel(f, 22, 4)
                   Assert.Equal("Found All Words in ""two  four"" 1 time", f.StatusBar_Count.Text)
                   d.cbAllWords.Checked = False
                   d.Close()

                   ' Selected text only: "two three" is selected; the "e" of "one" before it is
                   ' not a hit.
                   f.Current_rtb.Select(8, 9)
                   d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   Assert.True(d.cbSelectedText.Enabled)
                   d.cbSelectedText.Checked = True
                   d.txtSearch.Text = "e"
                   Click(d, "ButtonFind_Click")
                   ' "two three" spans 8-16, so its two e's are at 15 and 16.
                   Sel(f, 15, 1)
                   Click(d, "ButtonFind_Click")
                   Sel(f, 16, 1)
                   d.Close()

                   ' Selected text and All words: the hit's line is looked up in the whole text.
                   f.Current_rtb.Text = "0123456789" & vbLf & "four two" & vbLf & "xxxxxxxxxxxx"
                   f.Current_rtb.Select(11, 21)
                   d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   d.cbSelectedText.Checked = True
                   d.cbAllWords.Checked = True
                   d.txtSearch.Text = "two  four"
                   Click(d, "ButtonFind_Click")
                   Sel(f, 11, 4)
                   d.cbAllWords.Checked = False
                   d.Close()
               End Sub, 60000)
    End Sub

    <Fact>
    Public Sub Replace_then_Replace_All_change_the_hits_and_undo_takes_them_back()
        RunSta(Sub()
                   ' Positions: "a cat, a cat" 0-11, LF 12, "cat" 13-15, LF 16, "dog" 17-19. "dog"
                   ' has the same length as "cat", so the later hits keep their positions after
                   ' each replacement.
                   Dim f = Main("a cat, a cat" & vbLf & "cat" & vbLf & "dog")
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmReplace)
                   d.txtSearch.Text = "cat"
                   d.txtReplace.Text = "dog"
                   Click(d, "ButtonFind_Click")
                   Sel(f, 2, 3)
                   ' Replace changes the selected hit, then selects the next one, at 9.
                   Click(d, "ButtonReplace_Click")
                   Assert.Equal("a dog, a cat" & vbLf & "cat" & vbLf & "dog", f.Current_rtb.Text)
                   Sel(f, 9, 3)
                   Click(d, "ButtonReplaceAll_Click")
                   Assert.Equal("a dog, a dog" & vbLf & "dog" & vbLf & "dog", f.Current_rtb.Text)
                   ' Replace All changed the two hits left (9 and 13), yet the count reads 3: the
                   ' single Replace before it is counted too.
                   Assert.Equal("Replaced ""cat"" 3 times", f.StatusBar_Count.Text)
                   d.Close()
                   ' The replacement text goes to the front of the replace history.
                   Assert.Equal("dog", Replace_DropDownArray(0))

                   ' Each replacement is one Undo step.
                   Assert.True(Can_Undo())
                   Click(f, "mnuUndo_Click")
                   ' The first Undo takes back both of Replace All's changes together. The second
                   ' takes back the single Replace, and then nothing is left to undo.
                   Assert.Equal("a dog, a cat" & vbLf & "cat" & vbLf & "dog", f.Current_rtb.Text)
                   Click(f, "mnuUndo_Click")
                   Assert.False(Can_Undo())
                   Assert.Equal("a cat, a cat" & vbLf & "cat" & vbLf & "dog", f.Current_rtb.Text)
                   ' Reassigned with change handling held off, so this puts back the text without
                   ' adding an undo step.
                   f.TextChanged_Inhibit = True
                   f.Current_rtb.Text = "a cat, a cat" & vbLf & "cat" & vbLf & "dog"
                   f.TextChanged_Inhibit = False

                   ' Regex groups in "Replace with".
                   f.Current_rtb.Select(0, 0)
                   d = Open(TalneRix.My.MyProject.Forms.frmReplace)
                   d.cbRegEx.Checked = True
                   d.txtSearch.Text = "(a) (c\w+)"
                   d.txtReplace.Text = "$2-$1"
                   Click(d, "ButtonFind_Click")
                   Click(d, "ButtonReplaceAll_Click")
                   Assert.Equal("cat-a, cat-a" & vbLf & "cat" & vbLf & "dog", f.Current_rtb.Text)
                   d.cbRegEx.Checked = False
                   d.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Find_All_lists_each_line_and_a_click_goes_to_its_hit()
        RunSta(Sub()
                   Dim f = Main(Sample)
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmFind)
                   d.txtSearch.Text = "TWO"
                   Click(d, "ButtonAll_Click")
                   ' The tab's menu item Name gives the file name shown in the per-file header.
                   Dim tab_name As String = TS_MenuItem(tab_num_sel).Name
                   ' The result lines are: a summary line, a blank line, a "n lines - name"
                   ' header, then each line with its number right-aligned in 7 characters and two
                   ' spaces before its text.
                   Assert.Equal({"Found ""TWO"" in 3 lines", "", "3 lines - " & tab_name,
                                 "      1  one Two", "      2  two three", "      3  TWO four two"}, Search_Result_array)
                   Dim results = TalneRix.My.MyProject.Forms.frmSearchResults
                   Assert.Equal(6, results.SearchListBox.Items.Count)
                   Assert.Equal("Found ""TWO"" 4 times", f.StatusBar_Count.Text)
                   results.Find_All_GoTo_Line(Search_Result_array(4), 4)
                   Sel(f, 8, 3)
                   results.Find_All_GoTo_Line(Search_Result_array(2), 2)
                   Sel(f, 4, 3)
                   results.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub File_Find_lists_hits_per_file_and_opens_one()
        RunSta(Sub()
                   Dim folder As String = NewFolder("filefind", "a.txt", "foo" & vbLf & "bar foo" & vbLf,
                                                    "b.txt", "nothing", "c.log", "x foo" & vbCrLf)
                   Dim f = Main("")
                   Dim a As String = Path.Combine(folder, "a.txt")
                   Dim c As String = Path.Combine(folder, "c.log")
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmFileFind)
                   d.txtSearch.Text = "foo"
                   d.txtFileFilter.Text = "*.txt|*.log"
                   d.txtPath.Text = folder
                   d.cbListLines.Checked = False
                   Click(d, "ButtonFindAll_Click")
                   ' Without listed lines, each file with hits gets a blank line and its header.
                   ' b.txt is scanned but not listed.
                   Assert.Equal({"Found ""foo"" in 3 lines in 2 files.  Scanned 3 files.", "",
                                 "2 lines - " & a, "", "1 line - " & c}, Search_Result_array)
                   d.Close()

                   ' The histories give the next dialog the same search.
                   d = Open(TalneRix.My.MyProject.Forms.frmFileFind)
                   Assert.Equal(folder, d.txtPath.Text)
                   Assert.Equal("*.txt|*.log", d.txtFileFilter.Text)
                   d.cbListLines.Checked = True
                   Click(d, "ButtonFindAll_Click")
                   Assert.Equal({"Found ""foo"" in 3 lines in 2 files.  Scanned 3 files.", "",
                                 "2 lines - " & a, "      1  foo", "      2  bar foo", "",
                                 "1 line - " & c, "      1  x foo"}, Search_Result_array)
                   d.Close()

                   ' Opening the hit opens a.txt in a tab. "foo" LF takes 0-3, and "bar foo"
                   ' starts at 4, so its "foo" is at 8.
                   TalneRix.My.MyProject.Forms.frmSearchResults.Find_All_GoTo_Line("      2  bar foo", 4)
                   Assert.Equal(a, TS_MenuItem(tab_num_sel).Name)
                   Sel(f, 8, 3)

                   ' A file that cannot be read is skipped, and the hits of the others stay.
                   Unreadable(folder, "b2.txt")
                   Dim closer As Timer = Message_Box_Closer()
                   d = Open(TalneRix.My.MyProject.Forms.frmFileFind)
                   d.cbListLines.Checked = False
                   Click(d, "ButtonFindAll_Click")
                   d.Close()
                   closer.Stop()
                   ' The link counts as scanned (4 files), but it adds no header, and the counts
                   ' of the others stay the same.
                   Assert.Equal({"Found ""foo"" in 3 lines in 2 files.  Scanned 4 files.", "",
                                 "2 lines - " & a, "", "1 line - " & c}, Search_Result_array)
               End Sub)
    End Sub

    <Fact>
    Public Sub File_Find_and_File_Replace_take_a_full_path_from_the_file_button_after_a_bar()
        RunSta(Sub()
                   Dim folder As String = NewFolder("fullpath", "a.txt", "foo")
                   ' Its folder's name holds a colon, as a drive does ("C:\") on Windows.
                   Dim other As String = Path.Combine(NewFolder("D:", "d.txt", "x foo"), "d.txt")
                   Dim f = Main("")
                   Dim closer As Timer = Message_Box_Closer()
                   ' What btnFileDialog writes for a file outside the folder: its full path after " | ".
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmFileFind)
                   d.txtSearch.Text = "foo"
                   d.txtFileFilter.Text = "a.txt | " & other
                   d.txtPath.Text = folder
                   d.cbListLines.Checked = False
                   Click(d, "ButtonFindAll_Click")
                   d.Close()
                   ' The full path is taken whole rather than joined to txtPath, and its header
                   ' shows that path.
                   Assert.Equal({"Found ""foo"" in 2 lines in 2 files.  Scanned 2 files.", "",
                                 "1 line - " & Path.Combine(folder, "a.txt"), "", "1 line - " & other}, Search_Result_array)

                   Dim r = Open(TalneRix.My.MyProject.Forms.frmFileReplace)
                   r.txtSearch.Text = "foo"
                   r.txtReplace.Text = "bar"
                   ' The filter holds only the full path, behind a leading space.
                   r.txtFileFilter.Text = " " & other
                   r.txtPath.Text = folder
                   Click(r, "ButtonFind_Click")
                   r.Close()
                   closer.Stop()
                   Assert.Equal(other, TS_MenuItem(tab_num_sel).Name)
                   ' File Replace's Find opens d.txt in a tab and selects "foo" in "x foo", at 2.
                   Sel(f, 2, 3)
               End Sub)
    End Sub

    <Fact>
    Public Sub File_Replace_changes_the_hits_file_by_file_and_no_other_file()
        RunSta(Sub()
                   Dim folder As String = NewFolder("filereplace", "a.txt", "x foo y foo", "b.txt", "none", "c.txt", "foo end")
                   Dim f = Main("")
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmFileReplace)
                   d.txtSearch.Text = "foo"
                   d.txtReplace.Text = "bar"
                   ' One name per filter entry keeps the order of the files.
                   d.txtFileFilter.Text = "a.txt|b.txt|c.txt"
                   d.txtPath.Text = folder
                   Click(d, "ButtonFind_Click")
                   ' The tab index is kept because tab_num_sel moves on to the next file after the
                   ' last Replace.
                   Dim a As Integer = tab_num_sel
                   Assert.Equal(Path.Combine(folder, "a.txt"), TS_MenuItem(a).Name)
                   Sel(f, 2, 3)
                   Click(d, "ButtonReplace_Click")
                   ' Each Replace changes the selected hit and selects the next: "x foo y foo" has
                   ' hits at 2 and 8.
                   Sel(f, 8, 3)
                   Click(d, "ButtonReplace_Click")
                   Assert.Equal("x bar y bar", RTB_Array(a).Text)
                   ' On to the next file with a hit: c.txt, not b.txt.
                   Assert.Equal(Path.Combine(folder, "c.txt"), TS_MenuItem(tab_num_sel).Name)
                   Sel(f, 0, 3)
                   ' b.txt has no hit, so it is never opened in a tab.
                   Assert.False(f.TabFileName_Exists(Path.Combine(folder, "b.txt")))
                   ' The count covers the two replacements made in a.txt.
                   Assert.Equal("Replaced ""foo"" 2 times", f.StatusBar_Count.Text)
                   d.Close()

                   ' Files that cannot be read, first and later in the list, are skipped: no hit is
                   ' taken from the tab that is open.
                   folder = NewFolder("filereplace_unreadable", "b.txt", "x foo", "d.txt", "foo")
                   Unreadable(folder, "a.txt")
                   Unreadable(folder, "c.txt")
                   Dim closer As Timer = Message_Box_Closer()
                   d = Open(TalneRix.My.MyProject.Forms.frmFileReplace)
                   d.txtFileFilter.Text = "a.txt|b.txt|c.txt|d.txt"
                   d.txtPath.Text = folder
                   ' The links a.txt and c.txt are passed over: the first Find lands in b.txt at
                   ' 2, and the next one in d.txt at 0.
                   Click(d, "ButtonFind_Click")
                   Assert.Equal(Path.Combine(folder, "b.txt"), TS_MenuItem(tab_num_sel).Name)
                   Sel(f, 2, 3)
                   Click(d, "ButtonFind_Click")
                   Assert.Equal(Path.Combine(folder, "d.txt"), TS_MenuItem(tab_num_sel).Name)
                   Sel(f, 0, 3)
                   d.Close()

                   ' A regex whose first hit in the next file is empty ends the run in this file.
                   folder = NewFolder("filereplace_regex", "a.txt", "aa", "b.txt", "b a")
                   d = Open(TalneRix.My.MyProject.Forms.frmFileReplace)
                   d.cbRegEx.Checked = True
                   ' b.txt begins with "b", where "a+" fails and "z*" matches the empty text, so
                   ' its first hit is empty. The closer started above still dismisses any message
                   ' box here.
                   d.txtSearch.Text = "a+|z*"
                   d.txtFileFilter.Text = "a.txt|b.txt"
                   d.txtPath.Text = folder
                   Click(d, "ButtonFind_Click")
                   Click(d, "ButtonFind_Click")
                   Sel(f, 1, 1)
                   Click(d, "ButtonFind_Click")
                   Assert.Equal(Path.Combine(folder, "a.txt"), TS_MenuItem(tab_num_sel).Name)
                   Sel(f, 1, 1)
                   ' After the third Find the dialog is still on a.txt at 1,1, and its
                   ' DialogResult is OK.
                   Assert.Equal(DialogResult.OK, d.DialogResult)
                   d.Close()
                   closer.Stop()
               End Sub)
    End Sub

    <Fact>
    Public Sub Highlight_marks_every_hit_and_GoTo_moves_to_the_line()
        RunSta(Sub()
                   ' Positions: "ab ab" 0-4, LF 5, "xAB" 6-8, LF 9, "c" 10, Tab 11, "d" 12.
                   Dim f = Main("ab ab" & vbLf & "xAB" & vbLf & "c" & vbTab & "d")
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmHighlight)
                   d.txtSearch.Text = "ab"
                   Click(d, "ButtonOK_Click")
                   Assert.True(Highlight_Active(tab_num_sel))
                   ' Three hits with case ignored: 0, 3 and the "AB" at 7. The next assert shows
                   ' that highlighting leaves the text as it was.
                   Assert.Equal(3, Highlight_cnt)
                   Assert.Equal("ab ab" & vbLf & "xAB" & vbLf & "c" & vbTab & "d", f.Current_rtb.Text)
                   d.Close()
                   ' A pattern that also matches the empty text between the hits counts each hit once.
                   d = Open(TalneRix.My.MyProject.Forms.frmHighlight)
                   d.cbRegEx.Checked = True
                   d.txtSearch.Text = "(ab)*"
                   Click(d, "ButtonOK_Click")
                   Assert.Equal(3, Highlight_cnt)
                   d.cbRegEx.Checked = False
                   d.Close()

                   Dim g = Open(TalneRix.My.MyProject.Forms.frmGoTo)
                   g.txtLine.Text = "2"
                   g.txtColumn.Text = "3"
                   Click(g, "ButtonOK_Click")
                   Sel(f, 8, 0)
                   g.Close()
                   ' Column 5 of "c<Tab>d" with tab size 4 is the "d" after the tab.
                   TabSize = 4
                   g = Open(TalneRix.My.MyProject.Forms.frmGoTo)
                   g.txtLine.Text = "3"
                   g.txtColumn.Text = "5"
                   Click(g, "ButtonOK_Click")
                   Sel(f, 12, 0)
                   g.Close()
               End Sub)
    End Sub

    ' Highlight and Reset as the menu opens them: the dialog is modal, and its button is pressed
    ' from inside its message loop. After Reset the editor gets its loop back, so it can end.
    <Fact>
    Public Sub Highlight_Reset_clears_the_hits_and_hands_the_editor_back()
        RunSta(Sub()
                   Dim f = Main("ab ab")
                   ' The lambda reads this variable each time it fires, so changing it below makes
                   ' later ticks press Reset instead of OK.
                   Dim button As String = "ButtonOK"
                   Dim press As New Timer With {.Interval = 200}
                   AddHandler press.Tick, Sub()
                                              For Each d As frmHighlight In Application.OpenForms.OfType(Of frmHighlight)().ToList()
                                                  d.txtSearch.Text = "ab"
                                                  CType(d.Controls(button), Button).PerformClick()
                                              Next
                                          End Sub
                   press.Start()
                   ' PerformClick opens the dialog modally and returns only once a timer tick has
                   ' pressed its button and the dialog has closed.
                   f.mnuHighlight.PerformClick()
                   Assert.Equal("Highlighted ""ab"" 2 times", f.StatusBar_Count.Text)
                   button = "ButtonReset"
                   f.mnuHighlight.PerformClick()
                   press.Stop()
                   Assert.False(Highlight_Active(tab_num_sel))
                   Assert.Equal("", f.StatusBar_Count.Text)
               End Sub, 30000)
    End Sub

    <Fact>
    Public Sub Find_All_Matches_writes_header_and_numbered_lines_and_stops_at_the_limit()
        RunSta(Sub()
                   Option_MatchCase = False
                   Option_AllWords = False
                   ' RegEx: one entry per line however many hits it holds.
                   Option_RegEx = True
                   Text_DropDownArray = {"o+"}
                   ReDim Search_Result_array(10)
                   ' Starting at 2 leaves entries 0 and 1 for the caller's summary and blank line.
                   Search_Result_inx = 2
                   Search_cnt_total = 0
                   Find_All_Matches("foo boo" & vbLf & "x" & vbLf & "o", "f.txt", "Find")
                   Assert.Equal({Nothing, "", "2 lines - f.txt", "      1  foo boo", "      3  o"}, Search_Result_array.Take(5).ToArray())
                   ' After the call, the index points at the last line written: the header at 2
                   ' and lines at 3 and 4.
                   Assert.Equal(4, Search_Result_inx)
                   ' The total is 2 though there are three hits, so it counts lines.
                   Assert.Equal(2, Search_cnt_total)
                   Assert.Equal("o+", Search_Text_Last_FindAll)
                   Option_RegEx = False

                   ' All words: lines holding every word, in any order and case.
                   Option_AllWords = True
                   All_Words_Array = {"b", "a"}
                   Text_DropDownArray = {"b"}
                   ReDim Search_Result_array(10)
                   Search_Result_inx = 2
                   Search_cnt_total = 0
                   Find_All_Matches("ab" & vbLf & "b" & vbLf & "B A", "f.txt", "Find")
                   ' "ab" holds both "b" and "a" as substrings, "b" holds only one, and "B A"
                   ' holds both with case ignored.
                   Assert.Equal({"2 lines - f.txt", "      1  ab", "      3  B A"}, Search_Result_array.Skip(2).Take(3).ToArray())
                   Option_AllWords = False

                   ' File Find without "List lines": the header only, the index stays put; the
                   ' count stops at Find_lines_max.
                   Dim max As Integer = Find_lines_max
                   ' The old limit is put back before the asserts, so a failing assert cannot
                   ' leave the shared limit at 2 for later tests.
                   Find_lines_max = 2
                   Str_Config(14) = "False"
                   Text_DropDownArray = {"a"}
                   ReDim Search_Result_array(10)
                   Search_Result_inx = 2
                   Search_cnt_total = 0
                   Find_All_Matches("a" & vbLf & "a" & vbLf & "a", "g.txt", "FileFind")
                   Find_lines_max = max
                   ' Three matching lines, but the header says 2 and no line entries follow: entry
                   ' 3 stays Nothing.
                   Assert.Equal({Nothing, "", "2 lines - g.txt", Nothing}, Search_Result_array.Take(4).ToArray())
                   Assert.Equal(2, Search_Result_inx)
                   Assert.Equal(2, Search_cnt_total)
               End Sub)
    End Sub

    <Fact>
    Public Sub Get_Next_Line_New_returns_the_line_with_its_LF_and_the_next_start()
        Dim nxt As Integer
        ' Positions are 1-based: from 1, "ab" and LF are returned, and the next start is 4, the
        ' "c".
        Assert.Equal("ab" & vbLf, PE_Get_word.Get_Next_Line_New("ab" & vbLf & "cd", 1, nxt))
        Assert.Equal(4, nxt)
        ' The last line has no LF and runs to the end.
        Assert.Equal("cd", PE_Get_word.Get_Next_Line_New("ab" & vbLf & "cd", 4, nxt))
        ' The next start is the text's length plus one: 5 + 1 = 6.
        Assert.Equal(6, nxt)
        ' From inside a line: the rest of it.
        Assert.Equal("b" & vbLf, PE_Get_word.Get_Next_Line_New("ab" & vbLf & "cd", 2, nxt))
        Assert.Equal(4, nxt)
        ' An empty line is its LF alone.
        Assert.Equal(vbLf, PE_Get_word.Get_Next_Line_New("a" & vbLf & vbLf, 3, nxt))
        Assert.Equal(4, nxt)
        ' Past the end, and empty text: "" and the start unchanged.
        Assert.Equal("", PE_Get_word.Get_Next_Line_New("ab" & vbLf, 4, nxt))
        ' "ab" LF has length 3, so start 4 is already past the end.
        Assert.Equal(4, nxt)
        Assert.Equal("", PE_Get_word.Get_Next_Line_New("", 1, nxt))
        Assert.Equal(1, nxt)
        ' A start below 1 reads from the first character.
        Assert.Equal("ab" & vbLf, PE_Get_word.Get_Next_Line_New("ab" & vbLf & "cd", 0, nxt))
        Assert.Equal(4, nxt)
        ' The same variable for both arguments, as the loops pass it.
        Dim pos As Integer = 1
        Dim lines As String = ""
        For i As Integer = 1 To 3
            ' pos is the start and also receives the next start, going 1 to 3 to 5. The third call
            ' starts past the end of the 4-character text and returns "".
            lines &= "[" & PE_Get_word.Get_Next_Line_New("x" & vbLf & "yz", pos, pos) & "]"
        Next
        Assert.Equal("[x" & vbLf & "][yz][]", lines)
    End Sub

    ' Tidy checks the files of the filter, a full path after " | " too, and lists tidy's report.
    <Fact>
    Public Sub Tidy_lists_the_report_of_each_file_of_the_filter()
        RunSta(Sub()
                   Dim broken As String = "<html><head><title>t</title></head><body><p>x</body></html>"
                   Dim folder As String = NewFolder("tidy", "a.html", broken)
                   Dim other As String = Path.Combine(NewFolder("tidy_other", "b.html", broken), "b.html")
                   ' Only the window's loading and its new tab are needed here, so the returned
                   ' form is not kept.
                   Main("")
                   Dim closer As Timer = Message_Box_Closer()
                   Dim d = Open(TalneRix.My.MyProject.Forms.frmTidy)
                   d.txtFileFilter.Text = "a.html | " & other
                   d.txtPath.Text = folder
                   Click(d, "ButtonOK_Click")
                   closer.Stop()
                   ' The report is read from the results window's list box after the closer stops.
                   Dim report() As String = TalneRix.My.MyProject.Forms.frmTidyResults.TidyListBox.Items.Cast(Of String)().ToArray()
                   Assert.Equal(" 2 files checked", report.Last())
                   Dim a As Integer = Array.IndexOf(report, Path.Combine(folder, "a.html"))
                   Dim b As Integer = Array.IndexOf(report, other)
                   ' The joined report is the assert's message, so a failure shows every line.
                   Assert.True(a > 0 AndAlso b > a, String.Join("|", report))
                   ' Only the lines from a.html's path up to b.html's path are searched, so each
                   ' file's warning is checked under its own name.
                   Assert.Contains(report.Skip(a).Take(b - a), Function(l) l.StartsWith("Tidy found 1 warning"))
                   Assert.Contains(report.Skip(b), Function(l) l.StartsWith("Tidy found 1 warning"))
               End Sub)
    End Sub

End Class
