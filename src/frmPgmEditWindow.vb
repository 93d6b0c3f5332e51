Imports System.IO
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports System.Drawing.Printing
Imports NetSpell.SpellChecker
Imports TalneRix.PgmEdit_Globals_h

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both file dialogs start in the Config(3) folder when that folder exists, otherwise in
    ''' C:\; Session_Initial_Load may later point them at the folder of the command-line file or
    ''' of the restored selected tab.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' The RichTextBox of the selected tab. It is reassigned from RTB_Array(tab_num_sel), and
    ''' DeSelect_Current_RTB removes it from Panel1 when another tab is about to be selected.
    ''' </summary>
    Friend Current_rtb As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' Raised only while Current_rtb is being replaced during the initial load, and cleared
    ''' right after it takes RTB_Array(tab_num_sel).
    ''' </summary>
    Friend TextChanged_Inhibit As Boolean
    ''' <summary>
    ''' True between Activated and Deactivate. Both handlers leave it unchanged until
    ''' form_loaded is set.
    ''' </summary>
    Friend Form_Active As Boolean
    ''' <summary>
    ''' Holds the whole text of the active macro file, read once at load. Play Macro is enabled
    ''' only when that file exists.
    ''' </summary>
    Friend Keystrokes_to_Send As String

    Public WithEvents mnuAboutEditor As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents WordDictionary As NetSpell.SpellChecker.Dictionary.WordDictionary
    Public WithEvents SpellChecker As NetSpell.SpellChecker.Spelling
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DebugTime1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusBar_Insert As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblNewVersion As System.Windows.Forms.LinkLabel
    Friend WithEvents DebugTime2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents FileListBox As System.Windows.Forms.ListBox
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents Tab1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblCurrLine As System.Windows.Forms.Label
    Friend WithEvents mnuA_F As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTitlePath As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTitleFirstLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFindReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLineNumbers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rtbTemplate As System.Windows.Forms.RichTextBox
    Friend WithEvents StatusBar_Count As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuPlayMacro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrintIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileIcons As System.Windows.Forms.ToolStripMenuItem

#Region "TalneRixWindow_Form_Stuff"
    ''' <summary>
    ''' Set only as the last step of Session_Initial_Load. Until then Activated and Deactivate
    ''' do nothing, so Check_File_Modified never runs before any tab exists.
    ''' </summary>
    Private form_loaded As Boolean

    ''' <summary>
    ''' Decides between restoring the previous session and opening one file from the command
    ''' line. When another instance is already running, it passes the file on through the
    ''' file Temp\cmdArg.txt beside the exe and closes this new window instead.
    ''' </summary>
    Private Sub frmPgmEditWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any runtime error in the rest of the load, such as a failed CInt or CBool on a
        ' config entry, jumps to the label below. That label exits silently, so every setup
        ' step after the failing one is skipped.
        On Error GoTo Frm_Load_Err

        'when double clicked from Window explorer - path to .vb file is in Command()
        'when started from desktop, Command() has no string - start from old program state
        Dim start_from_previous_state As Boolean = False

        ' Command() returns only the text after the executable name. Trimming it means an
        ' argument made only of blanks counts as no argument.
        VB_Command_Args = Trim(Command())

        'panel2 backcolor should match linenumber backcolor !

        If VB_Command_Args = "" Then
            start_from_previous_state = True
        Else
            'if arg -s passed on please skip version check for this session
            If VB_Command_Args = "-s" Then
                ' Only the exact argument "-s" matches here. "-s" combined with a file path
                ' falls through to the file branch.
                Skip_Version_Check = True
                start_from_previous_state = True
            Else
                'may also be form letter or LOI file from ASP # Message Editor!
                Dim arg_array(50) As String
                Dim ArgLine_OK As Boolean

                Parse_Command_Line(VB_Command_Args, arg_array)
                Command_Line_FilePath = arg_array(0)
                If UBound(arg_array) > 0 Then
                    ' Example: arguments a.vb 12 0 give line "12" and column "1", because 0 is
                    ' below 1. A line argument of "abc" also gives "1".
                    If IsNumeric(arg_array(1)) Then
                        If CInt(arg_array(1)) >= 1 Then
                            Command_Line_LineNumber = arg_array(1)
                        Else
                            Command_Line_LineNumber = "1"
                        End If
                    Else
                        Command_Line_LineNumber = "1"
                    End If

                Else
                    Command_Line_LineNumber = "1"
                End If
                If UBound(arg_array) > 1 Then
                    If IsNumeric(arg_array(2)) Then
                        If CInt(arg_array(2)) >= 1 Then
                            Command_Line_ColNumber = arg_array(2)
                        Else
                            Command_Line_ColNumber = "1"
                        End If
                    Else
                        Command_Line_ColNumber = "1"
                    End If
                Else
                    Command_Line_ColNumber = "1"
                End If

                ' Only an existing file turns on command-line mode and skips the version
                ' check. A missing file shows a message and then closes the form through the
                ' Else branch below.
                If File.Exists(Command_Line_FilePath) Then
                    ArgLine_OK = True
                    Command_Line_App = True
                    Skip_Version_Check = True
                Else
                    MsgBox("file """ & Command_Line_FilePath & """ not found")
                End If
                If ArgLine_OK Then
                    ' The returned list includes this newly started process, so its length is
                    ' the number of running editors counting this one.
                    Dim procs() As Process = Process.GetProcessesByName("TalneRix")
                    ' Under Mono every other editor's ProcessName is "mono-sgen" (or "mono"), so that list
                    ' holds this process alone: count instead the processes whose command line runs this exe.
                    If Type.GetType("Mono.Runtime") IsNot Nothing Then procs = Array.FindAll(Process.GetProcesses(), Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(vbNullChar & Application.ExecutablePath & vbNullChar))

                    ' A count above 2 means at least two other instances were already running
                    ' before this one started.
                    If procs.Length > 2 Then
                        MsgBox("WARNING: More than one TalneRix instances are running." & vbNewLine _
                               & "This may cause Command Line calls to be split between instances." & vbNewLine,
                               MsgBoxStyle.Exclamation, "PgmEdit - WARNING !")
                    End If

                    ' A count of 1 means this is the only instance, so it keeps running and
                    ' opens the file itself. A count of exactly 2 (one older editor) or more
                    ' stores the request and closes this new window.
                    If procs.Length < 2 Then    '2 = need to close newly created PgmEditor
                        start_from_previous_state = True
                    Else
                        ' The value is the path, line and column joined by "|", for example
                        ' C:\a.vb|12|5, written to Temp\cmdArg.txt in the exe folder, the App_root of
                        ' the running editor, whose timer reads it.
                        File.WriteAllText(Application.StartupPath & "\Temp\cmdArg.txt", Command_Line_FilePath & "|" & Command_Line_LineNumber & "|" & Command_Line_ColNumber)
                        frmPgmEditWindow_Close_in_Process = True
                        Me.Close()
                    End If

                Else
                    frmPgmEditWindow_Close_in_Process = True
                    Me.Close()
                End If
            End If
        End If

        ' Reached with no argument, with "-s", or when this is the only instance for a valid
        ' file; the closing paths never set the flag.
        If start_from_previous_state Then
            ' Every Str_Config entry below is read only after SS_Main has returned.
            SS_Main()

            'use root area as dialog startup only if 
            'an invalid directory specified in Config[3]
            Dim start_dir As String = "C:\"
            ' Falls back to the drive root when Config(3) does not name an existing folder.
            If Directory.Exists(Str_Config(3)) Then start_dir = Str_Config(3)

            Me.CommonDialog1Open.InitialDirectory = start_dir
            Me.CommonDialog1Save.InitialDirectory = start_dir

            ' The menu colour and the current-line label colour are stored as signed ARGB
            ' integers in text form. A non-numeric entry makes CInt fail and ends the load
            ' through the error label.
            MainMenu1.BackColor = Color.FromArgb(CInt(Str_Config(40)))
            lblCurrLine.BackColor = Color.FromArgb(CInt(Str_Config(41)))
            ' A true Config(38) hides the current-line label.
            lblCurrLine.Visible = Not CBool(Str_Config(38)) 'show / hide if "Current Line" label

            ' A dotted one-pixel pen in the Config(42) colour. Its DashStyle is set again
            ' further down before Timer1 starts.
            Rectangle_color = Color.FromArgb(CInt(SubMain.Str_Config(42)))
            Rectangle_Pen = New Pen(Rectangle_color, 1)
            Rectangle_Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

            StatusBar_Insert.Text = "Insert"
            mnuAboutEditor.Text &= "  v5.1.2"

            ' PrintDocument margins are in hundredths of an inch, so 50 gives half an inch on
            ' each side.
            Dim Margin As New Margins(50, 50, 50, 50)
            PrintDocument1.DefaultPageSettings.Margins = Margin

            lblNewVersion.Visible = New_Version_Available

            'create array of boolean values with same array upper bound as tab array
            'wordwrap
            ReDim Word_Wrap_rtb(PE_Array_UB)
            ' This ReDim and the ones around it size every per-tab array to PE_Array_UB, so
            ' each can be indexed by tab number. ReDim without Preserve resets all elements to
            ' their default values.
            ReDim Hex_View_rtb(PE_Array_UB)

            'Cut/Paste Indicators
            ReDim First_Paste_Full_SelectedRtf(PE_Array_UB)
            ReDim Paste_char_count(PE_Array_UB)

            'File I/O
            ReDim File_Locked(PE_Array_UB)
            ReDim Overwrite_Mode(PE_Array_UB)
            ReDim File_Format(PE_Array_UB)
            ReDim File_UTF(PE_Array_UB)
            ReDim File_Backup_Count(PE_Array_UB)

            'Mouse Mode
            ReDim MM_Mode(PE_Array_UB)
            ReDim MM_BlockSelected(PE_Array_UB)
            ReDim MM_start_posn(PE_Array_UB)
            ReDim MM_curr_posn(PE_Array_UB)
            ReDim MM_Arrow_Selection(PE_Array_UB)

            'RTB array and tabs arrays
            ReDim RTB_Array(PE_Array_UB)
            ' Sized from UBound(RTB_Array), which equals PE_Array_UB after the line above.
            ReDim TS_MenuItem(UBound(RTB_Array))
            ReDim Spec_Text_after_Load_or_Save(UBound(RTB_Array))
            ReDim FileDateTime_Ticks(UBound(RTB_Array))

            'Highlight
            ReDim Highlight_Active(UBound(RTB_Array))
            ReDim Text_DropDownArray_HL(UBound(RTB_Array))

            FileListBox.Items.Clear()

            Option_MatchCase = CBool(Str_Config(15))
            Option_RegEx = CBool(Str_Config(16))

            ' A Config(45) value of "1" shows the path in the title, "2" the first line, and
            ' "3" both. Any other value leaves both unchecked.
            mnuTitlePath.Checked = (Str_Config(45) = "1" Or Str_Config(45) = "3")

            mnuTitleFirstLine.Checked = (Str_Config(45) = "2" Or Str_Config(45) = "3")

            ' Each toolbar group follows the same pattern: the View menu check mirrors the
            ' config flag, and the matching View_ call shows or hides the group.
            Dim File_flag As Boolean = CBool(Str_Config(85))
            mnuFileIcons.Checked = File_flag
            View_File(File_flag)

            Dim Edit_flag As Boolean = CBool(Str_Config(47))
            mnuEditIcons.Checked = Edit_flag
            View_Edit(Edit_flag)

            Dim FindReplace_flag As Boolean = CBool(Str_Config(46))
            mnuFindReplace.Checked = FindReplace_flag
            View_FindReplace(FindReplace_flag)

            Dim Print_flag As Boolean = CBool(Str_Config(49))
            mnuPrintIcons.Checked = Print_flag
            View_Print(Print_flag)

            Dim Format_flag As Boolean = CBool(Str_Config(50))
            mnuA_F.Checked = Format_flag
            View_AF(Format_flag)

            ' Here the line-number flag only sets the menu check. The line-number control
            ' itself is added to Panel2 below.
            Dim Line_Num_flag As Boolean = CBool(Str_Config(48))
            mnuLineNumbers.Checked = Line_Num_flag

            Update_Shortcuts()
            StatusBar_Count.Text = ""
            DebugTime1.Text = ""
            DebugTime2.Text = ""
            Panel2.BackColor = Line_number_BackColor

            ' LineNumber_rtb must exist before it is sized and added to Panel2 in the next
            ' block.
            Create_LineNumber_rtb()

            If CBool(Str_Config(48)) Then
                ' With line numbers on, Panel2 is set to white, replacing the
                ' Line_number_BackColor assigned just above.
                Panel2.BackColor = Color.White
                Update_LN_Widths(0)
                Panel2.Controls.Add(LineNumber_rtb)
            End If

            'read the active macro file - if exists
            If File.Exists(App_root & "\Macros\" & Str_Config(88)) Then
                ' Encoding.Default reads the macro with the system's ANSI code page.
                Keystrokes_to_Send = My.Computer.FileSystem.ReadAllText((App_root & "\Macros\" & Str_Config(88)), System.Text.Encoding.Default)
                mnuPlayMacro.Enabled = True
            End If

            'update drop down of macros - if any
            mnuMacros_DropDown(Me, Nothing)

            Initialize_RTF_colors()

            ' Graphics object for drawing on Panel1, created once here and kept in gx.
            gx = Panel1.CreateGraphics()

            Rectangle_Pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

            ' The timer is started only on this restore path, never on the paths that close
            ' the new instance.
            Timer1.Enabled = True

        End If
        '---------------------------------------------------------------------

        Exit Sub

Frm_Load_Err:

        'if has_closed then exit load (further error is "can not active disposed form")
        If Not frmPgmEditWindow_Close_in_Process Then
            MsgBox("Error during startup: " & Err.Description, MsgBoxStyle.Exclamation, "TalneRix - ERROR")
        End If
        Exit Sub

    End Sub

    'split the command line into arguments - quoted arguments may contain blanks
    Private Sub Parse_Command_Line(ByVal args As String, ByRef arg_array() As String)
        ' Splits the argument string on blanks. A token that begins with a double quote runs
        ' to the next quote and may contain blanks. Example: "C:\My Files\a.vb" 12 5 gives
        ' C:\My Files\a.vb, 12 and 5. Tokens beyond the array's last slot are ignored.
        Dim arg_index As Integer
        Dim remaining As String
        Dim quote_pos As Integer
        Dim blank_pos As Integer

        ' Clears every slot first, so slots not filled later read "" and the caller treats
        ' them as missing.
        For arg_index = 0 To UBound(arg_array)
            arg_array(arg_index) = ""
        Next

        remaining = args
        If remaining <> "" Then
            For arg_index = 0 To UBound(arg_array)
                remaining = Trim(remaining)
                ' The search runs after Trim, so blank_pos is either 0 (no blank) or greater
                ' than 1, never 1.
                blank_pos = InStr(remaining, " ")
                If Strings.Left(remaining, 1) = """" Then
                    quote_pos = InStr(2, remaining, """")
                    If quote_pos > 0 Then
                        ' Mid from position 2 with length quote_pos - 2 drops both quotes.
                        ' Example: "ab" has its closing quote at 4, so the result is the 2
                        ' characters ab, and "" gives an empty argument.
                        arg_array(arg_index) = Mid(remaining, 2, quote_pos - 2)
                        remaining = Mid(remaining, quote_pos + 1)
                        If remaining = "" Then
                            Exit For
                        End If
                    Else
                        ' With an opening quote but no closing one, parsing stops; arguments
                        ' already taken are kept.
                        MsgBox("Mismatched number of quote characters")
                        Exit For
                    End If
                ElseIf blank_pos > 1 Then
                    ' Takes the text before the first blank. Parsing then continues after that
                    ' blank.
                    arg_array(arg_index) = Strings.Left(remaining, blank_pos - 1)
                    remaining = Mid(remaining, blank_pos + 1)
                Else
                    ' A token with no following blank is the last one, so it is taken whole
                    ' and the loop ends.
                    arg_array(arg_index) = remaining
                    Exit For
                End If
            Next
        End If
    End Sub

    'set Current_rtb, tab.text, white form backgnd, show panels
    Private Sub Session_Initial_Load()

        ' Replaces the designer template box and placeholder tab with real tabs and selects
        ' one of them. It then colours the bookmark buttons that are in use and sets up spell
        ' checking, and finally sets form_loaded.
        Dim initial_num_pgm_files As Integer
        Dim first_par_file_name As String
        Dim temp_path As String
        Dim ToolStripItem1 As ToolStripItem
        Dim ToolStripItem_Text As String
        Dim reposition_cnt As Integer

        ' Files dropped anywhere on Panel1 go to the same handler as drops on the text box.
        AddHandler Panel1.DragDrop, AddressOf Current_rtb_DragDrop

        ' The designer template box and the Tab1 placeholder are removed and disposed before
        ' any real tab is created.
        Panel1.Controls.Remove(rtbTemplate)
        rtbTemplate.Dispose()

        'Remove and Dispose of 1st menu item in MenuStrip2 after tab stuff is created below
        MenuStrip2.Items.Remove(Tab1)        'don't need tab1 anymore
        Tab1.Dispose()

        'Control is removed from its parent Controls collection when Dispose is called
        RTB_Array(0) = New RichTextBox()        'release or dispose of this?

        ' The inhibit flag stays up only while Current_rtb is reassigned.
        TextChanged_Inhibit = True
        Current_rtb = New RichTextBox()
        '--------------------------------------------------------------------------

        Current_rtb = RTB_Array(tab_num_sel)
        TextChanged_Inhibit = False

        ' Slot 0 of the RTB, menu-item and saved-text arrays is filled with empty objects, so
        ' index 0 is never Nothing. DeSelect_Current_RTB acts only for tab numbers above 0.
        TS_MenuItem(0) = New ToolStripMenuItem()
        Spec_Text_after_Load_or_Save(0) = ""

        first_par_file_name = ""
        initial_num_pgm_files = 0
        ' reposition_cnt is the creation order of the tab to select. It stays 1 unless a
        ' starred entry or the command-line file sets it.
        reposition_cnt = 1

        If Command_Line_App Then
            ' In command-line mode only that one file becomes a tab, and both dialogs open in
            ' its folder.
            Create_Tab(Command_Line_FilePath)
            initial_num_pgm_files += 1
            reposition_cnt = initial_num_pgm_files
            temp_path = Path.GetDirectoryName(Command_Line_FilePath)
            CommonDialog1Open.InitialDirectory = temp_path
            CommonDialog1Save.InitialDirectory = temp_path
        Else

            If Str_Config_list_7(0) <> "" Then
                ' Walks the saved tab list from its last index down to 0. A "*" in an entry
                ' marks the previously selected tab and is removed before the name is used.
                For i = UBound(Str_Config_list_7) To 0 Step -1

                    If Str_Config_list_7(i) <> "" Then
                        first_par_file_name = Replace(Str_Config_list_7(i), "*", "")
                    End If

                    ' A name starting with "New?" restores an unsaved tab. Any other name must
                    ' exist on disk, and otherwise a "New?" tab takes its place, so one tab is
                    ' still created for each entry.
                    If Strings.Left(first_par_file_name, 4) = "New?" OrElse File.Exists(first_par_file_name) Then
                        If Strings.Left(first_par_file_name, 4) = "New?" Then
                            Create_Tab("New?")
                        Else
                            Create_Tab(first_par_file_name)
                        End If
                        initial_num_pgm_files += 1
                        ' Records when the starred tab was created. With list indices 0 to 2
                        ' and the star at index 0, it is created third, so reposition_cnt
                        ' becomes 3.
                        If InStr(Str_Config_list_7(i), "*") >= 1 Then
                            reposition_cnt = initial_num_pgm_files
                            ' The selected tab's folder becomes the dialog start only when
                            ' Config(3) does not name an existing folder.
                            If Not Directory.Exists(Str_Config(3)) Then
                                If first_par_file_name <> "" Then
                                    If File.Exists(first_par_file_name) Then
                                        temp_path = Path.GetDirectoryName(first_par_file_name)
                                        CommonDialog1Open.InitialDirectory = temp_path
                                        CommonDialog1Save.InitialDirectory = temp_path
                                    End If
                                End If
                            End If

                        End If

                    Else
                        'first_par_file_name was not good file name - 
                        'create an New?  
                        Create_Tab("New?")
                        initial_num_pgm_files += 1      'add another empty Tab
                    End If
                Next
            End If
        End If

        ToolStripItem_Text = ""

        ' Bookmark buttons are labelled with one character, "1" to "9" or "A" to "F". Because
        ' And binds tighter than Or, the test accepts either range, and lowercase letters
        ' never match.
        For Each ToolStripItem1 In ToolStrip1.Items

            ToolStripItem_Text = ToolStripItem1.Text
            If Len(ToolStripItem_Text) = 1 AndAlso
                (Asc(ToolStripItem_Text) >= Asc("1") And Asc(ToolStripItem_Text) <= Asc("9") Or
                Asc(ToolStripItem_Text) >= Asc("A") And Asc(ToolStripItem_Text) <= Asc("F")) Then


                If Not IsNumeric(ToolStripItem_Text) Then
                    'if "A-F" - convert to "10-15"
                    ToolStripItem_Text = Asc(ToolStripItem_Text) - 55
                End If

                ' Letters were turned into numbers by Asc - 55, so "A" (65) becomes 10 and "F"
                ' becomes 15. Bookmark n is stored in Config(50 + n), so "1" maps to entry 51
                ' and "F" to entry 65. A non-empty entry marks the button green and shows the
                ' bookmarked file's name.
                If Str_Config((50 + CInt(ToolStripItem_Text))) <> "" Then
                    ToolStripItem1.BackColor = Color.LightGreen
                    ToolStripItem1.ToolTipText = Path.GetFileName(Get_Bookmark_File_Name(CInt(ToolStripItem_Text)))
                End If

            End If

        Next

        Initial_Load_Tab_Count = initial_num_pgm_files

        'if first time - create a dummy program file to update
        If initial_num_pgm_files = 0 Then
            'special case - only the case where last remaining file is closed or no saved files
            Create_Tab("New?")
            ' With nothing restored, a single new tab is selected with the neutral state "0 0
            ' 0 0".
            Select_Next_RTB(reposition_cnt, True, "0 0 0 0")

        Else
            ' The current tab is deselected before the restored tab is selected.
            DeSelect_Current_RTB()

            If Command_Line_App Then
                Select_Next_RTB(reposition_cnt, True, "0 0 0 0")

                'on double click - reposition to last updated line # and col number
                Dim SelStart_CommandLine As Integer
                Dim CurrStartOfLine_CL As Integer
                Dim Next_LineStart_CL As Integer
                Dim Curr_Line_CL As String
                Dim NewSelStartCol As Integer
                Dim GoTo_CharCount As Integer
                ' The 1-based line argument is turned into the 0-based line index that
                ' GetFirstCharIndexFromLine expects.
                SelStart_CommandLine = Current_rtb.GetFirstCharIndexFromLine(CInt(Command_Line_LineNumber) - 1)
                If SelStart_CommandLine < 0 Then
                    SelStart_CommandLine = Current_rtb.GetFirstCharIndexFromLine(Current_rtb.GetLineFromCharIndex(Current_rtb.TextLength))
                End If
                CurrStartOfLine_CL = SelStart_CommandLine
                Next_LineStart_CL = CurrStartOfLine_CL + 1
                Curr_Line_CL = Get_Next_Line_New(Current_rtb.Text, CurrStartOfLine_CL + 1, Next_LineStart_CL)
                NewSelStartCol = 1
                GoTo_CharCount = Len(Curr_Line_CL)
                ' Finds the first character position whose corrected column, as computed by
                ' frmGoTo, equals the requested column. If none matches, the caret stays at
                ' column 1. Example: line start 120 and a match at position 5 put the caret at
                ' 124.
                For CharCount = 2 To GoTo_CharCount
                    If frmGoTo.Get_GoTo_corrected_col_number(CharCount, Curr_Line_CL) = CInt(Command_Line_ColNumber) Then
                        NewSelStartCol = CharCount
                        Exit For
                    End If
                Next CharCount
                Current_rtb.SelectionStart = SelStart_CommandLine + NewSelStartCol - 1
                Current_rtb.Focus()

            Else
                ' Restores the selected tab's saved state from list 8 at index
                ' Initial_Load_Tab_Count - reposition_cnt. Because tabs were created in
                ' reverse list order, in the example above 3 - 3 = 0 is the starred entry's
                ' index. The move then brings that tab into view.
                Select_Next_RTB(reposition_cnt, True, Str_Config_list_8(Initial_Load_Tab_Count - reposition_cnt))
                Move_Tab_and_Select_if_Needed(reposition_cnt)
            End If

        End If

        'Maximize window on start - arg setting
        If CBool(Str_Config(155)) Then
            ' Config(155) decides whether the window starts maximized.
            Me.WindowState = FormWindowState.Maximized
        End If

        ' The dictionary folder is App_root\dic, and the dictionary file is picked from
        ' Dic_file_Array by the index in Config(79).
        If Spell_Enable Then
            WordDictionary.DictionaryFolder = App_root & "\dic"   'Dictionary Folder relative to EXE
            SpellChecker.Dictionary = WordDictionary        '?? did not id spell errors without this added
            WordDictionary.DictionaryFile = Dic_file_Array()(CInt(Str_Config(79)))              'browse to change ?

            With SpellChecker.SuggestionForm
                'add KeyPreview = True so these keydowns are caught before being viewed by others
                .KeyPreview = True

                ' KeyPreview lets the suggestion form's KeyDown handler see keys before its
                ' focused control does. The Help button and Load handlers are attached in the
                ' same place.
                .HelpButton = True
                AddHandler .HelpButtonClicked, AddressOf SpellCheck_Help_Clicked
                AddHandler .KeyDown, AddressOf SpellCheck_KeyDown
                AddHandler .Load, AddressOf SpellCheck_Load

            End With

        End If

        ' Set last, so Activated handling starts only after every tab and setting above is in
        ' place.
        form_loaded = True

    End Sub


    Private Sub frmPgmEditWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated can fire before the session tabs exist, so the file-modified check waits for
        ' form_loaded.
        If form_loaded Then
            Form_Active = True

            Call Check_File_Modified()
        End If
    End Sub

    Private Sub frmPgmEditWindow_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        If form_loaded Then
            Form_Active = False
        End If


    End Sub

#End Region        'TalneRixWindow_Form_Stuff

#Region "MenuStrip_clicks"
    'if click of existing RTB # - make it current (needed right after a recent FILE add
    'Tag holds RTB_Number

    Private Sub MenuStrip2_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip2.ItemClicked
        ' The clicked item's Tag starts with the tab number and may be followed by a blank and
        ' more text. For example, "3 x" gives 3 and "7" gives 7.
        Dim Tag_value As String
        Dim TagBlank_pos As Integer
        Dim rtb_number As Integer

        Tag_value = e.ClickedItem.Tag
        TagBlank_pos = InStr(Tag_value, " ")
        If TagBlank_pos >= 1 Then
            rtb_number = CInt(Strings.Left(Tag_value, TagBlank_pos - 1))
        Else
            rtb_number = CInt(Tag_value)
        End If

        'this part needed for activated re-start position
        If rtb_number <> tab_num_sel Then
            'deselect current, update current file timedates data
            'select rtb_number and get posn from timedate data and activate that rtb
            DeSelect_Current_RTB()

            ' Switches tabs only when another tab was clicked, but focus always returns to the
            ' current text box.
            Select_Next_RTB(rtb_number, True, "0 0 0 0")

        End If
        Current_rtb.Focus()
    End Sub
#End Region

#Region "Moved_From_frmPgmEditor"

    ''' <summary>
    ''' Adds up the widths of the strip items up to and including the one whose ToolTipText
    ''' equals the tab's menu-item Name, then allows 35 pixels of slack. Example: widths 100,
    ''' 120 and 90 give 310, so the tab counts as visible only if Current_rtb is at least 345
    ''' wide. With no match, every item is summed.
    ''' </summary>
    Friend Function Tab_is_Visible(ByVal rtb_number As Integer) As Boolean

    'if width of the tabs up to rtb_number plus a blank >= Current_rtb.width - not visible
        Dim New_Tab_left As Integer = 0

        For Each TempToolStripItem As ToolStripItem In MenuStrip2.Items
            New_Tab_left += TempToolStripItem.Width
            If TempToolStripItem.ToolTipText = TS_MenuItem(rtb_number).Name Then
                Exit For
            End If
        Next

        Tab_is_Visible = New_Tab_left + 35 <= Current_rtb.Width

    End Function

    Friend Sub Move_Tab_and_Select_if_Needed(ByVal rtb_number As Integer, Optional ByVal force_select_next As Boolean = False)

        'if this (full) tab, rtb_number is NOT visible in menustrip - move it to the beginning of MenuStrip2 items !
        If Not Tab_is_Visible(rtb_number) Then
            ' A tab that does not fit is moved to the front of the strip so that it shows.
            MenuStrip2.Items.Remove(TS_MenuItem(rtb_number))
            MenuStrip2.Items.Insert(0, TS_MenuItem(rtb_number))
        End If

        'if newly selected tab - deselect tab_num_sel and select rtbnum
        If tab_num_sel <> rtb_number Or force_select_next Then
            ' Forcing reselects even the current tab and first clears its overwrite mode. A
            ' plain call for the already selected tab only refocuses it.
            If force_select_next Then Overwrite_Mode(rtb_number) = False
            'deselect rtb_num_sel
            DeSelect_Current_RTB()
            Select_Next_RTB(rtb_number, True, "0 0 0 0")
        End If

        Current_rtb.Focus()

    End Sub

    'updates tab_name (recent) of the current tab and removes the current rtb from the panel
    Friend Sub DeSelect_Current_RTB()
        'update current tab_name (recent) with current file info

        If tab_num_sel > 0 Then
            'tab.text ONLY - no status update
            If Spec_Text_after_Load_or_Save(tab_num_sel) <> Current_rtb.Text Then
                ' The tab title goes bold light pink when the text differs from the text
                ' recorded at the last load or save, and regular white otherwise. Every
                ' deselected tab gets a black background.
                TS_MenuItem(tab_num_sel).Font = New Font("Segoe UI", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
                TS_MenuItem(tab_num_sel).ForeColor = Color.LightPink
            Else
                TS_MenuItem(tab_num_sel).Font = New Font("Segoe UI", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                TS_MenuItem(tab_num_sel).ForeColor = Color.White
            End If

            TS_MenuItem(tab_num_sel).BackColor = Color.Black

            ' The box is removed and the line numbers are hidden only if the box is still on
            ' Panel1, so a second call does nothing more.
            If Panel1.Controls.Contains(Current_rtb) Then
                Panel1.Controls.Remove(Current_rtb)
                LineNumber_rtb.Visible = False
            End If

        End If
    End Sub

#End Region

End Class
