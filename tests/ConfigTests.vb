' Tests start-up and settings persistence against the program's shared globals. Every test runs
' inside InTempRoot, which points App_root at a new temporary folder on an STA thread. The test
' then calls SS_Main and inspects Str_Config, the tab lists Str_Config_list_7 and
' Str_Config_list_8, and the session values derived from them. Save_Config writes the file that a
' second SS_Main reads back. Update_Str_Config rebuilds the tab lists from the open tabs, and
' Backup_Config_files keeps numbered copies. Because all of this state is shared, InTempRoot puts
' App_root back and zeroes the tab counters after each body.
Imports System.Text

' Start-up and settings: SS_Main, the config file, the tab lists and the config backups.
Public Class ConfigTests

    ' Runs body on an STA thread with App_root pointing at a new empty folder, given to body; the
    ' tab counters it may set go back to those of a fresh start.
    Private Shared Sub InTempRoot(ByVal body As Action(Of String))
        ' A GUID in N format makes the folder name unique, so each run starts with no config file
        ' and no folders from an earlier test.
        Dim root As String = Path.Combine(Path.GetTempPath(), "ConfigTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        ' App_root is a shared global; keeping the old value lets Finally restore it even when an
        ' assertion in body throws.
        Dim old_root As String = App_root
        Try
            RunSta(Sub()
                       App_root = root
                       body(root)
                   End Sub)
        Finally
            App_root = old_root
            tab_num_UB = 0 : tab_num_sel = 0 : Initial_Load_Tab_Count = 0
        End Try
    End Sub

    <Fact>
    Public Sub Start_without_config_gives_defaults_every_reader_accepts()
        InTempRoot(Sub(root)
                       ' Junk is planted before the start to show that SS_Main, with no config
                       ' file, overwrites these in-memory values with defaults rather than keeping
                       ' them.
                       Str_Config(21) = "junk"
                       Str_Config_list_7 = {"x", "y"}
                       SS_Main()

                       ' The config path and KeyWordsPath are App_root with a backslash and a
                       ' fixed name appended.
                       Assert.Equal(root & "\PgmEdit_Config.txt", PE_Config_File_PathName)
                       Assert.Equal(root & "\KeyWords", KeyWordsPath)
                       For Each folder As String In {"Macros", "KeyWords", "LangSet", "dic", "Temp", "Sessions", "BackupSettings", "BackupFiles", "SupportFiles"}
                           Assert.True(Directory.Exists(root & "/" & folder), folder)
                       Next
                       ' SS_Main creates the folder tree but does not write a config file when
                       ' none exists.
                       Assert.False(File.Exists(root & "/PgmEdit_Config.txt"))
                       ' All 200 slots, 0 to 199, must hold a string so the conversions below do
                       ' not meet Nothing.
                       For i As Integer = 0 To 199
                           Assert.NotNull(Str_Config(i))
                       Next
                       ' The readers: CBool, CInt, Color.FromArgb(CInt(...)).
                       For Each i As Integer In {14, 15, 16, 17, 18, 20, 23, 28, 35, 36, 37, 38, 46, 47, 48, 49, 50, 72, 84, 85, 122, 123, 124, 155}
                           ' These loops assert nothing directly: a default that CBool, CInt or
                           ' the colour conversion cannot read throws InvalidCastException and
                           ' fails the test.
                           Dim flag As Boolean = CBool(Str_Config(i))
                       Next
                       For Each i As Integer In {30, 31, 32, 33, 34, 35, 36, 37, 39, 40, 41, 42, 91}
                           ' Color.FromArgb accepts any Integer, so the check here is that CInt
                           ' can parse the stored default.
                           Dim argb As Color = Color.FromArgb(CInt(Str_Config(i)))
                       Next
                       For Each i As Integer In {19, 21, 22, 45, 70, 71, 73, 74, 75, 76, 77, 78, 79, 92, 93, 151, 152, 153, 154}
                           Dim number As Integer = CInt(Str_Config(i))
                       Next
                       Assert.Equal("True", Str_Config(28))
                       ' frmOptions refuses anything outside these ranges.
                       Assert.True(CInt(Str_Config(19)) >= 1 AndAlso CInt(Str_Config(22)) > CInt(Str_Config(19)))
                       ' Cfg_Num_Cfg_Backups and Cfg_Num_TimeStamped_Backups are index constants
                       ' into Str_Config; both defaults must lie in 1 to 9.
                       Assert.InRange(CInt(Str_Config(Cfg_Num_Cfg_Backups)), 1, 9)
                       Assert.InRange(CInt(Str_Config(Cfg_Num_TimeStamped_Backups)), 1, 9)
                       Assert.InRange(CInt(Str_Config(73)), 1, 99)
                       ' Index 26 must split on spaces into exactly three fields whose first
                       ' parses as a Single.
                       Dim font_fields() As String = Split(Str_Config(26))
                       Assert.Equal(3, font_fields.Length)
                       Assert.InRange(CSng(font_fields(0)) / 2, 1.0F, 32.0F)
                       ' No tabs to restore, and the session values taken from the defaults.
                       Assert.Equal({""}, Str_Config_list_7)
                       ' The empty tab list is a one-element array holding an empty string, and
                       ' its position list is the matching single "0 0 0 0".
                       Assert.Equal({"0 0 0 0"}, Str_Config_list_8)
                       ' TabSize is read from Str_Config(21); the next test stores 8 there and
                       ' gets 8 back.
                       Assert.Equal(4, TabSize)
                       Assert.True(TabExpand)
                       Assert.Equal(20, Font_Size_SessionFixed)
                       Assert.Equal("Courier New", Font_Name_SessionFixed)
                       Assert.True(Font_Width_SessionFixed > 0 AndAlso Font_Height_SessionFixed > 0)
                       ' The session font size is written into RTF_header as an \fs control word,
                       ' so size 20 appears as \fs20.
                       Assert.Contains("\fs20 ", RTF_header)
                       ' The next test shows Str_Config(151) driving the window's Left, 30 giving
                       ' 30.
                       Assert.Equal(New Rectangle(4, 42, 1133, 672), TalneRix.My.MyProject.Forms.frmPgmEditWindow.Bounds)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Saved_config_comes_back_at_the_next_start()
        InTempRoot(Sub(root)
                       ' The first start lays down the defaults; the test then changes a spread of
                       ' indices, including the last, 199, and a path with spaces, to show they
                       ' survive a write and a read unchanged.
                       SS_Main()
                       Str_Config(21) = "8"
                       Str_Config(26) = "24 10 19"
                       Str_Config(29) = "yyyy=mm"
                       Str_Config(101) = "C:\a b\c.txt"
                       Str_Config(151) = "30"
                       Str_Config(199) = "last"
                       ' List entries keep markers such as a trailing * or New? with a number;
                       ' they must come back exactly as written.
                       Str_Config_list_7 = {"/x/one.txt*", "New?3", "/x/two.txt"}
                       Str_Config_list_8 = {"12 3 0 0", "0 0 0 0", "7 0 2 0"}
                       Save_Config()

                       ' Clone takes a copy so the edits and the second start below cannot alter
                       ' the expected values.
                       Dim saved_config() As String = CType(Str_Config.Clone(), String())
                       ' These changes come after the save, so matching values afterwards can only
                       ' have come from the file.
                       Str_Config(21) = "2"
                       Str_Config_list_7 = {""}
                       SS_Main()
                       Assert.Equal(saved_config, Str_Config)
                       Assert.Equal({"/x/one.txt*", "New?3", "/x/two.txt"}, Str_Config_list_7)
                       Assert.Equal({"12 3 0 0", "0 0 0 0", "7 0 2 0"}, Str_Config_list_8)
                       ' Derived values are recomputed from the reloaded config: 8 from index 21,
                       ' 24 from the first field of index 26 and a Left of 30 from index 151.
                       Assert.Equal(8, TabSize)
                       Assert.Equal(24, Font_Size_SessionFixed)
                       Assert.Equal(30, TalneRix.My.MyProject.Forms.frmPgmEditWindow.Left)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Config_file_keeps_defaults_for_missing_keys_and_pads_list_8()
        InTempRoot(Sub(root)
                       ' Hand-written: blank, unknown and out-of-range keys are passed over.
                       File.WriteAllText(root & "/PgmEdit_Config.txt",
                           "21=3" & vbLf & vbLf & "xx=1" & vbLf & "250=9" & vbLf & "=5" & vbLf &
                           "L7=/a.txt" & vbLf & "L7=/b.txt*" & vbLf & "L8=4 0 0 0" & vbLf, Encoding.UTF8)
                       ' Only key 21 was given, so 22 keeps its default 80, and the two L7 lines
                       ' form the tab list in file order.
                       SS_Main()
                       Assert.Equal(3, TabSize)
                       Assert.Equal("80", Str_Config(22))
                       Assert.Equal({"/a.txt", "/b.txt*"}, Str_Config_list_7)
                       ' Two L7 entries but one L8 entry: the position list is padded with "0 0 0
                       ' 0" so both lists have the same length.
                       Assert.Equal({"4 0 0 0", "0 0 0 0"}, Str_Config_list_8)

                       ' A value its reader refuses gives way to all the defaults; the dictionary
                       ' index is brought into range.
                       File.WriteAllText(root & "/PgmEdit_Config.txt", "22=100" & vbLf & "26=big 8 16" & vbLf & "L7=/a.txt" & vbLf, Encoding.UTF8)
                       ' The file holds 22=100 and a non-numeric font size; afterwards 22 is back
                       ' at 80, the font at 20 and the L7 tab list dropped.
                       SS_Main()
                       Assert.Equal("80", Str_Config(22))
                       Assert.Equal(20, Font_Size_SessionFixed)
                       Assert.Equal({""}, Str_Config_list_7)
                       ' A value of 4 for index 79 is stored as 0, without the full reset to
                       ' defaults seen above.
                       File.WriteAllText(root & "/PgmEdit_Config.txt", "79=4" & vbLf, Encoding.UTF8)
                       SS_Main()
                       Assert.Equal("0", Str_Config(79))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Update_Str_Config_lists_the_open_tabs_in_strip_order()
        InTempRoot(Sub(root)
                       SS_Main()
                       Dim win As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                       ' The arrays are re-dimensioned and the strip emptied so tab numbering
                       ' starts afresh and the tabs made below are the only ones on the strip.
                       ReDim RTB_Array(9) : ReDim TS_MenuItem(9) : ReDim Spec_Text_after_Load_or_Save(9)
                       tab_num_UB = 0
                       win.MenuStrip2.Items.Clear()
                       ' As restored from {New?, b*, a, c}: tab k stands for entry 4 - k.
                       Str_Config_list_8 = {"0 0 0 0", "0 0 0 0", "5 0 0 0", "9 1 0 0"}
                       ' With Initial_Load_Tab_Count 4 the tabs count as restored ones, so a tab
                       ' never selected keeps its saved entry: a, tab 2, holds entry 2, "5 0 0 0",
                       ' and gets it back unchanged.
                       Initial_Load_Tab_Count = 4
                       Command_Line_App = False
                       ' Names are created in the reverse of the saved list, so tab 1 is c and tab
                       ' 4 is the untitled New? tab.
                       For Each name As String In {root & "/c.txt", root & "/a.txt", root & "/b.txt", "New?"}
                           Create_Tab(name)
                       Next
                       ' Tab 3 (b) was selected and its caret moved; tab 2 (a) was never selected; tab 1 (c) was closed.
                       Create_RTB_Array_Item_and_Add_Handlers(3)
                       ' Putting the caret at 6 in "one" & vbLf & "two" makes b's saved start 6 in
                       ' place of the restored 9.
                       RTB_Array(3).Text = "one" & vbLf & "two"
                       RTB_Array(3).Select(6, 0)
                       ' Tab 3 is tagged and made the selected tab; b is the entry that comes back
                       ' with a trailing *.
                       TS_MenuItem(3).Tag = "3 loaded"
                       tab_num_sel = 3
                       ' Closing is mimicked by taking the item off the strip and blanking its
                       ' Name, after which c no longer appears in the lists.
                       win.MenuStrip2.Items.Remove(TS_MenuItem(1))
                       TS_MenuItem(1).Name = ""
                       ' The maximized state is written to Str_Config(155) as "True".
                       win.WindowState = FormWindowState.Maximized

                       Update_Str_Config()
                       ' The untitled tab is listed as New? followed by its tab number, 4, and the
                       ' entries follow strip order.
                       Assert.Equal({"New?4", root & "/b.txt*", root & "/a.txt"}, Str_Config_list_7)
                       Assert.Equal(3, Str_Config_list_8.Length)
                       Assert.Equal("0 0 0 0", Str_Config_list_8(0))
                       Assert.Equal("6", Split(Str_Config_list_8(1))(0))
                       Assert.Equal("5 0 0 0", Str_Config_list_8(2))
                       Assert.Equal("True", Str_Config(155))

                       ' With every tab closed nothing is restored.
                       win.MenuStrip2.Items.Clear()
                       ' With an empty strip both lists return to the forms seen at a fresh start.
                       Update_Str_Config()
                       Assert.Equal({""}, Str_Config_list_7)
                       Assert.Equal({"0 0 0 0"}, Str_Config_list_8)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Config_backups_rotate_and_an_earlier_one_restores_the_settings()
        InTempRoot(Sub(root)
                       SS_Main()
                       Str_Config(Cfg_Num_Cfg_Backups) = "3"
                       Dim backups As String = root & "/BackupSettings/PgmEdit_Config"
                       ' Each pass saves a different index 21 value, so every backup can be told
                       ' apart by its "21=n" line.
                       For n As Integer = 1 To 3
                           Str_Config(21) = CStr(n)
                           Save_Config()
                           Backup_Config_files()
                       Next
                       ' 01 is the newest; with 3 kept the oldest is dropped at the next backup.
                       Str_Config(21) = "4"
                       Save_Config()
                       Backup_Config_files()
                       ' After four backups with three kept, 04 does not exist and 01, 02, 03 hold
                       ' 4, 3 and 2: each backup shifts the older copies up one number and drops
                       ' the one past the limit.
                       Assert.False(File.Exists(backups & "04.txt"))
                       ' File lines end in CRLF; wrapping "21=4" in them keeps it from matching
                       ' 121=4 or 21=40.
                       Assert.Contains(vbCrLf & "21=4" & vbCrLf, File.ReadAllText(backups & "01.txt"))
                       Assert.Contains(vbCrLf & "21=3" & vbCrLf, File.ReadAllText(backups & "02.txt"))
                       Assert.Contains(vbCrLf & "21=2" & vbCrLf, File.ReadAllText(backups & "03.txt"))

                       ' A session keeps its own backups.
                       Str_Config(2) = "Work"
                       ' With a session name in Str_Config(2), the backup is written under
                       ' Sessions/Work/BackupSettings.
                       Backup_Config_files()
                       Assert.True(File.Exists(root & "/Sessions/Work/BackupSettings/PgmEdit_Config01.txt"))

                       ' Restore Settings copies the chosen backup over the live config; the restart reads it.
                       FileCopy(backups & "03.txt", PE_Config_File_PathName)
                       ' Backup 03 holds 21=2, so TabSize 2 shows the restart read it; index 2
                       ' comes back empty because that backup was taken before the session name
                       ' was set.
                       SS_Main()
                       Assert.Equal(2, TabSize)
                       Assert.Equal("", Str_Config(2))
                   End Sub)
    End Sub

End Class
