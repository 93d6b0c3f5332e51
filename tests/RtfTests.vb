' Syntax colouring: the RTF built per language, the keyword and settings files, and the
' Color / Language Settings dialogs.
Public Class RtfTests

    ' Codes 0 plain, 1 keyword, 2 comment, 3 string, 5 search highlight (default config); under
    ' Mono a hit takes the highlight colour as its text colour.
    Private Const P As String = "\cf0\highlight0 ", K As String = "\cf1\highlight0 ", C As String = "\cf2\highlight0 ", S As String = "\cf3\highlight0 "
    ''' <summary>
    ''' Type.GetType("Mono.Runtime") finds a type only on Mono, which picks colour 4 as the text
    ''' colour there and colour 0 elsewhere; the background is colour 4 either way.
    ''' </summary>
    Private Shared ReadOnly H As String = If(Type.GetType("Mono.Runtime") Is Nothing, "\cf0", "\cf4") & "\highlight4 "
    ''' <summary>
    ''' The test dll's folder without a trailing separator, so appending "/KeyWords" gives exactly
    ''' one separator.
    ''' </summary>
    Private Shared ReadOnly Shipped As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)

    ' Points the program at root (the KeyWords and LangSet shipped beside the test dll by default)
    ' with the default colours, no tab and no highlight.
    Private Shared Function Setup(Optional ByVal root As String = Nothing) As String
        If root Is Nothing Then root = Shipped
        App_root = root
        KeyWordsPath = root & "\KeyWords"
        ' These are ARGB integers as strings: -16776961 is 0xFF0000FF (blue), -16744448 is
        ' 0xFF008000 (green), -6089451 is 0xFFA31515 (red 163, green 21, blue 21) and -256 is
        ' 0xFFFFFF00 (yellow), as the colour table test below shows.
        Str_Config(35) = "-16776961" : Str_Config(36) = "-16744448" : Str_Config(37) = "-6089451" : Str_Config(39) = "-256"
        ' Ten slots each, 0 to 9, all False or Nothing, so per-tab state left by an earlier test
        ' is dropped.
        ReDim Hex_View_rtb(9) : ReDim Highlight_Active(9) : ReDim Text_DropDownArray_HL(9)
        tab_num_sel = 0 : CL_inx = 0
        Highlight_InProcess = False : Highlight_Reset_InProcess = False
        TabSize = 4 : Font_Width_SessionFixed = 8
        ' Both are rebuilt after the root and the colour config change: the language list from the
        ' root's files and the colour codes from Str_Config.
        InitializeLanguage_Info_Array()
        Initialize_RTF_colors()
        Return root
    End Function

    ' A fresh App_root holding a copy of the shipped keyword files and an empty LangSet.
    Private Shared Function TempRoot() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "RtfTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root & "/LangSet")
        Directory.CreateDirectory(root & "/KeyWords")
        ' The keyword files are copied, so tests can add or overwrite files without touching the
        ' shipped folder.
        For Each f As String In Directory.GetFiles(Shipped & "/KeyWords")
            File.Copy(f, root & "/KeyWords/" & Path.GetFileName(f))
        Next
        Return root
    End Function

    ''' <summary>
    ''' Set_Language_and_Color picks the language from the file name, and Text_to_RTF builds
    ''' RTF_string; the header is checked and then cut off, so callers compare only the coloured
    ''' body.
    ''' </summary>
    Private Shared Function Body(ByVal file_name As String, ByVal text As String) As String
        Set_Language_and_Color(file_name)
        Text_to_RTF(text, 1)
        Assert.StartsWith(RTF_header, RTF_string)
        Return RTF_string.Substring(RTF_header.Length)
    End Function

    <Fact>
    Public Sub Vb_lines_colour_keyword_string_and_comment()
        Setup()
        ' Braces inside the string come out as \{ and \}; the keyword, the string and the comment
        ' each open with their own code and fall back to P after; the LF becomes \par plus CRLF.
        Assert.Equal(K & "Dim" & P & " s = " & S & """a\{b\}""" & P & " " & C & "' note" & P & "\par" & vbCrLf & K & "end" & P & " x",
                     Body("Form1.VB", "Dim s = ""a{b}"" ' note" & vbLf & "end x"))
        Assert.True(Add_Color_to_Rtf)
        Assert.Equal("VB", Current_Language_Name)
        ' The upper-case extension ".VB" still maps to the VB language.
        Assert.Equal(Current_Language_Name, Current_Language_Type_per_Extension)
    End Sub

    <Fact>
    Public Sub Scanner_rules_block_comments_word_bound_rem_escaped_strings_and_html_tags()
        Setup()
        ' A block comment runs across lines; a keyword after it is coloured; "x//y" ends the word at //.
        Assert.Equal(C & "/* a\par" & vbCrLf & "b */" & P & " " & K & "int" & P & " x" & C & "//y" & P,
                     Body("a.c", "/* a" & vbLf & "b */ int x//y"))
        ' C is case sensitive; an escaped quote stays inside the string, an open string ends at the LF.
        Assert.Equal("Int " & S & """a\\""b""" & P & " " & S & """c" & P & "\par" & vbCrLf & K & "int" & P,
                     Body("a.c", "Int ""a\""b"" ""c" & vbLf & "int"))
        ' "Rem" is a comment only as a whole word, in any case, as VB is not case sensitive.
        Assert.Equal("Remark " & C & "rem x" & P, Body("a.vb", "Remark rem x"))
        ' HTML tags are listed as "<body" and "</body"; ">" ends them and "<" starts them.
        Assert.Equal(K & "<body" & P & ">" & C & "<!-- c -->" & P & "Hi" & K & "</BODY" & P & ">", Body("a.htm", "<body><!-- c -->Hi</BODY>"))
    End Sub

    <Fact>
    Public Sub Txt_and_no_extension_stay_plain()
        Setup()
        Set_Language_and_Color("notes.txt")
        Assert.False(Add_Color_to_Rtf)
        Assert.Equal("none", Current_Language_Name)
        ' Hex view on tab 0 turns colouring off even for a .vb file, and CL_inx stays 0.
        Hex_View_rtb(0) = True
        Set_Language_and_Color("a.vb")
        Assert.False(Add_Color_to_Rtf)
        Assert.Equal(0, CL_inx)
        Hex_View_rtb(0) = False
        ' A name without a dot has no extension, so no language applies.
        Set_Language_and_Color("Makefile")
        Assert.False(Add_Color_to_Rtf)
        ' Minimal RTF escapes the backslash and turns the LF into \par, with no colour codes.
        Generate_Minimal_RTF("Dim a\b" & vbLf & "c")
        Assert.Equal(RTF_header & "Dim a\\b\par" & vbCrLf & "c", RTF_string)
    End Sub

    <Fact>
    Public Sub Add_Escape_chars_escapes_braces_backslash_tab_and_unicode()
        Assert.Equal("\\\{\}\tab x\u233?\u20013?\u-257?" & vbLf, Add_Escape_chars("\{}" & vbTab & "x" & ChrW(233) & ChrW(&H4E2D) & ChrW(&HFEFF) & vbLf))
        Assert.Equal("", Add_Escape_chars(""))
    End Sub

    <Fact>
    Public Sub Header_has_font_colour_table_32_tab_stops_and_ends_in_a_space()
        Setup()
        Str_Config(36) = "0" ' comments not coloured
        Initialize_RTF_colors()
        ' The size is given in half-points, so 19 comes out as \fs19.
        Assign_RTF_header("Courier New", 19)
        Assert.StartsWith("{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fmodern\fprq1\fcharset0 Courier New;}}", RTF_header)
        ' The table starts with an empty automatic entry, then 1 blue for keywords, 2 black
        ' because Str_Config(36) is 0, 3 red 163 for strings and 4 yellow for the highlight.
        Assert.Contains("{\colortbl ;\red0\green0\blue255;\red0\green0\blue0;\red163\green21\blue21;\red255\green255\blue0;}", RTF_header)
        ' Each "\tx" removed shortens the header by 3 characters, so the length difference divided
        ' by 3 counts the tab stops.
        Assert.Equal(32, (RTF_header.Length - RTF_header.Replace("\tx", "").Length) \ 3)
        Assert.EndsWith("\f0\fs19 ", RTF_header)
        ' With comments switched off, code 2 maps to the plain string, so comments are written
        ' like plain text.
        Assert.Equal(P, RTF_color(2))
        Assert.Equal("", RTF_color(22))
        Assert.Equal(H, RTF_color(5))
        Assert.Equal(P, RTF_color(50))
        ' The closing space keeps a body starting with a digit out of \fs.
        RunSta(Sub()
                   Dim r As New RichTextBox
                   r.Rtf = RTF_header & "1\tab 2\par" & vbCrLf & "}"
                   ' \tab becomes a tab character; the LF that \par produces is trimmed before the
                   ' comparison.
                   Assert.Equal("1" & vbTab & "2", r.Text.TrimEnd(ChrW(10)))
               End Sub)
    End Sub

    <Fact>
    Public Sub Search_highlight_code_5_only_while_highlight_runs_or_is_active()
        Setup()
        ' This is the search text for tab 0; while no highlight runs and none is active, code 5 is
        ' not used.
        Text_DropDownArray_HL(0) = "x"
        Option_MatchCase = False : Option_RegEx = False : Option_AllWords = False : Selected_text_Mode = False
        Assert.Equal(K & "If" & P & " a", Body("a.vb", "If a"))
        Highlight_Active(0) = True
        ' The hit inside the comment is highlighted too, and plain text follows it.
        Assert.Equal(K & "If" & P & " " & H & "x" & P & " " & C & "' " & H & "x" & P, Body("a.vb", "If x ' x"))
        Highlight_Reset_InProcess = True
        ' With Reset in progress, no hit is highlighted even while highlighting is active for the
        ' tab.
        Assert.Equal(K & "If" & P & " x " & C & "' x" & P, Body("a.vb", "If x ' x"))
        Highlight_Reset_InProcess = False
        Highlight_Active(0) = False
        Highlight_InProcess = True
        ' Whole-word matching is off, so the "x" inside "Ifx" is a hit.
        Assert.Contains(H & "x", Body("a.vb", "Ifx"))
        Highlight_InProcess = False
    End Sub

    <Fact>
    Public Sub Shipped_keyword_files_and_Lua_settings_are_found()
        Setup()
        ' Each built-in language and Lua.settings has a keyword file named after its first extension.
        For i As Integer = 1 To UBound(Lang_Info_Array)
            ' Each language's first extension is taken by trimming the list and splitting it on
            ' spaces.
            Set_Language_and_Color("a." & Split(Trim(Lang_Info_Array(i).Extensions))(0))
            Assert.True(Add_Color_to_Rtf, Lang_Info_Array(i).Lname)
            Assert.Equal(Lang_Info_Array(i).Lname, Current_Language_Name)
        Next
        Set_Language_and_Color("a.cpp")
        Assert.True(Add_Color_to_Rtf)
        ' SQL keywords match in any case ("FROM"), and "--" starts a comment that runs to the end
        ' of the line.
        Assert.Equal(K & "select" & P & " x " & K & "FROM" & P & " t " & C & "-- c" & P, Body("a.sql", "select x FROM t -- c"))
        ' Lua.settings is read only with CrLf between its seven lines.
        Assert.Equal(K & "local" & P & " x " & C & "--[[ a ]]" & P & " " & C & "-- b" & P, Body("a.lua", "local x --[[ a ]] -- b"))
        Assert.Equal("Lua", Current_Language_Name)
    End Sub

    <Fact>
    Public Sub Settings_language_with_its_keyword_file_wins_over_the_built_in()
        Dim root As String = Setup(TempRoot())
        ' Seven CrLf lines: the name, the space-padded extensions, block comment start, block
        ' comment end, line comment, an empty line and "False". The extension list also claims vb.
        File.WriteAllText(root & "/LangSet/Mine.settings", "Mine" & vbCrLf & " mine vb " & vbCrLf & "(*" & vbCrLf & "*)" & vbCrLf & "!" & vbCrLf & vbCrLf & "False")
        File.WriteAllText(root & "/KeyWords/KeyWords.mine", "begin" & vbLf & "end" & vbLf)
        InitializeLanguage_Info_Array()
        ' The keyword "begin" matches "BEGIN".
        Assert.Equal(K & "BEGIN" & P & " " & C & "(* c *)" & P & " " & C & "! e" & P, Body("a.mine", "BEGIN (* c *) ! e"))
        Assert.Equal("Mine", Current_Language_Name)
        ' .vb goes to Mine too, with Mine's comments and the exact extension's keyword file.
        Assert.Equal(K & "Dim" & P & " ' x " & C & "! y" & P, Body("a.vb", "Dim ' x ! y"))
        Assert.Equal("Mine", Current_Language_Name)
    End Sub

    <Fact>
    Public Sub Language_Settings_saves_keywords_and_settings_file()
        RunSta(Sub()
                   Dim root As String = Setup(TempRoot())
                   ' Mine starts with empty block comment lines, the third and fourth.
                   File.WriteAllText(root & "/LangSet/Mine.settings", "Mine" & vbCrLf & " mine " & vbCrLf & vbCrLf & vbCrLf & "!" & vbCrLf & vbCrLf & "False")
                   InitializeLanguage_Info_Array()
                   Add_Color_to_Rtf = False
                   Dim f As New frmLanguageSettings
                   f.Show()
                   ' A built-in: only its keywords are saved.
                   f.lstLanguages.SelectedIndex = f.lstLanguages.FindStringExact("VB")
                   ' A built-in language's comment fields cannot be edited.
                   Assert.True(f.txtBlockStart.ReadOnly)
                   f.txtKeyWords.Text &= vbCrLf & "Widget"
                   f.ButtonSave.PerformClick()
                   ' Widget is coloured straight after the save, so the keyword file was written
                   ' and read again.
                   Assert.Equal(K & "Widget" & P, Body("a.vb", "Widget"))
                   Add_Color_to_Rtf = False
                   ' A settings language: extensions lower-cased without dots, seven CrLf lines.
                   f.lstLanguages.SelectedIndex = f.lstLanguages.FindStringExact("Mine")
                   ' ".MINE .mn" is saved as " mine mn ": dots dropped, lower-cased and padded
                   ' with spaces.
                   f.txtExtensions.Text = ".MINE .mn"
                   f.txtBlockStart.Text = "(*"
                   f.txtBlockEnd.Text = "*)"
                   f.txtKeyWords.Text = "alpha beta"
                   f.ButtonSave.PerformClick()
                   Assert.Equal("Mine" & vbCrLf & " mine mn " & vbCrLf & "(*" & vbCrLf & "*)" & vbCrLf & "!" & vbCrLf & vbCrLf & "False",
                                File.ReadAllText(root & "/LangSet/Mine.settings"))
                   Assert.Equal(K & "beta" & P & " " & C & "(* x *)" & P, Body("a.mn", "beta (* x *)"))
                   f.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Color_Settings_OK_writes_rows_and_a_kind_switched_off_is_not_coloured()
        RunSta(Sub()
                   Setup()
                   Str_Config(30) = "-1" : Str_Config(31) = "-1" : Str_Config(32) = "-16777216" : Str_Config(33) = "-16776961"
                   Str_Config(34) = "-65536" : Str_Config(42) = "-1" : Str_Config(91) = "-23296"
                   Dim f As New frmColor
                   f.Show()
                   Dim boxes = f.tlpRows.Controls.OfType(Of CheckBox)().ToList()
                   ' Five check boxes in the rows, indexed in the order the comments on the next
                   ' two lines name.
                   Assert.Equal(5, boxes.Count)
                   boxes(1).Checked = False ' Comment
                   boxes(4).Checked = True  ' Change bars Off
                   ' Background changed too, so the restart notice is the main window's.
                   f.tlpRows.Controls.OfType(Of Label)().First(Function(l) l.BorderStyle = BorderStyle.FixedSingle).BackColor = Color.Red
                   f.ButtonOK.PerformClick()
                   Assert.Equal(DialogResult.OK, f.DialogResult)
                   ' Str_Config(30) took the label's red, -65536 (0xFFFF0000); unchecking Comment
                   ' wrote 0 into 36; 91 went from -23296 to -1; the rest keep their values.
                   Assert.Equal("-65536 -16776961 0 -6089451 -256 -1 -1", String.Join(" ", Str_Config(30), Str_Config(35), Str_Config(36), Str_Config(37), Str_Config(39), Str_Config(42), Str_Config(91)))
                   Initialize_RTF_colors()
                   ' With 36 at 0, the comment is written with the plain code.
                   Assert.Equal(K & "Dim" & P & " " & P & "' c" & P, Body("a.vb", "Dim ' c"))
               End Sub)
    End Sub

    ''' <summary>
    ''' Selects the one character at index i and returns its colour as an ARGB integer.
    ''' </summary>
    Private Shared Function ColourAt(ByVal rtb As RichTextBox, ByVal i As Integer) As Integer
        rtb.Select(i, 1)
        Return rtb.SelectionColor.ToArgb()
    End Function

    ' Gives the main window a new current box, shown in a form of its own, which is returned.
    Private Shared Function Hosted_Box(ByVal f As frmPgmEditWindow) As Form
        ' The box gets a size and is placed on a form that is then shown, so the RichTextBox has a
        ' window handle for Select and SelectionColor.
        f.Current_rtb = New RichTextBox With {.Size = New Size(300, 100)}
        Dim host As New Form
        host.Controls.Add(f.Current_rtb)
        host.Show()
        ' Per-tab paste state is reset to ten empty slots for the new box.
        ReDim First_Paste_Full_SelectedRtf(9)
        Return host
    End Function

    <Fact>
    Public Sub Highlight_shows_on_Mono_in_the_set_colour_and_Reset_takes_it_away()
        RunSta(Sub()
                   Setup()
                   Str_Config(39) = CStr(Color.Magenta.ToArgb())
                   Initialize_RTF_colors()
                   Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                   Dim host As Form = Hosted_Box(f)
                   Set_Language_and_Color("notes.txt")
                   ' Inhibiting TextChanged keeps the main window's change handling out while the
                   ' test rewrites the text.
                   f.TextChanged_Inhibit = True
                   f.Current_rtb.Text = "alpha beta" & vbLf & "beta"
                   Text_DropDownArray_HL(tab_num_sel) = "beta"
                   Option_MatchCase = False : Option_RegEx = False : Option_AllWords = False : Selected_text_Mode = False
                   Highlight_InProcess = True
                   Highlight_Current_rtb()
                   Highlight_InProcess = False
                   ' "alpha " is 6 characters, so 6 is the first "beta"; "alpha beta" plus its LF
                   ' is 11, so 11 is the second.
                   Assert.Equal(Color.Magenta.ToArgb(), ColourAt(f.Current_rtb, 6))
                   Assert.Equal(Color.Magenta.ToArgb(), ColourAt(f.Current_rtb, 11))
                   Dim plain As Integer = ColourAt(f.Current_rtb, 0)
                   Assert.NotEqual(Color.Magenta.ToArgb(), plain)
                   Highlight_Reset_InProcess = True
                   Highlight_Current_rtb()
                   Highlight_Reset_InProcess = False
                   f.TextChanged_Inhibit = False
                   ' After Reset the former hit has the same colour as plain text again.
                   Assert.Equal(plain, ColourAt(f.Current_rtb, 6))
                   host.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub Highlight_reset_and_trim_keep_the_text_and_its_colours()
        RunSta(Sub()
                   Setup()
                   Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                   Dim host As Form = Hosted_Box(f)
                   Dim rtb As RichTextBox = f.Current_rtb
                   ' Loaded as load_file does for a coloured file: the lines shown first, then all.
                   Set_Language_and_Color("a.vb")
                   ' 40 "If" lines make the text longer than the visible lines, and the two
                   ' trailing spaces give Trim something to remove from the last line.
                   Dim text As String = "Dim s = ""x"" ' note" & vbLf & "End" & vbLf & String.Join(vbLf, Enumerable.Repeat("If", 40)) & "  "
                   rtb.Text = text
                   ' Colours only the lines on view; the text must come through unchanged.
                   Update_Visible_Text_Color()
                   Assert.Equal(text, rtb.Text)
                   Assert.Equal(-16776961, ColourAt(rtb, 0))
                   Text_to_RTF(rtb.Text, 1)
                   ' RTF_end closes the document that Text_to_RTF opened.
                   rtb.Rtf = RTF_string & RTF_end
                   Dim loaded As String = rtb.Text
                   Assert.Equal(text, loaded)
                   Dim check = Sub(expected As String)
                                   Assert.Equal(expected, rtb.Text)
                                   Assert.Equal(-16776961, ColourAt(rtb, 0))             ' Dim
                                   ' "Dim s = " is 8 characters, so 8 is the opening quote; the
                                   ' string "x" and a space fill 8 to 11, so 12 is the apostrophe.
                                   Assert.Equal(-6089451, ColourAt(rtb, 8))              ' "x"
                                   Assert.Equal(-16744448, ColourAt(rtb, 12))            ' ' note
                                   Assert.Equal(-16776961, ColourAt(rtb, expected.IndexOf("End")))
                                   Assert.Equal(-16776961, ColourAt(rtb, expected.IndexOf("If")))
                               End Sub
                   check(loaded)
                   ' Search > Highlight and its Reset rewrite the whole text through Process_Color.
                   Text_DropDownArray_HL(tab_num_sel) = "note"
                   Option_MatchCase = False : Option_RegEx = False : Option_AllWords = False : Selected_text_Mode = False
                   f.TextChanged_Inhibit = True
                   Highlight_InProcess = True
                   Highlight_Current_rtb()
                   Highlight_InProcess = False
                   check(loaded)
                   Highlight_Reset_InProcess = True
                   Highlight_Current_rtb()
                   Highlight_Reset_InProcess = False
                   check(loaded)
                   ' Trim rewrites the last line through Process_Color.
                   Trim_Trailing_Spaces()
                   f.TextChanged_Inhibit = False
                   ' Only the two spaces after the last "If" are removed.
                   check(loaded.Replace("If  ", "If"))
                   host.Close()
               End Sub)
    End Sub

End Class
