Module SubMain

#Region "Settings and session values"
    ''' <summary>
    ''' Every setting as a string, by index: booleans as "True"/"False", colours as signed ARGB
    ''' integers in text, choices as digit codes. SS_Main gives each index the code reads a default
    ''' before the config file is laid over it; Save_Config writes them all back.
    ''' </summary>
    Friend Str_Config(199) As String
    ''' <summary>
    ''' The open tabs at the last close, in strip order from the left; "*" marks the selected one
    ''' and a "New?" name an unsaved tab. {""} means no tabs to restore.
    ''' </summary>
    Friend Str_Config_list_7() As String = {""}
    ''' <summary>
    ''' The caret and scroll positions of those tabs at the same indexes, four integers one blank
    ''' apart as Get_Current_Positions gives them; "0 0 0 0" means none.
    ''' </summary>
    Friend Str_Config_list_8() As String = {"0 0 0 0"}

    ''' <summary>
    ''' The folder of the config and of Macros, KeyWords, LangSet, dic, Temp, Sessions and the
    ''' backups: the exe folder, without a trailing "\". SS_Main keeps a value already set.
    ''' </summary>
    Friend App_root As String = ""
    Friend ExePath As String = ""
    Friend ExeName As String = ""
    Friend PE_Config_File_PathName As String = ""
    Friend KeyWordsPath As String = ""

    Friend Skip_Version_Check As Boolean
    Friend VB_Command_Args As String = ""
    Friend Command_Line_App As Boolean
    Friend Command_Line_FilePath As String = ""
    Friend Command_Line_LineNumber As String = "1"
    Friend Command_Line_ColNumber As String = "1"
    Friend PgmEdit_Portable As String = ""

    ''' <summary>
    ''' Font and tab values fixed for the session at start-up; Options changes to the font wait for
    ''' a restart. The size is twice the points (the RTF \fs value), the width and height are the
    ''' character cell in pixels.
    ''' </summary>
    Friend Font_Name_SessionFixed As String = "Courier New"
    Friend Font_Size_SessionFixed As Integer = 20
    Friend Font_Width_SessionFixed As Integer = 8
    Friend Font_Height_SessionFixed As Integer = 16
    Friend TabSize As Integer = 4
    Friend TabExpand As Boolean = True

    ' Indexes of the two backup counts in Str_Config.
    Friend Const Cfg_Num_Cfg_Backups As Integer = 76
    Friend Const Cfg_Num_TimeStamped_Backups As Integer = 77

    Private ReadOnly App_Folders() As String = {"Macros", "KeyWords", "LangSet", "dic", "Temp", "Sessions", "BackupSettings", "BackupFiles", "SupportFiles"}
#End Region

    ''' <summary>
    ''' Sets the paths and makes the folders, fills the default settings and lays the config file
    ''' over them, then sets the session values and the window's place. A config that cannot be read,
    ''' or holds a value its reader refuses, gives way to the defaults.
    ''' </summary>
    Friend Sub SS_Main()
        If App_root = "" Then App_root = Application.StartupPath
        ExePath = Application.StartupPath
        ExeName = Path.GetFileName(Application.ExecutablePath)
        PE_Config_File_PathName = App_root & "\PgmEdit_Config.txt"
        KeyWordsPath = App_root & "\KeyWords"

        Try
            For Each folder_name As String In App_Folders
                Directory.CreateDirectory(App_root & "\" & folder_name)
            Next
            Set_Default_Config()
            If File.Exists(PE_Config_File_PathName) Then Read_Config_File(PE_Config_File_PathName)
            Apply_Config()
        Catch ex As Exception
            Set_Default_Config()
            Apply_Config()
        End Try

        InitializeLanguage_Info_Array()
    End Sub

    ''' <summary>
    ''' Empties every index, then sets the default of each one the code reads.
    ''' </summary>
    Private Sub Set_Default_Config()
        For i As Integer = 0 To UBound(Str_Config)
            Str_Config(i) = ""
        Next
        ' 2 session name, 3 start folder of the file dialogs, 51-65 bookmarks, 88 active macro,
        ' 101-110 recent files and 161-170 recent macros start empty.
        Str_Config(14) = "False"        ' File Find: list lines
        Str_Config(15) = "False"        ' match case
        Str_Config(16) = "False"        ' regular expressions
        Str_Config(17) = "False"        ' include subfolders
        Str_Config(18) = "False"        ' whole words
        Str_Config(19) = "1"            ' word-wrap left margin
        Str_Config(20) = "True"         ' Tab inserts spaces
        Str_Config(21) = "4"            ' tab size
        Str_Config(22) = "80"           ' word-wrap right margin
        Str_Config(23) = "True"         ' hex view limited to 320,000 bytes
        Str_Config(26) = "20 8 16"      ' font size x 2, cell width and height in pixels
        Str_Config(27) = "Courier New"  ' editor font
        Str_Config(28) = "True"         ' auto indent
        Str_Config(29) = "m-dd-yy"      ' date format
        Str_Config(30) = "-1"           ' colours: background, margin, line number, its centre, warning
        Str_Config(31) = "-1"
        Str_Config(32) = "-16777216"
        Str_Config(33) = "-16776961"
        Str_Config(34) = "-65536"
        Str_Config(35) = "-16776961"    ' keyword, comment, string colour; "0" = not coloured
        Str_Config(36) = "-16744448"
        Str_Config(37) = "-6089451"
        Str_Config(38) = "False"        ' hide the current-line label
        Str_Config(39) = "-256"         ' highlight colour
        Str_Config(40) = "-986896"      ' main menu colour
        Str_Config(41) = "-16776961"    ' current-line label colour
        Str_Config(42) = "-1"           ' current-line rectangle colour, "-1" = none
        Str_Config(45) = "1"            ' caption: 0 none, 1 folder, 2 first line, 3 both
        Str_Config(46) = "True"         ' toolbar groups Find-Replace, Edit, line numbers, Print, A-F
        Str_Config(47) = "True"
        Str_Config(48) = "True"
        Str_Config(49) = "True"
        Str_Config(50) = "True"
        Str_Config(70) = "0"            ' date-time format
        Str_Config(71) = "0"            ' help: 0 built-in, 1 web
        Str_Config(72) = "False"        ' version check and the days between checks
        Str_Config(73) = "7"
        Str_Config(74) = "1"            ' file backup: 0 off, 1 first save, 2 every save
        Str_Config(75) = "0"            ' backups in 0 BackupFiles, 1 the file's folder
        Str_Config(76) = "5"            ' settings backups kept
        Str_Config(77) = "3"            ' file backups kept
        Str_Config(78) = "10"           ' change bars kept
        Str_Config(79) = "0"            ' dictionary index
        Str_Config(84) = "True"         ' message when Overwrite mode starts
        Str_Config(85) = "True"         ' toolbar group File
        Str_Config(91) = "-23296"       ' change bar colour, "-1" = none
        Str_Config(92) = "1"            ' Go To line and column
        Str_Config(93) = "1"
        Str_Config(122) = "False"       ' Tidy: input xml, show warnings, quiet
        Str_Config(123) = "False"
        Str_Config(124) = "False"
        Str_Config(151) = "4"           ' window left, top, width, height
        Str_Config(152) = "42"
        Str_Config(153) = "1133"
        Str_Config(154) = "672"
        Str_Config(155) = "False"       ' start maximized

        Str_Config_list_7 = {""}
        Str_Config_list_8 = {"0 0 0 0"}
    End Sub

    ''' <summary>
    ''' Lays the file's "index=value" lines over Str_Config and takes its "L7=" and "L8=" lines, in
    ''' order, as the two lists. Lines with any other key are passed over.
    ''' </summary>
    Private Sub Read_Config_File(ByVal file_path As String)
        Dim list_7 As New List(Of String)
        Dim list_8 As New List(Of String)
        Dim eq_pos As Integer
        Dim key As String
        Dim value As String

        For Each config_line As String In File.ReadAllLines(file_path, Encoding.UTF8)
            ' The value may hold "=", so the line splits at the first one only.
            eq_pos = InStr(config_line, "=")
            If eq_pos < 2 Then Continue For
            key = Strings.Left(config_line, eq_pos - 1)
            value = Mid(config_line, eq_pos + 1)
            If key = "L7" Then
                list_7.Add(value)
            ElseIf key = "L8" Then
                list_8.Add(value)
            ElseIf IsNumeric(key) AndAlso CInt(key) >= 0 AndAlso CInt(key) <= UBound(Str_Config) Then
                Str_Config(CInt(key)) = value
            End If
        Next

        ' Session_Initial_Load reads list 8 at every index of list 7.
        If list_7.Count = 0 Then list_7.Add("")
        Do While list_8.Count < list_7.Count
            list_8.Add("0 0 0 0")
        Loop
        Str_Config_list_7 = list_7.ToArray()
        Str_Config_list_8 = list_8.ToArray()
    End Sub

    ''' <summary>
    ''' Sets the session font and tab values from Str_Config, the fixed-width flag and the RTF header
    ''' from them, keeps the dictionary index in range and places the main window.
    ''' </summary>
    Private Sub Apply_Config()
        ' 26 starts with twice the points: "20 8 16" is 10 points.
        Dim font_fields() As String = Split(Str_Config(26))
        Font_Name_SessionFixed = Str_Config(27)
        Font_Size_SessionFixed = CInt(font_fields(0))
        TabSize = CInt(Str_Config(21))
        TabExpand = CBool(Str_Config(20))

        ' The cell is measured as Options does, on two lines in the session font; the box needs a
        ' handle to give positions.
        Dim font_rtb As New RichTextBox
        font_rtb.Font = New Font(Font_Name_SessionFixed, CSng(Font_Size_SessionFixed / 2), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        font_rtb.Text = " abc" & vbLf & " 0123"
        font_rtb.CreateControl()
        Font_Calc(font_rtb, Font_Width_SessionFixed, Font_Height_SessionFixed)
        font_rtb.Dispose()

        Calc_FixedWidthFont()
        Assign_RTF_header(Font_Name_SessionFixed, Font_Size_SessionFixed)

        ' 79 indexes the dictionary list unchecked at load and in Options.
        If Not IsNumeric(Str_Config(79)) OrElse CInt(Str_Config(79)) < 0 OrElse CInt(Str_Config(79)) >= Dic_file_Array().Length Then
            Str_Config(79) = "0"
        End If

        ' 151-154 keep the normal-state bounds; 155 maximizes the window once the tabs are loaded.
        With frmPgmEditWindow
            .StartPosition = FormStartPosition.Manual
            .SetBounds(CInt(Str_Config(151)), CInt(Str_Config(152)), CInt(Str_Config(153)), CInt(Str_Config(154)))
        End With
    End Sub

    ''' <summary>
    ''' Called at close before Save_Config: list 7 gets the open tabs in strip order, "*" on the
    ''' selected one, and list 8 their positions. A tab never selected since the start has no box,
    ''' so it keeps the positions it was restored with. 155 records a maximized window.
    ''' </summary>
    Friend Sub Update_Str_Config()
        Dim list_7 As New List(Of String)
        Dim list_8 As New List(Of String)
        Dim tab_entry As String

        With frmPgmEditWindow
            ' Closed tabs are no longer in the strip.
            For Each strip_item As ToolStripItem In .MenuStrip2.Items
                For i As Integer = 1 To tab_num_UB
                    If strip_item IsNot TS_MenuItem(i) Then Continue For

                    tab_entry = TS_MenuItem(i).Name
                    If i = tab_num_sel Then tab_entry = tab_entry & "*"
                    list_7.Add(tab_entry)

                    If .Tag_Loaded(i) <> "" Then
                        list_8.Add(Get_Current_Positions(RTB_Array(i)))
                    ElseIf Not Command_Line_App AndAlso i <= Initial_Load_Tab_Count AndAlso Initial_Load_Tab_Count - i <= UBound(Str_Config_list_8) Then
                        list_8.Add(Str_Config_list_8(Initial_Load_Tab_Count - i))
                    Else
                        list_8.Add("0 0 0 0")
                    End If
                    Exit For
                Next
            Next

            Str_Config(155) = CStr(.WindowState = FormWindowState.Maximized)
        End With

        If list_7.Count = 0 Then
            list_7.Add("")
            list_8.Add("0 0 0 0")
        End If
        Str_Config_list_7 = list_7.ToArray()
        Str_Config_list_8 = list_8.ToArray()
    End Sub

    ''' <summary>
    ''' Writes PE_Config_File_PathName as UTF-8 text: one "index=value" line for each index, then an
    ''' "L7=" line for each entry of list 7 and an "L8=" line for each entry of list 8. The file is
    ''' closed on return, so Backup_Config_files can copy it.
    ''' </summary>
    Friend Sub Save_Config()
        On Error GoTo Err_Save

        Dim config_text As New StringBuilder
        For i As Integer = 0 To UBound(Str_Config)
            config_text.Append(CStr(i) & "=" & Str_Config(i) & vbCrLf)
        Next
        For Each tab_entry As String In Str_Config_list_7
            config_text.Append("L7=" & tab_entry & vbCrLf)
        Next
        For Each positions As String In Str_Config_list_8
            config_text.Append("L8=" & positions & vbCrLf)
        Next
        File.WriteAllText(PE_Config_File_PathName, config_text.ToString, Encoding.UTF8)
        Exit Sub

Err_Save:
        MsgBox("Save Config Error: " & Err.Description)
    End Sub

    ''' <summary>
    ''' Help > About: the name and version, as in the caption.
    ''' </summary>
    Friend Sub About_SS()
        MsgBox("TalneRix " & PgmEdit_Portable & SubCommon.PE_Version, MsgBoxStyle.Information, "About TalneRix")
    End Sub

End Module
