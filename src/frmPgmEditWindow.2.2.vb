' Sets up the main editor window and manages its document tabs. On load it reads the command line:
' a file path with optional line and column either starts a fresh session or is recorded in the
' registry for an already running copy, after which this copy closes. A normal start applies the
' saved configuration in Str_Config and sizes the per-tab arrays. Session_Initial_Load then
' rebuilds the tabs and selects one. Tab switching always goes through DeSelect_Current_RTB
' followed by Select_Next_RTB, keyed by tab_num_sel.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Threading
Imports System.IO
Imports System.Threading.Timer
Imports System.Diagnostics
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    Private Sub frmPgmEditWindow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' Any runtime error jumps to the end, so the rest of the setup is skipped and the error
        ' is reported, unless this copy is closing.
        On Error GoTo L0

        ' Execute becomes True only for an empty command line, a lone "-s" switch, or an existing
        ' file when no other copy of the process is running; every other path closes the form
        ' instead of doing the setup below.
        Dim Execute = False
        VB_Command_Args = Trim(Command())
        If VB_Command_Args = "" Then
            Execute = True
        Else
            If VB_Command_Args = "-s" Then
                Skip_Version_Check = True
                Execute = True
            Else
                Dim arg_array(50) As String
                ' arg_array holds 51 slots, so UBound is always 50 and both UBound tests below
                ' pass. Slots the parser never fills stay "", fail IsNumeric, and default to "1".
                Call Parse_Command_Line(VB_Command_Args, arg_array)

                Command_Line_FilePath = arg_array(0)
                If UBound(arg_array) > 0 Then
                    ' Line and column are kept as strings and must be whole numbers of at least 1.
                    ' For example, "abc" or "0" becomes "1".
                    If IsNumeric(arg_array(1)) AndAlso CInt(arg_array(1)) >= 1 Then
                        Command_Line_LineNumber = arg_array(1)
                    Else
                        Command_Line_LineNumber = "1"
                    End If
                Else
                    Command_Line_LineNumber = "1"
                End If
                If UBound(arg_array) > 1 Then
                    If IsNumeric(arg_array(2)) AndAlso CInt(arg_array(2)) >= 1 Then
                        Command_Line_ColNumber = arg_array(2)
                    Else
                        Command_Line_ColNumber = "1"
                    End If
                Else
                    Command_Line_ColNumber = "1"
                End If

                Dim file_exists = False
                If System.IO.File.Exists(Command_Line_FilePath) Then
                    file_exists = True
                    Command_Line_App = True
                    Skip_Version_Check = True
                Else
                    Call MsgBox("file """ + Command_Line_FilePath + """ not found")
                End If

                If file_exists Then
                    ' The process list includes this copy. A length of 2 therefore means exactly
                    ' one other copy, and more than 2 means several others, which is what the
                    ' warning covers.
                    Dim pgmEditCmdLineExecuting As Process() = Process.GetProcessesByName("TalneRix")
                    If pgmEditCmdLineExecuting.Length > 2 Then
                        Call MsgBox("WARNING: More than one TalneRix instances are running." + vbNewLine _
                      + "This may cause Command Line calls to be split between instances." + vbNewLine, MsgBoxStyle.Exclamation, "PgmEdit - WARNING !")
                    End If

                    If pgmEditCmdLineExecuting.Length < 2 Then    'No instance is active
                        Execute = True    'so execute
                    Else    'Another instance is active
                        ' The target is stored as one value, "path|line|col", in the current
                        ' user's registry. The close flag is set before Close so that the error
                        ' handler stays silent while the form shuts down.
                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\LanteTro\ProgramEditor", "cmdArg", Command_Line_FilePath + "|" + Command_Line_LineNumber + "|" + Command_Line_ColNumber)
                        frmPgmEditWindow_Close_in_Process = True
                        Me.Close()
                    End If
                Else
                    frmPgmEditWindow_Close_in_Process = True
                    Me.Close()
                End If

            End If
        End If

        If Execute Then
            SS_Main()

            Dim Initial_Folder = "C:\"
            ' Str_Config(3) is the configured start folder for both file dialogs. If that folder
            ' no longer exists, the dialogs start at C:\.
            If Directory.Exists(Str_Config(3)) Then
                Initial_Folder = Str_Config(3)
            End If
            CommonDialog1Open.InitialDirectory = Initial_Folder
            CommonDialog1Save.InitialDirectory = Initial_Folder

            ' The colour settings are stored as strings and converted to integer ARGB values
            ' implicitly, because Option Strict is Off.
            MainMenu1.BackColor = Color.FromArgb(Str_Config(40))
            lblCurrLine.BackColor = Color.FromArgb(Str_Config(41))
            lblCurrLine.Visible = Not CBool(Str_Config(38))
            Rectangle_color = Color.FromArgb(Str_Config(42))
            Rectangle_Pen = New Pen(Rectangle_color, 1)
            Rectangle_Pen.DashStyle = Drawing2D.DashStyle.Dot

            StatusBar_Insert.Text = "Insert"

            mnuAboutEditor.Text = mnuAboutEditor.Text & "  v5.1"

            Dim PrintDocument1_Margins_Normal As New Printing.Margins(50, 50, 50, 50)
            PrintDocument1.DefaultPageSettings.Margins = PrintDocument1_Margins_Normal

            lblNewVersion.Visible = SubCommon.New_Version_Available

            ' These parallel arrays each hold one slot per tab number, up to PE_Array_UB, and
            ' every tab-related routine indexes them by tab_num_sel.
            ReDim Word_Wrap_rtb(PE_Array_UB)
            ReDim Hex_View_rtb(PE_Array_UB)
            ReDim First_Paste_Full_SelectedRtf(PE_Array_UB)
            ReDim Paste_char_count(PE_Array_UB)
            ReDim File_Locked(PE_Array_UB)
            ReDim Overwrite_Mode(PE_Array_UB)
            ReDim File_Format(PE_Array_UB)
            ReDim File_UTF(PE_Array_UB)
            ReDim File_Backup_Count(PE_Array_UB)
            ReDim MM_Mode(PE_Array_UB)
            ReDim MM_BlockSelected(PE_Array_UB)
            ReDim MM_start_posn(PE_Array_UB)
            ReDim MM_curr_posn(PE_Array_UB)
            ReDim MM_Arrow_Selection(PE_Array_UB)
            ReDim RTB_Array(PE_Array_UB)
            ReDim TS_MenuItem(UBound(RTB_Array))
            ReDim Spec_Text_after_Load_or_Save(UBound(RTB_Array))
            ReDim FileDateTime_Ticks(UBound(RTB_Array))
            ReDim Highlight_Active(UBound(RTB_Array))
            ReDim Text_DropDownArray_HL(UBound(RTB_Array))

            FileListBox.Items.Clear()

            Option_MatchCase = CBool(Str_Config(15))
            Option_RegEx = CBool(Str_Config(16))

            ' Str_Config(45) encodes the title-bar mode: "1" shows the path, "2" shows the first
            ' line, and "3" shows both.
            mnuTitlePath.Checked = Str_Config(45) = "1" Or Str_Config(45) = "3"
            mnuTitleFirstLine.Checked = Str_Config(45) = "2" Or Str_Config(45) = "3"

            Dim Set_Val As Boolean
            Set_Val = CBool(Str_Config(85))
            mnuFileIcons.Checked = Set_Val
            Call View_File(Set_Val)
            Set_Val = CBool(Str_Config(47))
            mnuEditIcons.Checked = Set_Val
            Call View_Edit(Set_Val)
            Set_Val = CBool(Str_Config(46))
            mnuFindReplace.Checked = Set_Val
            Call View_FindReplace(Set_Val)
            Set_Val = CBool(Str_Config(49))
            mnuPrintIcons.Checked = Set_Val
            Call View_Print(Set_Val)
            Set_Val = CBool(Str_Config(50))
            mnuA_F.Checked = Set_Val
            Call View_AF(Set_Val)
            Set_Val = CBool(Str_Config(48))
            mnuLineNumbers.Checked = Set_Val

            Call Update_Shortcuts()

            StatusBar_Count.Text = ""
            DebugTime1.Text = ""
            DebugTime2.Text = ""

            Panel2.BackColor = Line_number_BackColor

            Call Create_LineNumber_rtb()
            ' Str_Config(48) turns the line-number gutter on. The gutter box is always created,
            ' but it is added to Panel2 and sized only when the gutter is enabled.
            If CBool(Str_Config(48)) Then
                Panel2.BackColor = Color.White
                Call Update_LN_Widths(0)
                Panel2.Controls.Add(LineNumber_rtb)
            End If

            ' The macro named in Str_Config(88) is loaded from the Macros folder under App_root.
            ' Play Macro is enabled only when that file exists.
            If File.Exists(App_root + "\Macros\" + Str_Config(88)) Then
                Keystrokes_to_Send = My.Computer.FileSystem.ReadAllText(App_root + "\Macros\" + Str_Config(88), System.Text.Encoding.Default)
                mnuPlayMacro.Enabled = True
            End If
            Call mnuMacros_DropDown(Me, Nothing)

            'Initialize RTF color elements
            Initialize_RTF_colors()

            gx = Panel1.CreateGraphics

            Rectangle_Pen.DashStyle = Drawing2D.DashStyle.Dot

            ' The timer is started last, so its handler never runs against a half-initialized
            ' form.
            Timer1.Enabled = True
        End If

        Exit Sub
L0:
        If Not frmPgmEditWindow_Close_in_Process Then Call MsgBox("Startup error: " + Err.Description, MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Splits args into arg_array, filling at most one slot per token. A token wrapped in double
    ''' quotes may contain spaces. Every slot is cleared first, so unused slots read "".
    ''' </summary>
    Private Sub Parse_Command_Line(ByVal args As String, ByRef arg_array() As String)

        Dim i, index, length_args As Integer

        'VB Command - Start of code to split multiple parameters into several

        length_args = UBound(arg_array)
        For i = 0 To length_args
            arg_array(i) = ""
        Next

        Dim arg_word = args

        If Not arg_word = "" Then

            For i = 0 To UBound(arg_array)

                arg_word = Trim(arg_word)
                index = InStr(arg_word, " ")

                ' Quoted token: everything up to the next quote is taken without the quotes. For
                ' '"C:\a b.txt" 12 5' this yields "C:\a b.txt", then "12", then "5", and the last
                ' token ends the loop because no space follows it.
                If Microsoft.VisualBasic.Left(arg_word, 1) = Chr(34) Then
                    index = InStr(2, arg_word, Chr(34))
                    If index > 0 Then
                        arg_array(i) = Mid(arg_word, 2, index - 2)
                        arg_word = Mid(arg_word, index + 1)
                        If arg_word = "" Then Exit For
                    Else
                        Call MsgBox("Mismatched number of quote characters")
                        Exit For
                    End If
                Else
                    ' Because arg_word was trimmed, index is 0 only when no space remains. The
                    ' rest is then the final token and parsing stops.
                    If index > 1 Then
                        arg_array(i) = Microsoft.VisualBasic.Left(arg_word, index - 1)
                        arg_word = Mid(arg_word, index + 1)
                    Else
                        arg_array(i) = arg_word
                        Exit For
                    End If
                End If
            Next i

        End If

        'End of VB Command

    End Sub

    Private Sub Session_Initial_Load()

        AddHandler Panel1.DragDrop, New System.Windows.Forms.DragEventHandler(AddressOf Current_rtb_DragDrop)

        ' The designer's template box and Tab1 tab are removed and disposed; every real tab is
        ' made by Create_Tab.
        Panel1.Controls.Remove(rtbTemplate)
        rtbTemplate.Dispose()

        MenuStrip2.Items.Remove(Tab1)
        Tab1.Dispose()


        Dim tab_file As String
        Dim ff, Initial_Tab_Count, Selected_Tab, new_file_tab_count As Integer
        Dim TS_Item As ToolStripItem
        Dim backup_file_name As String

        ' Slot 0 acts as a placeholder tab. DeSelect_Current_RTB does nothing while tab_num_sel is
        ' 0.
        RTB_Array(0) = New RichTextBox

        ' TextChanged_Inhibit stays set while Current_rtb is reassigned, so TextChanged handlers
        ' ignore the swap.
        TextChanged_Inhibit = True
        Current_rtb = New RichTextBox
        Current_rtb = RTB_Array(tab_num_sel)
        TextChanged_Inhibit = False

        TS_MenuItem(0) = New ToolStripMenuItem
        Spec_Text_after_Load_or_Save(0) = ""

        tab_file = ""
        Initial_Tab_Count = 0
        new_file_tab_count = 1

        'Autoload saved tabs
        If Command_Line_App Then
            Call Create_Tab(Command_Line_FilePath)

            Initial_Tab_Count += 1
            new_file_tab_count = Initial_Tab_Count

            Dim tab_file_folder As String

            tab_file_folder = System.IO.Path.GetDirectoryName(Command_Line_FilePath)

            CommonDialog1Open.InitialDirectory = tab_file_folder
            CommonDialog1Save.InitialDirectory = tab_file_folder
        Else
            If Str_Config_list_7(0) <> "" Then
                ' The saved tab list is walked from last to first. A leading "New?" makes an
                ' unsaved tab, and a '*' marks the tab that was selected. An entry whose file no
                ' longer exists still gets a blank tab, so the tab count keeps matching the list.
                For ff = UBound(Str_Config_list_7) To 0 Step -1
                    If Str_Config_list_7(ff) <> "" Then
                        tab_file = Replace(Str_Config_list_7(ff), "*", "")
                    End If

                    If Microsoft.VisualBasic.Left(tab_file, 4) = "New?" OrElse File.Exists(tab_file) Then
                        If Microsoft.VisualBasic.Left(tab_file, 4) = "New?" Then
                            Call Create_Tab("New?")
                        Else
                            Call Create_Tab(tab_file)
                        End If

                        Initial_Tab_Count += 1

                        If InStr(Str_Config_list_7(ff), "*") > 0 Then
                            ' new_file_tab_count records the creation order of the starred tab,
                            ' and Str_Config_list_8 is later indexed from it.
                            new_file_tab_count = Initial_Tab_Count

                            'If directory is a network folder, static Open File dialog box hangs for several minutes or longer
                            '   Open File explorer window with file path, network drive window is hanging.  Until this window is manually closed, Open file cancelled.
                            'Pre-Load file folder caused problems because of initial network drive hang with no user control over it
                            If Not Directory.Exists(Str_Config(3)) Then
                                If Not tab_file = "" Then
                                    If File.Exists(tab_file) Then
                                        Dim tab_file_folder As String

                                        tab_file_folder = System.IO.Path.GetDirectoryName(tab_file)

                                        CommonDialog1Open.InitialDirectory = tab_file_folder
                                        CommonDialog1Save.InitialDirectory = tab_file_folder
                                    End If
                                End If
                            End If

                        End If
                    Else
                        Call Create_Tab("New?")
                        Initial_Tab_Count += 1
                    End If
                Next
            End If
        End If

        backup_file_name = ""
        For Each TS_Item In ToolStrip1.Items
            backup_file_name = TS_Item.Text

            If Len(backup_file_name) = 1 Then
                ' And binds tighter than Or, so this accepts "1"-"9" or "A"-"F". A letter becomes
                ' 10-15 through Asc - 55 (for example, "C" is 67 - 55 = 12), so items 1-15 map to
                ' Str_Config(51) through Str_Config(65).
                If Asc(backup_file_name) >= 49 And Asc(backup_file_name) <= 57 Or _
               Asc(backup_file_name) >= 65 And Asc(backup_file_name) <= 70 Then
                    If Not IsNumeric(backup_file_name) Then
                        backup_file_name = CStr(Asc(backup_file_name) - 55)
                    End If
                    ' A non-empty entry means that bookmark slot is in use. The button turns green
                    ' and its tooltip shows the bookmark file's name.
                    If Str_Config(50 + CInt(backup_file_name)) <> "" Then
                        TS_Item.BackColor = Color.LightGreen
                        TS_Item.ToolTipText = System.IO.Path.GetFileName(Get_Bookmark_File_Name(CInt(backup_file_name)))
                    End If
                End If
            End If

        Next

        Initial_Load_Tab_Count = Initial_Tab_Count

        If Initial_Tab_Count = 0 Then
            Call Create_Tab("New?")
            ' When no saved tabs exist, the single blank tab is selected, with "0 0 0 0" as the
            ' selection state.
            Call Select_Next_RTB(new_file_tab_count, True, "0 0 0 0")

        Else


            Call DeSelect_Current_RTB()

            If Command_Line_App Then
                Call Select_Next_RTB(new_file_tab_count, True, "0 0 0 0")

                ' The one-based line from the command line is converted to a character index. A
                ' line past the end returns a negative value, so the caret falls back to the start
                ' of the last line.
                Dim arg_first_line = Current_rtb.GetFirstCharIndexFromLine(CInt(Command_Line_LineNumber) - 1)
                If arg_first_line < 0 Then
                    arg_first_line = Current_rtb.GetFirstCharIndexFromLine(Current_rtb.GetLineFromCharIndex(Current_rtb.TextLength))
                End If

                Dim start_rtb_line = arg_first_line
                Dim next_line_start As Integer
                Dim line As String
                Dim start_col = 1

                next_line_start = start_rtb_line + 1
                line = Get_Next_Line_New(Current_rtb.Text, start_rtb_line + 1, next_line_start)
                Dim line_len = Microsoft.VisualBasic.Len(line)

                ' The column search finds the first character position whose corrected column
                ' equals the requested one. If none matches, start_col stays 1 and the caret lands
                ' at the start of the line.
                For i = 2 To line_len
                    If frmGoTo.Get_GoTo_corrected_col_number(i, line) = CInt(Command_Line_ColNumber) Then
                        start_col = i
                        Exit For
                    End If
                Next

                Current_rtb.SelectionStart = arg_first_line + start_col - 1

                Current_rtb.Focus()

            Else
                ' Each list entry creates exactly one tab, in reverse order. Tab count minus
                ' creation order therefore equals the starred entry's list index. With 3 entries
                ' and the star on entry 1, that tab is created second, and 3 - 2 = 1.
                Call Select_Next_RTB(new_file_tab_count, True, Str_Config_list_8(Initial_Load_Tab_Count - new_file_tab_count))

                Call Move_Tab_and_Select_if_Needed(new_file_tab_count)


            End If
        End If


        If CBool(Str_Config(155)) Then Me.WindowState = FormWindowState.Maximized
        'End of data initialization

        'SPELL CHECKER SETTINGS
        If Spell_Enable Then
            ' The dictionary folder is set before the file, which is chosen from Dic_file_Array by
            ' the index stored in Str_Config(79).
            Me.WordDictionary.DictionaryFolder = App_root & "\dic"

            Me.SpellChecker.Dictionary = WordDictionary

            WordDictionary.DictionaryFile = Dic_file_Array()(CInt(Str_Config(79)))

            Dim oForm As NetSpell.SpellChecker.Forms.SuggestionForm
            oForm = Me.SpellChecker.SuggestionForm
            ' KeyPreview lets SpellCheck_KeyDown see keys before the suggestion form's controls
            ' do.
            oForm.KeyPreview = True
            oForm.HelpButton = True
            AddHandler oForm.HelpButtonClicked, AddressOf Me.SpellCheck_Help_Clicked
            AddHandler oForm.KeyDown, AddressOf Me.SpellCheck_KeyDown
            AddHandler oForm.Load, AddressOf Me.SpellCheck_Load
            oForm = Nothing

        End If

        ' form_loaded is set only here, after all tabs exist, so activation handlers never run
        ' while startup is incomplete.
        form_loaded = True

    End Sub

    Private Sub frmPgmEditWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        If form_loaded Then
            Form_Active = True
            ' Each time the window is activated after loading, Check_File_Modified is called.
            Check_File_Modified()
        End If
    End Sub

    ''' <summary>
    ''' Form_Active records whether the window has focus, and it is updated only after loading has
    ''' finished.
    ''' </summary>
    Private Sub frmPgmEditWindow_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs)
        If form_loaded Then
            Form_Active = False
        End If
    End Sub

    Private Sub MenuStrip2_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Dim tab_tag As String
        Dim index As Integer
        Dim rtb_num As Integer

        ' A tab's Tag starts with its tab number and may be followed by a space and other data.
        ' For example, "3 x" selects tab 3.
        tab_tag = e.ClickedItem.Tag

        index = InStr(tab_tag, " ")

        If index >= 1 Then
            rtb_num = CInt(Microsoft.VisualBasic.Left(tab_tag, index - 1))
        Else
            rtb_num = CInt(tab_tag)
        End If

        If rtb_num <> tab_num_sel Then
            Call DeSelect_Current_RTB()
            Call Select_Next_RTB(rtb_num, True, "0 0 0 0")
        End If
        Current_rtb.Focus()
    End Sub
    ''' <summary>
    ''' Adds up tab widths from the left through the tab whose ToolTipText matches the target tab's
    ''' Name. The tab counts as visible if that right edge plus a 35-pixel margin fits within the
    ''' editor width. For example, widths 100, 120, and 90 give 310 + 35 = 345, which is visible
    ''' when the width is 400.
    ''' </summary>
    Friend Function Tab_is_Visible(ByVal rtb_number As Integer) As Boolean
        Dim start_pixel As Integer
        start_pixel = 0
        For Each TS_Item As ToolStripItem In MenuStrip2.Items
            start_pixel += TS_Item.Width
            If TS_Item.ToolTipText = TS_MenuItem(rtb_number).Name Then Exit For
        Next

        Return ((start_pixel + 35) <= Current_rtb.Width)

    End Function
    Friend Sub Move_Tab_and_Select_if_Needed(ByVal rtb_number As Integer, Optional ByVal force_select_next As Boolean = False)
        ' A tab that would be clipped is moved to the front of the strip, so it becomes visible.
        If Not Tab_is_Visible(rtb_number) Then

            MenuStrip2.Items.Remove(TS_MenuItem(rtb_number))
            MenuStrip2.Items.Insert(0, TS_MenuItem(rtb_number))
        End If

        ' Selection is redone only when the target differs from the current tab, or when
        ' force_select_next is set; a forced reselect also clears overwrite mode for that tab.
        If tab_num_sel <> rtb_number Or force_select_next Then
            If force_select_next Then
                Overwrite_Mode(rtb_number) = False
            End If

            Call DeSelect_Current_RTB()
            Call Select_Next_RTB(rtb_number, True, "0 0 0 0")
        End If
        Current_rtb.Focus()
    End Sub

    Friend Sub DeSelect_Current_RTB()

        If tab_num_sel > 0 Then

            ' The text saved at the last load or save is compared with the current text. A changed
            ' tab is drawn bold in pink and an unchanged one regular in white, and every
            ' deselected tab gets a black background.
            If Spec_Text_after_Load_or_Save(tab_num_sel) <> Current_rtb.Text Then
                TS_MenuItem(tab_num_sel).Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                TS_MenuItem(tab_num_sel).ForeColor = Color.LightPink
            Else
                TS_MenuItem(tab_num_sel).Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                TS_MenuItem(tab_num_sel).ForeColor = Color.White
            End If

            TS_MenuItem(tab_num_sel).BackColor = Color.Black

            ' The editor box is removed from Panel1 so that Select_Next_RTB can add the next tab's
            ' box. The line-number gutter is hidden until it is shown again.
            If Panel1.Controls.Contains(Current_rtb) Then
                Panel1.Controls.Remove(Current_rtb)
                LineNumber_rtb.Visible = False
            End If

        End If

    End Sub

End Class
