' Drives the editor's main window through its own private handlers to check opening, saving,
' converting, backing up and listing files. Each test runs its body through RunSta and starts with
' Main, which shows the shared form and waits for it to finish loading. Most tests then write
' input files into one temporary folder with NewFile, open them through the recent-file handler
' with Open, and change the text with Edit or by setting the box directly. Results are read back
' from the disk byte for byte with Raw, and from the per-tab module state the form keeps
' (File_Format, File_UTF, RTB_Array, TS_MenuItem), indexed by the tab number Open returns. Private
' handlers are reached by reflection through Run, and dialogs are answered by timers that look for
' buttons among the open forms.
Imports System.Reflection
Imports System.Text

' Files and tabs: open, save, Save All, Convert, backups, binary files and the recent
' list, through the main window's own handlers.
Public Class FilesTests

    ''' <summary>
    ''' Evaluated once for the class, so every test shares one folder; the Guid in "N" form (32 hex
    ''' digits, no hyphens) keeps separate runs apart.
    ''' </summary>
    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "FilesTests_" & Guid.NewGuid().ToString("N"))

    ' Shows the main window of this (STA) thread and lets its timer restore the session, as at a
    ' start (tab numbers as in a new process; the runner's arguments, taken for a command-line
    ' file, are dropped). Backups go beside the file.
    Private Shared Function Main() As frmPgmEditWindow
        ' Both tab counters are module state that outlive a test, so they go back to zero before
        ' the form restores its session.
        tab_num_sel = 0
        tab_num_UB = 0
        ' The default form instance is the same object Edit reaches later, so both helpers work on
        ' one window.
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        f.Show()
        Command_Line_App = False
        ' form_loaded is a private instance field, read by reflection because the test has no
        ' other way to see it.
        Dim loaded As Reflection.FieldInfo = f.GetType().GetField("form_loaded", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Polls until the form reports it has loaded; the caller gets the form only after that.
        Wait(Function() CBool(loaded.GetValue(f)))
        ' Set after loading, so a value restored from the settings cannot override it for the
        ' test.
        Str_Config(75) = "1"
        Return f
    End Function

    ' Calls a Private member of the main window; its exception comes out as is.
    Private Shared Function Run(ByVal f As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' GetMethod looks only at non-public instance members, so a public handler name or a
        ' misspelt one gives Nothing and fails with NullReferenceException.
        Try
            Return f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
        Catch ex As TargetInvocationException
            ' Invoke wraps whatever the handler throws in TargetInvocationException; rethrowing
            ' the inner exception through ExceptionDispatchInfo keeps its type, message and stack,
            ' so Assert.ThrowsAny and message checks see the handler's own exception.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            ' Never reached after Throw; it is there only so that every path of the function
            ' returns a value.
            Return Nothing
        End Try
    End Function

    Private Shared Function NewFile(ByVal name As String, ByVal bytes() As Byte) As String
        ' Creating the folder on every call costs nothing when it already exists, and lets any
        ' test be the first to write.
        Directory.CreateDirectory(Dir)
        Dim p As String = Path.Combine(Dir, name)
        ' WriteAllBytes refuses to overwrite a read-only file, so an existing file's attributes
        ' are reset before it is written again.
        If File.Exists(p) Then File.SetAttributes(p, FileAttributes.Normal)
        File.WriteAllBytes(p, bytes)
        Return p
    End Function

    Private Shared Function NewFile(ByVal name As String, ByVal text As String, ByVal enc As Encoding) As String
        ' With no encoding there is no byte order mark; otherwise the preamble leads, for example
        ' EF BB BF for New UTF8Encoding(True) and FF FE for Encoding.Unicode.
        Dim bom() As Byte = If(enc Is Nothing, New Byte() {}, enc.GetPreamble())
        ' Without an encoding the text goes out as ASCII, which turns any non-ASCII character into
        ' "?", so callers passing Nothing use only ASCII text.
        Dim body() As Byte = If(enc, Encoding.ASCII).GetBytes(text)
        Return NewFile(name, bom.Concat(body).ToArray())
    End Function

    ' The file's bytes one for one (no byte order mark is skipped).
    Private Shared Function Raw(ByVal p As String) As String
        ' Code page 28591 maps each byte 0 to 255 to the character of the same value, so CR, LF
        ' and BOM bytes can be compared as strings.
        Return Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(p))
    End Function

    ' Opens the file the way File > 1 2 3 ... does, and returns its tab.
    Private Shared Function Open(ByVal f As frmPgmEditWindow, ByVal p As String) As Integer
        ' The text has the same shape as a recent-list entry, number then two spaces then the
        ' path, as the check on mnuRecent2 shows.
        f.mnuRecent1.Text = "1  " & p
        Run(f, "mnuRecent_Click", f.mnuRecent1, EventArgs.Empty)
        ' The handler selects the tab it opens, so the selected tab number afterwards is the new
        ' tab.
        Return tab_num_sel
    End Function

    ' Changes a tab's text as an edit would (the line-change bars are left out).
    Private Shared Sub Edit(ByVal tab As Integer, ByVal text As String)
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        ' The flag is cleared straight after the assignment; the tab still counts as changed,
        ' which the LightPink check after Edit relies on.
        f.TextChanged_Inhibit = True
        RTB_Array(tab).Text = text
        f.TextChanged_Inhibit = False
    End Sub

    <Fact>
    Public Sub Open_tells_format_encoding_binary_and_read_only()
        RunSta(Sub()
                   Dim f = Main()
                   ' CR LF endings with no BOM are expected to read as format 0 and encoding 0,
                   ' shown as Windows and ANSI.
                   Dim t As Integer = Open(f, NewFile("crlf.txt", "a" & vbCrLf & "b" & vbCrLf, Nothing))
                   Assert.Equal(0, File_Format(t))
                   Assert.Equal(0, File_UTF(t))
                   Assert.Equal("Windows", f.StatusBar_Win.Text)
                   Assert.Equal("ANSI", f.StatusBar_UTF.Text)

                   ' Only LF endings, and no final line end, still read as Unix (format 1).
                   t = Open(f, NewFile("lf.txt", "a" & vbLf & "b", Nothing))
                   Assert.Equal(1, File_Format(t))
                   Assert.Equal("Unix", f.StatusBar_Win.Text)

                   ' The BOM picks UTF-8 (encoding 1), and the "é" must come through decoded
                   ' rather than as two bytes.
                   t = Open(f, NewFile("bom.txt", "é" & vbCrLf & "x", New UTF8Encoding(True)))
                   Assert.Equal(0, File_Format(t))
                   Assert.Equal(1, File_UTF(t))
                   Assert.Equal("UTF-8", f.StatusBar_UTF.Text)
                   Assert.StartsWith("é", RTB_Array(t).Text)
                   Assert.False(RTB_Array(t).ReadOnly)

                   ' The NUL byte is what makes this binary; the "nul" case in File_is_ASCII_rules
                   ' expects False and format 4 for the same reason.
                   Dim bin As String = NewFile("small.bin", New Byte() {&H41, 0, &HFF, 10})
                   t = Open(f, bin)
                   Assert.True(Hex_View_rtb(t))
                   Assert.True(RTB_Array(t).ReadOnly)
                   Assert.Equal(4, File_Format(t))
                   Assert.Equal("Binary file", f.StatusBar_Win.Text)
                   ' Bytes are shown as two-digit uppercase hex pairs separated by spaces, here 41
                   ' 00 FF 0A.
                   Assert.StartsWith("41 00 FF 0A", RTB_Array(t).Text)
                   Assert.True(f.mnuHexView.Checked)

                   ' The read-only attribute on disk makes the box read-only and shows in the
                   ' window title.
                   Dim ro As String = NewFile("ro.txt", "read only" & vbCrLf, Nothing)
                   File.SetAttributes(ro, FileAttributes.ReadOnly)
                   t = Open(f, ro)
                   Assert.True(RTB_Array(t).ReadOnly)
                   Assert.Contains("Read-only", f.Text)
                   ' Reset so the folder's files can be overwritten by later NewFile calls.
                   File.SetAttributes(ro, FileAttributes.Normal)

                   ' Lock makes the text read-only, and unlocking gives it back at once.
                   t = Open(f, NewFile("lock.txt", "text" & vbCrLf, Nothing))
                   ' PerformClick goes through the menu item's own Click handler, as a user's
                   ' click would.
                   f.mnuLock.PerformClick()
                   Assert.True(RTB_Array(t).ReadOnly)
                   f.mnuLock.PerformClick()
                   Assert.False(RTB_Array(t).ReadOnly)
               End Sub)
    End Sub

    <Fact>
    Public Sub Save_and_Save_All_keep_line_ends_and_encoding()
        RunSta(Sub()
                   Dim f = Main()
                   Dim lf As String = NewFile("save_lf.txt", "a" & vbLf & "b" & vbLf, Nothing)
                   Dim t1 As Integer = Open(f, lf)
                   ' The editor holds lines with LF, so the new text looks the same as the file's
                   ' endings; the Save must still write LF because the file was loaded as Unix.
                   Edit(t1, "x" & vbLf & "y" & vbLf)
                   Run(f, "mnuSave_Click", f.mnuSave, EventArgs.Empty)
                   Assert.Equal("x" & vbLf & "y" & vbLf, Raw(lf))
                   ' After a save the tab's saved-text snapshot must equal what the box shows.
                   Assert.Equal(RTB_Array(t1).Text, Spec_Text_after_Load_or_Save(t1))

                   ' UTF-16 LE with CR LF, and UTF-8 with a BOM and Mac CR: both come back as loaded.
                   Dim u16 As String = NewFile("save_u16.txt", "ä" & vbCrLf & "b", Encoding.Unicode)
                   ' A file with only CR endings loads as format 2, which the next assert checks.
                   Dim mac As String = NewFile("save_mac.txt", "c" & vbCr & "d", New UTF8Encoding(True))
                   Dim t2 As Integer = Open(f, u16)
                   Dim t3 As Integer = Open(f, mac)
                   Assert.Equal(2, File_Format(t3))
                   ' Both edits use LF; Save All must turn them back into each file's own line end
                   ' and encoding.
                   Edit(t2, "ä" & vbLf & "b2")
                   Edit(t3, "c" & vbLf & "d3" & vbLf)
                   Edit(t1, "z" & vbLf)
                   ' Sender is Nothing; Save All has to save every changed tab, not only the
                   ' selected one, since t1 was edited last and t2 and t3 are not selected.
                   Run(f, "mnuSaveAll_Click", Nothing, EventArgs.Empty)

                   ' Expected bytes: FF FE, then "ä" CR LF "b2" in UTF-16 LE, since this file was
                   ' loaded as UTF-16 LE with Windows line ends.
                   Assert.Equal(New Byte() {&HFF, &HFE}.Concat(Encoding.Unicode.GetBytes("ä" & vbCrLf & "b2")).ToArray(), File.ReadAllBytes(u16))
                   ' Expected bytes: EF BB BF, then each LF of the edit written as CR, giving "c"
                   ' CR "d3" CR in UTF-8.
                   Assert.Equal(New Byte() {&HEF, &HBB, &HBF}.Concat(Encoding.UTF8.GetBytes("c" & vbCr & "d3" & vbCr)).ToArray(), File.ReadAllBytes(mac))
                   Assert.Equal("z" & vbLf, Raw(lf))
                   For Each t In {t1, t2, t3}
                       Assert.Equal(RTB_Array(t).Text, Spec_Text_after_Load_or_Save(t))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Convert_rewrites_the_line_ends()
        RunSta(Sub()
                   Dim f = Main()
                   Dim p As String = NewFile("conv.txt", "a" & vbCrLf & "b" & vbCrLf, Nothing)
                   Dim t As Integer = Open(f, p)
                   ' No Save follows; each Convert rewrites the file on disk at once, which Raw
                   ' checks straight after.
                   Run(f, "convertUnix_Click", Nothing, EventArgs.Empty)
                   Assert.Equal("a" & vbLf & "b" & vbLf, Raw(p))
                   Assert.Equal(1, File_Format(t))
                   Assert.Equal("Unix", f.StatusBar_Win.Text)
                   Run(f, "convertMac_Click", Nothing, EventArgs.Empty)
                   Assert.Equal("a" & vbCr & "b" & vbCr, Raw(p))
                   Assert.Equal("Mac", f.StatusBar_Win.Text)
                   Run(f, "convertWin_Click", Nothing, EventArgs.Empty)
                   Assert.Equal("a" & vbCrLf & "b" & vbCrLf, Raw(p))
                   Assert.Equal(0, File_Format(t))
                   ' FileDateTime gives the file's last-write time; the tab's stored time must
                   ' match the file just rewritten.
                   Assert.Equal(FileDateTime(p).Ticks, FileDateTime_Ticks(t))
                   Assert.Equal(RTB_Array(t).Text, Spec_Text_after_Load_or_Save(t))
               End Sub)
    End Sub

    <Fact>
    Public Sub Mac_file_opens_in_lines_and_saves_with_CR()
        RunSta(Sub()
                   Dim f = Main()
                   ' The same CR-only content is tried under two extensions, so both ways of
                   ' loading must split lines at a lone CR.
                   For Each name As String In {"mac_lines.txt", "mac_lines.c"}
                       Dim p As String = NewFile(name, "mac1" & vbCr & "mac2" & vbCr & "mac3" & vbCr, Nothing)
                       Dim t As Integer = Open(f, p)
                       Assert.Equal("Mac", f.StatusBar_Win.Text)
                       Assert.Equal(2, RTB_Array(t).GetLineFromCharIndex(RTB_Array(t).Text.IndexOf("mac3")))
                       Run(f, "mnuSave_Click", Nothing, EventArgs.Empty)
                       Assert.Equal("mac1" & vbCr & "mac2" & vbCr & "mac3" & vbCr, Raw(p))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Save_writes_a_backup_of_the_old_file()
        RunSta(Sub()
                   Dim f = Main()
                   ' Mode "2" keeps numbered backups beside the file (75 = "1"), at most two of
                   ' them.
                   Str_Config(74) = "2"
                   Str_Config(75) = "1"
                   Str_Config(Cfg_Num_TimeStamped_Backups) = "2"
                   Dim p As String = NewFile("bk.txt", "v0" & vbCrLf, Nothing)
                   Dim t As Integer = Open(f, p)
                   ' Trace: save 1 backs up v0 to .bak1; save 2 shifts v0 to .bak2 and puts v1 in
                   ' .bak1; save 3 drops v0, shifts v1 to .bak2 and puts v2 in .bak1.
                   For i = 1 To 3
                       Edit(t, "v" & i & vbLf)
                       Run(f, "FileSave", t)
                   Next
                   ' Two kept: the content before the last save first.
                   Assert.Equal("v2" & vbCrLf, Raw(p & ".bak1"))
                   Assert.Equal("v1" & vbCrLf, Raw(p & ".bak2"))
                   ' Saved with CR LF even though each edit used LF, because the file was loaded
                   ' with Windows line ends.
                   Assert.False(File.Exists(p & ".bak3"))
                   Assert.Equal("v3" & vbCrLf, Raw(p))
               End Sub)
    End Sub

    <Fact>
    Public Sub Backup_settings_first_save_only_off_and_backup_folder()
        RunSta(Sub()
                   Dim f = Main()
                   Str_Config(Cfg_Num_TimeStamped_Backups) = "5"
                   ' 1: the first save of the tab only, in App_root\BackupFiles (75 = 0), a folder made on demand.
                   Str_Config(74) = "1"
                   ' Five backups are allowed here, so getting only one comes from mode 1, not
                   ' from the count.
                   Str_Config(75) = "0"
                   Dim root As String = App_root
                   ' App_root is module state; it is pointed at the test folder only for the
                   ' saves.
                   App_root = Path.Combine(Dir, "root")
                   Dim p As String = NewFile("once.txt", "old" & vbCrLf, Nothing)
                   Dim t As Integer = Open(f, p)
                   Edit(t, "new" & vbLf)
                   Run(f, "FileSave", t)
                   Edit(t, "newer" & vbLf)
                   Run(f, "FileSave", t)
                   Dim bak As String = App_root & "\BackupFiles\once.txt"
                   ' Restored before any assert, so a failing check cannot leave the shared root
                   ' pointing at the temporary folder.
                   App_root = root
                   Assert.Equal("old" & vbCrLf, Raw(bak & ".bak1"))
                   Assert.False(File.Exists(bak & ".bak2"))
                   ' With 75 = "0" nothing is written beside the file itself.
                   Assert.False(File.Exists(p & ".bak1"))
                   ' 0: no backup.
                   Str_Config(74) = "0"
                   Str_Config(75) = "1"
                   Dim q As String = NewFile("off.txt", "old" & vbCrLf, Nothing)
                   t = Open(f, q)
                   Edit(t, "new" & vbLf)
                   Run(f, "FileSave", t)
                   ' Mode "0" writes no backup even on the tab's first save.
                   Assert.False(File.Exists(q & ".bak1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Binary_file_or_hex_view_is_never_written_by_Save()
        RunSta(Sub()
                   Dim f = Main()
                   Dim bytes() As Byte = {1, 0, 2, 3}
                   Dim p As String = NewFile("keep.bin", bytes)
                   Dim t As Integer = Open(f, p)
                   ' The handler is called directly with the tab, its path and its format (4
                   ' here); it must throw before touching the file.
                   Dim ex = Assert.ThrowsAny(Of Exception)(Sub() Run(f, "File_Save_based_on_format", t, p, File_Format(t)))
                   Assert.Contains("Hex view", ex.Message)
                   Assert.Equal(bytes, File.ReadAllBytes(p))
                   ' A text file switched to View > Hexadecimal is refused the same way.
                   Dim q As String = NewFile("hex.txt", "abc" & vbCrLf, Nothing)
                   t = Open(f, q)
                   ' Called with no arguments through the empty ParamArray; it switches the
                   ' selected tab, the one just opened, to hex view.
                   Run(f, "Process_HexView_Click")
                   Assert.True(Hex_View_rtb(t))
                   ' Format 0 is passed explicitly, so the refusal comes from the hex view alone
                   ' and not from the file being binary.
                   Assert.ThrowsAny(Of Exception)(Sub() Run(f, "File_Save_based_on_format", t, q, 0))
                   Assert.Equal("abc" & vbCrLf, Raw(q))
               End Sub)
    End Sub

    <Fact>
    Public Sub Recent_files_newest_first_without_duplicates_or_gaps()
        RunSta(Sub()
                   Dim f = Main()
                   ' Slots 101 to 110 hold the ten recent names; clearing them first keeps the
                   ' session's own list out of the checks.
                   For i = 101 To 110
                       Str_Config(i) = ""
                   Next
                   Dim a As String = NewFile("ra.txt", "a", Nothing)
                   Dim b As String = NewFile("rb.txt", "b", Nothing)
                   Dim c As String = NewFile("rc.txt", "c", Nothing)
                   For Each p In {a, b, c}
                       Open(f, p)
                   Next
                   ' Each open goes to the front, so three opens leave them newest first.
                   Assert.Equal({c, b, a}, {Str_Config(101), Str_Config(102), Str_Config(103)})
                   ' The same file, case aside, moves to the front and is not listed twice.
                   Add_Recent_Doc(UCase(a), 101)
                   ' Slot 104 stays empty: the matched entry is moved, not added again.
                   Assert.Equal({UCase(a), c, b, ""}, {Str_Config(101), Str_Config(102), Str_Config(103), Str_Config(104)})
                   ' Moves the original spelling back to the front, leaving a, c, b.
                   Add_Recent_Doc(a, 101)
                   ' A file gone from disk drops out when the File menu opens; the rest close up.
                   File.Delete(c)
                   ' The drop-down handler drops names whose file no longer exists and rebuilds
                   ' the menu items from what is left.
                   Run(f, "mnuFile_DropDown", f.mnuFile, EventArgs.Empty)
                   Assert.Equal({a, b, ""}, {Str_Config(101), Str_Config(102), Str_Config(103)})
                   Assert.Equal("2  " & b, f.mnuRecent2.Text)
                   ' Only two names remain, so the third item is hidden rather than shown empty.
                   Assert.False(f.mnuRecent3.Visible)
                   ' An empty slot is filled before the oldest entry is dropped; the 11th name drops the oldest.
                   Str_Config(102) = ""
                   ' The list is a, "", "" here; n1 goes in front and a moves up one, with no gap
                   ' left between them.
                   Add_Recent_Doc("n1", 101)
                   Assert.Equal({"n1", a, ""}, {Str_Config(101), Str_Config(102), Str_Config(103)})
                   ' After n10 the slots hold n10 down to n1; a, the eleventh name, has fallen off
                   ' the end.
                   For i = 2 To 10
                       Add_Recent_Doc("n" & i, 101)
                   Next
                   Assert.Equal("n10", Str_Config(101))
                   Assert.Equal("n1", Str_Config(110))
                   ' The list is full, so the oldest, n1, goes and n2 becomes last.
                   Add_Recent_Doc("n11", 101)
                   Assert.Equal("n2", Str_Config(110))
                   Assert.DoesNotContain(a, Enumerable.Range(101, 10).Select(Function(i) Str_Config(i)))
               End Sub)
    End Sub

    <Fact>
    Public Sub File_is_ASCII_rules()
        RunSta(Sub()
                   Dim f = Main()
                   ' Columns: file name, content, expected encoding code (a "3" also means the
                   ' file is written as big-endian UTF-16), expected result of File_is_ASCII, and
                   ' expected format.
                   Dim cases = {
                       ({"empty", "", "0", "True", "0"}),
                       ({"nul", "a" & Chr(0) & "b", "0", "False", "4"}),
                       ({"mixed", "a" & vbCrLf & "b" & vbLf, "0", "True", "3"}),
                       ({"crcrlf", "a" & vbCr & vbCrLf & "b" & vbCrLf, "0", "True", "0"}),
                       ({"cr", "a" & vbCr & "b", "0", "True", "2"}),
                       ({"oneline", "abc", "0", "True", "0"}),
                       ({"u16be", "a" & vbLf & "b", "3", "True", "1"})}
                   For Each c In cases
                       Dim enc As Encoding = If(c(2) = "3", Encoding.BigEndianUnicode, Nothing)
                       Dim p As String = NewFile(c(0) & ".rule", c(1), enc)
                       ' File_is_ASCII returns its verdict as the text "True" or "False", and sets
                       ' the format and encoding of the selected tab as it goes.
                       Assert.Equal(c(3), File_is_ASCII(p))
                       Assert.Equal(CInt(c(4)), File_Format(tab_num_sel))
                       ' Any file judged not text gets encoding code 4, whatever encoding it was
                       ' written with.
                       Assert.Equal(If(c(3) = "False", 4, CInt(c(2))), File_UTF(tab_num_sel))
                   Next
                   ' Unreadable: the reason comes back instead of True or False.
                   Dim msg As String = File_is_ASCII(Path.Combine(Dir, "missing.rule"))
                   Assert.NotEqual("True", msg)
                   Assert.NotEqual("False", msg)
                   ' Both attribute checks give False for a path that does not exist, rather than
                   ' throwing.
                   Assert.False(Rd_only(Path.Combine(Dir, "missing.rule")))
                   Assert.False(File_Hidden(Path.Combine(Dir, "missing.rule")))
                   Dim h As String = NewFile("plain.rule", "x", Nothing)
                   Assert.False(Rd_only(h))
                   File.SetAttributes(h, FileAttributes.ReadOnly)
                   Assert.True(Rd_only(h))
                   File.SetAttributes(h, FileAttributes.Normal)
               End Sub)
    End Sub

    <Fact>
    Public Sub Right_click_on_a_tab_keeps_its_menu_open()
        RunSta(Sub()
                   Dim f = Main()
                   Open(f, NewFile("menu.txt", "a" & vbLf, Nothing))
                   ' Mono shows the menu before the strip's MouseUp; Windows after it.
                   f.ContextMenuStrip2.Show(f.MenuStrip2, New Point(10, 10))
                   ' A right-button MouseUp on the strip while the menu shows must leave it open.
                   Run(f, "MenuStrip2_MouseUp", f.MenuStrip2, New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
                   Assert.True(f.ContextMenuStrip2.Visible)
                   ' A left-button MouseUp closes it.
                   Run(f, "MenuStrip2_MouseUp", f.MenuStrip2, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
                   Assert.False(f.ContextMenuStrip2.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub File_list_row_without_a_drive_letter_selects_its_tab()
        RunSta(Sub()
                   Dim f = Main()
                   Dim t1 As Integer = Open(f, NewFile("first.txt", "1" & vbLf, Nothing))
                   Dim t2 As Integer = Open(f, NewFile("second.txt", "2" & vbLf, Nothing))
                   Assert.Equal(t2, tab_num_sel)
                   ' Rows start with the bare file name; setting SelectedItem fires the list's
                   ' selection handler, which must find and select that file's tab.
                   f.FileListBox.SelectedItem = f.FileListBox.Items.Cast(Of String).First(Function(r) r.StartsWith("first.txt"))
                   Assert.Equal(t1, tab_num_sel)
               End Sub)
    End Sub

    <Fact>
    Public Sub Save_and_Convert_show_the_tab_unchanged()
        RunSta(Sub()
                   Dim f = Main()
                   Dim t As Integer = Open(f, NewFile("saved.txt", "a" & vbLf, Nothing))
                   For Each save As String In {"mnuSave_Click", "convertWin_Click"}
                       ' Set directly, not through Edit, so the form's own text-change handling
                       ' runs and marks the tab red.
                       RTB_Array(t).Text = "changed by " & save & vbLf
                       ' The colour can change after the assignment returns, so the test polls;
                       ' the Assert after each Wait checks the colour itself.
                       Wait(Function() TS_MenuItem(t).ForeColor = Color.Red)
                       Assert.Equal(Color.Red, TS_MenuItem(t).ForeColor)
                       ' Convert to Windows has to mark the tab saved just as Save does, since it
                       ' also rewrites the file.
                       Run(f, save, Nothing, EventArgs.Empty)
                       Wait(Function() TS_MenuItem(t).ForeColor = Color.Black)
                       Assert.Equal(Color.Black, TS_MenuItem(t).ForeColor)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Cancelled_Restore_Settings_gives_File_Open_back_its_folder()
        RunSta(Sub()
                   Dim f = Main()
                   f.CommonDialog1Open.InitialDirectory = Dir
                   ' Cancels the file dialog from inside its modal loop.
                   Dim closer As New Timer With {.Interval = 300}
                   AddHandler closer.Tick, Sub()
                                               For Each d As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                   ' Every open form other than the main window counts
                                                   ' as the dialog and is closed.
                                                   If d IsNot f Then d.Close()
                                               Next
                                           End Sub
                   closer.Start()
                   ' Returns only once the dialog has been closed by the timer.
                   Restore_Settings()
                   closer.Stop()
                   ' The Open dialog must keep the folder and multi-select it had before the
                   ' cancelled call.
                   Assert.Equal(Dir, f.CommonDialog1Open.InitialDirectory)
                   Assert.True(f.CommonDialog1Open.Multiselect)
               End Sub)
    End Sub

    ' Clicks the button of that text in the first dialog (any window but f) that shows it.
    Private Shared Function Answer(ByVal f As Form, ByVal button As String) As Timer
        ' Like the closer timer, this ticks inside a modal dialog's loop, every 300 ms until it
        ' finds the button.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If d Is f Then Continue For
                                   Dim b = Find(d, button)
                                   ' Stopping before the click keeps a later tick from clicking
                                   ' again while the dialog is closing.
                                   If b IsNot Nothing Then t.Stop() : b.PerformClick() : Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Find(ByVal c As Control, ByVal text As String) As Button
        For Each k As Control In c.Controls
            ' Mnemonic ampersands are removed, so "&Save" matches "Save".
            If TypeOf k Is Button AndAlso k.Text.Replace("&", "") = text Then Return CType(k, Button)
            ' Depth-first through child controls, so buttons inside panels are found too; the
            ' first match wins.
            Dim b = Find(k, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub Save_As_and_saves_in_the_background_show_the_tabs_unchanged()
        RunSta(Sub()
                   Dim f = Main()
                   ' Opens a new untitled tab, which becomes the selected tab.
                   Run(f, "mnuNew_Click", Nothing, EventArgs.Empty)
                   Dim t As Integer = tab_num_sel
                   ' A unique first line gives a file name that cannot already exist in the
                   ' folder.
                   Dim name As String = "saveas_" & Guid.NewGuid().ToString("N")
                   RTB_Array(t).Text = name & vbLf
                   Wait(Function() TS_MenuItem(t).ForeColor = Color.Red)
                   f.CommonDialog1Save.InitialDirectory = Dir
                   ' The timer waits for the Save dialog and presses its Save button, taking the
                   ' name it offers.
                   Answer(f, "Save")
                   Run(f, "mnuSaveAs_Click", Nothing, EventArgs.Empty)
                   ' The file is named after the first line and written with CR LF, although the
                   ' box held LF.
                   Assert.Equal(name & vbCrLf, Raw(Path.Combine(Dir, name)))
                   Wait(Function() TS_MenuItem(t).ForeColor = Color.Black)
                   Assert.Equal(Color.Black, TS_MenuItem(t).ForeColor)

                   ' An untitled tab saved from the background (tab menu Save) is shown first, so
                   ' its own first line is the name offered and the other tab is left as it was.
                   Run(f, "mnuNew_Click", Nothing, EventArgs.Empty)
                   Dim tb As Integer = tab_num_sel
                   Dim name_b As String = "back_" & Guid.NewGuid().ToString("N")
                   RTB_Array(tb).Text = name_b & vbLf
                   ' Opening another file leaves the untitled tab in the background when it is
                   ' saved.
                   Dim other As Integer = Open(f, NewFile("other.txt", "line one" & vbLf, Nothing))
                   Answer(f, "Save")
                   Run(f, "FileSave", tb)
                   Assert.Equal(name_b & vbCrLf, Raw(Path.Combine(Dir, name_b)))
                   ' Showing tb for its dialog must not change the other tab's saved snapshot.
                   Assert.Equal(RTB_Array(other).Text, Spec_Text_after_Load_or_Save(other))

                   ' A changed tab left for another is bold pink; Save All and the tab menu's Save
                   ' (FileSave of that tab) turn it white.
                   For Each save In {"mnuSaveAll_Click", "FileSave"}
                       Dim p1 As String = NewFile(save & "1.txt", "a" & vbLf, Nothing)
                       Dim t1 As Integer = Open(f, p1)
                       Edit(t1, save & vbLf)
                       Open(f, NewFile(save & "2.txt", "b" & vbLf, Nothing))
                       Assert.Equal(Color.LightPink, TS_MenuItem(t1).ForeColor)
                       ' FileSave takes the tab number; Save All takes a sender and event
                       ' arguments like a menu click.
                       If save = "FileSave" Then Run(f, save, t1) Else Run(f, save, Nothing, EventArgs.Empty)
                       Assert.Equal(save & vbLf, Raw(p1))
                       Assert.Equal(Color.White, TS_MenuItem(t1).ForeColor)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Coloured_file_keeps_its_last_line_end_through_Open_and_Save()
        RunSta(Sub()
                   Dim f = Main()
                   Dim p As String = NewFile("last.vb", "Module M" & vbCrLf & "End Module" & vbCrLf, Nothing)
                   Dim t As Integer = Open(f, p)
                   ' Opening a .vb file is expected to switch on colouring.
                   Assert.True(Add_Color_to_Rtf)
                   ' The final line end must still be in the box after the coloured load, as LF.
                   Assert.EndsWith("End Module" & vbLf, RTB_Array(t).Text)
                   Run(f, "mnuSave_Click", Nothing, EventArgs.Empty)
                   ' The save must give back the exact bytes of the original file, final CR LF
                   ' included.
                   Assert.Equal("Module M" & vbCrLf & "End Module" & vbCrLf, Raw(p))
               End Sub)
    End Sub

    <Fact>
    Public Sub Undo_and_Redo_give_back_the_exact_texts_of_a_menu_edit_and_typing_in_a_coloured_file()
        RunSta(Sub()
                   Dim f = Main()
                   Dim t As Integer = Open(f, NewFile("undo.vb", "Dim a = 1" & vbCrLf & "x" & vbCrLf, Nothing))
                   Dim rtb As RichTextBox = RTB_Array(t)
                   Dim texts As New List(Of String) From {rtb.Text}
                   ' Nothing to undo after the open.
                   Run(f, "mnuUndo_Click", Nothing, EventArgs.Empty)
                   Assert.Equal(texts(0), rtb.Text)
                   ' Index 4 is the "a" of "Dim a = 1".
                   rtb.Select(4, 1)
                   Run(f, "mnuUpperCase_Click", Nothing, EventArgs.Empty)
                   texts.Add(rtb.Text)
                   ' What KeyDown and the box do for a key typed at the end of line 2.
                   rtb.Select(11, 0)
                   ' These are set as KeyDown would set them before the box takes the character.
                   ActionName = Action.Typing
                   Selected_Text_KeyDown = ""
                   rtb.SelectedText = "y"
                   texts.Add(rtb.Text)
                   Assert.Equal("Dim A = 1" & vbLf & "xy" & vbLf, texts(2))
                   ' Two undos go back through texts(1), then texts(0), the text as opened.
                   For i As Integer = 1 To 0 Step -1
                       Run(f, "mnuUndo_Click", Nothing, EventArgs.Empty)
                       Assert.Equal(texts(i), rtb.Text)
                   Next
                   ' After undoing both steps there must be nothing left to undo.
                   Assert.False(Can_Undo())
                   ' Redo replays the upper-casing, then the typed "y", in that order.
                   For i As Integer = 1 To 2
                       Run(f, "mnuRedo_Click", Nothing, EventArgs.Empty)
                       Assert.Equal(texts(i), rtb.Text)
                   Next
                   ' The caret stands after the redone "y".
                   Assert.Equal(12, rtb.SelectionStart)
               End Sub)
    End Sub

End Class
