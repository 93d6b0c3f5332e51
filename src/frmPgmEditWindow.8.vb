' Runs the editor window's periodic housekeeping and several toolbar and menu actions. A tick
' counter runs Session_Initial_Load on the second tick. Later ticks are spread by modulo over
' these jobs: enabling the clipboard, undo/redo and save controls; colouring the active tab's menu
' item; refreshing line numbers and change bars; updating the status-bar column and character
' readout; taking a file/line/column request from a temp file; and warning when an open file has
' vanished. Check_File_Modified compares each file's disk timestamp and content with the snapshot
' taken at load or save, and offers a reload. The file_check_in_process flag is shared by both
' file checks. The other handlers open the find, replace, go-to, bookmark, highlight and
' dictionary dialogs and jump to bookmarks. They also run the NetSpell checker on the selection or
' on the text after the caret, and write its edits back through the paste path of
' Process_ActionName.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.VisualBasic
Imports NetSpell.SpellChecker.Dictionary
Imports System.Text.RegularExpressions
Imports NetSpell.SpellChecker

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toolbar buttons whose Enabled state Timer1_Tick recomputes on every tick after the second,
    ''' from the selection, the column-edit rectangle, read-only state and the undo/redo history.
    ''' </summary>
    Friend WithEvents CutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnDoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ReDoToolStripButton As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Used in Timer1_Tick as the first hex-view column and as the base index into
    ''' HexView_HexStart_Col, so column 101 reads entry 0.
    ''' </summary>
    Private Const Recent_Doc_Start As Integer = 101
    ''' <summary>
    ''' Column shown in the status bar, recomputed only when a status update is both requested and
    ''' latched.
    ''' </summary>
    Friend Column_number As Integer
    Private VScroll_in_process As Boolean
    ''' <summary>
    ''' Set while a file-existence or file-modified scan runs, so that a timer tick cannot start a
    ''' second scan during the first scan's message box.
    ''' </summary>
    Private file_check_in_process As Boolean
    ''' <summary>
    ''' Grows by one per tick; every periodic job below is keyed to its value.
    ''' </summary>
    Private Timer1_count As Integer
    ''' <summary>
    ''' Reapplied to the active tab's menu item each time its save colour is refreshed.
    ''' </summary>
    Private ReadOnly TS_MenuItem_Font As New Font("Segoe UI", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

    '============================================================================================================================================================================
    '============================================================================================================================================================================
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        ' Any runtime error jumps to err_label and ends this tick silently; the next tick starts
        ' over with the counter already incremented.
        On Error GoTo err_label
        Timer1_count += 1

        ' The counter passes 2 only once, so the session load runs on exactly one tick, and the
        ' periodic work below starts only after it.
        If Timer1_count = 2 Then
            Session_Initial_Load()
        End If

        ' Periodic work is spread over tick counts by modulo. For example, tick 40 runs the zoom
        ' check (mod 8), the save-state check (mod 4), the 5-tick steps, the cmdArg read (mod
        ' 10) and the line-number update on large texts (mod 20).
        If Timer1_count > 2 Then
            If Timer1_count Mod 8 = 0 Then LineNumbers.ZoomFactorChange()


            If Current_rtb.ReadOnly = True Then
            Else
                ' Cut is enabled by a normal selection or, in column-edit mode, by a column block
                ' at least 2 wide; on a read-only box the button keeps its previous state.
                CutToolStripButton.Enabled = Current_rtb.SelectionLength > 0 Or (MM_Mode(tab_num_sel) And ColumnEdit.rectW >= 2)
            End If


            CopyToolStripButton.Enabled = Current_rtb.SelectionLength > 0 Or (MM_Mode(tab_num_sel) And ColumnEdit.rectW >= 2)

            If Current_rtb.ReadOnly = True Then
            Else
                DateToolStripButton.Enabled = Not Current_rtb.ReadOnly
                DateTimeToolStripButton.Enabled = Not Current_rtb.ReadOnly
            End If

            ' Bracket matching is switched off in hex view and in column-edit mode.
            MatchBracketsToolStripButton.Enabled = Not Hex_View_rtb(tab_num_sel) And Not (MM_Mode(tab_num_sel))

            ' Paste is only re-evaluated while the editor has focus, so it keeps its last state
            ' when focus is elsewhere.
            If Current_rtb_InFocus Then PasteToolStripButton.Enabled = Not Current_rtb.ReadOnly

            UnDoToolStripButton.Enabled = Can_Undo()
            ReDoToolStripButton.Enabled = Can_Redo()

            ' Save state is refreshed only when requested and only on ticks divisible by 4, so a
            ' request waits at most 3 ticks.
            If Save_ena_Refresh And Timer1_count Mod 4 = 0 Then
                ' The document counts as modified exactly when its current text differs from the
                ' snapshot taken at the last load or save; undoing back to the saved text makes it
                ' clean again.
                Dim temp_bool = If(Spec_Text_after_Load_or_Save(tab_num_sel) = Current_rtb.Text, False, True)
                SaveToolStripButton.Enabled = temp_bool
                mnuSave.Enabled = temp_bool

                TS_MenuItem(tab_num_sel).Font = TS_MenuItem_Font
                If temp_bool Then
                    TS_MenuItem(tab_num_sel).ForeColor = Color.Red
                Else
                    TS_MenuItem(tab_num_sel).ForeColor = Color.Black
                    ' When the text matches the snapshot, the line-change markers are cleared and
                    ' Panel2 is repainted so that the bars disappear.
                    LineChange_Bars.Clear_File_LineChange_Array(tab_num_sel)
                    Panel2.Refresh()
                End If

                ' The request is consumed here, so the comparison of the whole text is not
                ' repeated until a new request arrives.
                Save_ena_Refresh = False

            End If

            ' Line numbers refresh every 6 ticks for texts under rtbLen_2MB and every 20 ticks for
            ' larger ones, which limits the cost of the refresh on big files; Str_Config(48) must
            ' also be on.
            If Current_rtb_TextLengthIni < rtbLen_2MB Then
                If (Timer1_count + 0) Mod 6 = 0 Then
                    If Str_Config(48) Then LineNumbers.Update_LN_Text(False, "")
                End If
            End If

            If Current_rtb_TextLengthIni >= rtbLen_2MB Then
                If (Timer1_count + 0) Mod 20 = 0 Then
                    If Str_Config(48) Then LineNumbers.Update_LN_Text(False, "")
                End If
            End If

            ' Two-stage latch. A width change seen at a multiple of 5 moves to Latch_2, and the
            ' bars are redrawn on the following tick. For example, Latch_1 set at tick 37 is moved
            ' at tick 40, and the bars are refreshed at tick 41.
            If Timer1_count Mod 5 = 0 Then
                If LN_rtb_width_Change_Latch_1 Then
                    LN_rtb_width_Change_Latch_2 = True
                    LN_rtb_width_Change_Latch_1 = False
                End If
            End If

            If (Timer1_count - 1) Mod 5 = 0 Then    'Slightly after prev if
                If LN_rtb_width_Change_Latch_2 Then
                    LineChange_Bars.Refresh_File_LineChange_Bars(False)
                    LN_rtb_width_Change_Latch_2 = False
                End If
            End If

            ' Opens the status-bar gate every 5 ticks, so status updates happen at most once per 5
            ' ticks however often they are requested.
            If (Timer1_count + 0) Mod 5 = 0 Then
                StatusBar_Timer_Latch = True
            End If

            If StatusBar_Update_Request And StatusBar_Timer_Latch Then
                Dim CursorPosition As Integer = Current_rtb.SelectionStart
                Dim Column_first_char_index As Integer

                ' In hex view the column is the raw offset from the start of the line, plus 1.
                ' Otherwise Get_corrected_col_number supplies the column.
                If Hex_View_rtb(tab_num_sel) Then
                    Column_first_char_index = Current_rtb.GetFirstCharIndexOfCurrentLine
                    Column_number = CursorPosition - Column_first_char_index + 1
                Else
                    Column_number = Get_corrected_col_number(Current_rtb.SelectionStart)
                End If

                StatusBar_Col.Text = "Col " & Column_number

                ' Mid is 1-based, hence the +1 on the 0-based SelectionStart. At the end of the
                ' text Mid returns "", and the status bar shows "Char: none".
                Dim ch As String = Mid(Current_rtb.Text, CursorPosition + 1, 1)
                If ch = "" Then
                    StatusBar_CharDecHex.Text = "Char: none"
                Else
                    Dim asc_num As Integer
                    Dim Asc_String As String = ""
                    Dim Hex_String As String = ""
                    Dim ch_no_names As String = ""

                    ' In hex view, columns 101 to 132 report the byte value of the hex digit pair
                    ' under the caret rather than the character itself; a line feed there reports
                    ' 10.
                    If Hex_View_rtb(tab_num_sel) AndAlso Column_number >= Recent_Doc_Start AndAlso Column_number <= 132 Then
                        If ch = Chr(10) Then
                            asc_num = 10
                            Asc_String = CStr(asc_num)
                            Hex_String = Hex(asc_num)
                        Else
                            ' col2 is how far the caret sits from the start of its hex pair, read
                            ' from HexView_HexStart_Col; stepping back col2 characters reads both
                            ' digits. For example, the pair "4F" gives 4*16+15 = 79.
                            Dim col2 = Column_number - HexView_HexStart_Col(Column_number - Recent_Doc_Start)
                            Hex_String = Mid(Current_rtb.Text, CursorPosition + 1 - col2, 2)
                            asc_num = Hex2Dec(Strings.Left(Hex_String, 1)) * 16 + Hex2Dec(Strings.Right(Hex_String, 1))
                            Asc_String = CStr(asc_num)
                        End If
                    Else
                        asc_num = Asc(ch)
                        Asc_String = CStr(asc_num)
                        Hex_String = Hex(asc_num)
                        ' Pads single-digit hex, so a tab (9) shows as "09".
                        If Len(Hex_String) = 1 Then Hex_String = "0" & Hex_String
                    End If

                    ' Codes 0 to 127 are shown by the name from Char_Names_0_127; higher codes
                    ' show the character itself.
                    If asc_num <= 127 Then
                        ch_no_names = Char_Names_0_127(asc_num)
                    Else
                        If asc_num <= 255 Then
                            ch_no_names = ch
                        Else
                            ch_no_names = ch
                        End If
                    End If

                    StatusBar_CharDecHex.Text = "Char: " & ch_no_names & " " & Asc_String & " (x" & Hex_String & ")"
                End If

                Current_rtb.Focus()
                ' Both flags are cleared, so the next update needs a new request and a new 5-tick
                ' gate.
                StatusBar_Update_Request = False
                StatusBar_Timer_Latch = False
            End If

            If Timer1_count Mod 10 = 0 Then
                ' Every 10th tick, read the cmdArg value that a second start wrote to
                ' App_root\Temp\cmdArg.txt as fields split on "|": the file path, a 1-based line and
                ' a column; "0" when there is none. The file is deleted before the value is used, so
                ' each value is handled at most once, even if loading fails.
                Dim cmd_line_arg_str As String = If(File.Exists(App_root & "\Temp\cmdArg.txt"), File.ReadAllText(App_root & "\Temp\cmdArg.txt"), "0")
                File.Delete(App_root & "\Temp\cmdArg.txt")

                If cmd_line_arg_str <> "0" Then
                    Dim Char_string_arr() As String = Split(cmd_line_arg_str, "|")
                    ' The file is loaded only if the path exists, but the line and column
                    ' positioning below is applied to whichever box is current either way.
                    If File.Exists(Char_string_arr(0)) Then FileLoad(Char_string_arr(0), False)

                    ' The line field is 1-based and GetFirstCharIndexFromLine is 0-based, hence
                    ' the minus 1. A line past the end goes to the last line.
                    Dim Line_1st_char_index As Integer = Current_rtb.GetFirstCharIndexFromLine(CInt(Char_string_arr(1)) - 1)
                    ' GetFirstCharIndexFromLine returns -1 for a line number past the end, so the
                    ' caret falls back to the start of the last line.
                    If Line_1st_char_index < 0 Then
                        Line_1st_char_index = Current_rtb.GetFirstCharIndexFromLine(Current_rtb.GetLineFromCharIndex(Current_rtb.TextLength))
                    End If
                    Dim CursorPosition = Line_1st_char_index
                    Dim index As Integer = CursorPosition + 1

                    ' Reads the text of the target line, starting at the 1-based position of its
                    ' first character, so that columns can be matched against it.
                    Dim line_txt As String = Get_Next_Line_New(Current_rtb.Text, CursorPosition + 1, index)
                    Dim col_num As Integer = 1
                    ' Looks for the first character position from 2 upward whose corrected column
                    ' equals the requested one. If none matches, col_num stays 1 and the caret
                    ' lands at the start of the line. For example, a match at i = 5 puts the caret
                    ' at line start + 4.
                    For i As Integer = 2 To Len(line_txt)
                        If frmGoTo.Get_GoTo_corrected_col_number(i, line_txt) = CInt(Char_string_arr(2)) Then
                            col_num = i
                            Exit For
                        End If
                    Next
                    Current_rtb.SelectionStart = Line_1st_char_index + col_num - 1
                    Current_rtb.Focus()
                End If

            End If

            ' Every 25 ticks the open tabs are checked for files that vanished, and the window
            ' caption is refreshed.
            If (Timer1_count + 0) Mod 25 = 0 Then

                If file_check_in_process = False Then
                    If Form_Active Then
                        ' The scan is skipped while another scan runs, while the form is inactive,
                        ' or during vertical scrolling.
                        If VScroll_in_process = False Then
                            file_check_in_process = True
                            Dim Current_File_Name As String = ""

                            For i As Integer = 1 To tab_num_UB
                                If Not IsNothing(TS_MenuItem(i)) Then
                                    ' Tabs without a menu item, unsaved "New?" tabs and tabs with
                                    ' an empty name have no file on disk to check.
                                    If Strings.Left(TS_MenuItem(i).Name, 4) = "New?" Then Continue For
                                Else
                                    Continue For
                                End If
                                If TS_MenuItem(i).Name = "" Then Continue For

                                ' A nonzero stored timestamp counts as True, so only loaded tabs
                                ' with a recorded timestamp are checked.
                                If Tag_Loaded(i) = "loaded" And FileDateTime_Ticks(i) Then
                                    Current_File_Name = TS_MenuItem(i).Name
                                    If Not File.Exists(Current_File_Name) Then
                                        Move_Tab_and_Select_if_Needed(i, False)
                                        ' Clearing the timestamp makes the condition above false
                                        ' for this tab, so the warning appears only once per loss.
                                        FileDateTime_Ticks(i) = Nothing

                                        MsgBox("This file has been renamed, moved, or deleted !" & vbCrLf & vbCrLf _
                                        & Current_File_Name & vbCrLf & vbCrLf _
                                        & "The file contents are in memory and may be saved using the same file name or another file name - use File/Save As" & vbCrLf _
                                        , MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "PgmEdit - WARNING !")
                                    End If
                                End If
                            Next i
                            file_check_in_process = False
                        End If
                    End If

                End If

                ' Tab 0 means no document is selected, so the caption gets an empty name.
                If tab_num_sel = 0 Then
                    Update_Form_Caption("", tab_num_sel)
                Else
                    Update_Form_Caption(TS_MenuItem(tab_num_sel).Name, tab_num_sel)
                End If
            End If

        End If

        Exit Sub

err_label:
    End Sub

    '============================================================================================================================================================================
    '============================================================================================================================================================================
    Private Sub Check_File_Modified()
        Dim Current_File_Name As String

        ' The shared flag stops this scan from overlapping with the timer's existence check or
        ' with itself while a message box is open.
        If file_check_in_process = False Then
            file_check_in_process = True
            Current_File_Name = ""

            For i As Integer = 1 To tab_num_UB
                If Not IsNothing(TS_MenuItem(i)) Then
                    If Strings.Left(TS_MenuItem(i).Name, 4) = "New?" Then Continue For
                Else
                    Continue For
                End If
                If TS_MenuItem(i).Name = "" Then Continue For

                If Tag_Loaded(i) = "loaded" Then
                    Current_File_Name = TS_MenuItem(i).Name
                    If File.Exists(Current_File_Name) Then
                        ' FileDateTime ticks are compared with the value stored at load or save;
                        ' any difference triggers a content check.
                        Dim Date_time As Date = FileDateTime(Current_File_Name)
                        Dim Date_time_ticks As Long = Date_time.Ticks
                        If FileDateTime_Ticks(i) <> Date_time_ticks Then
                            Dim ch As String = ""
                            ' The file is read with Encoding.Default and its carriage returns are
                            ' removed, so it can be compared with the snapshot, which has no CR
                            ' characters.
                            ch = My.Computer.FileSystem.ReadAllText(Current_File_Name, System.Text.Encoding.Default)
                            If ch <> "" Then
                                ch = Replace(ch, Chr(13), "")
                            End If

                            ' If only the timestamp changed, the tab is skipped without storing
                            ' the new ticks, so the file is re-read on each later call until its
                            ' content differs.
                            If ch = Spec_Text_after_Load_or_Save(i) Then
                                Continue For    'If all that was different was the date/timestamp, such as when accessing a member (console, for PgmEdit)
                            End If
                            ' The new timestamp is stored before the prompt, so answering No does
                            ' not prompt again for the same change.
                            FileDateTime_Ticks(i) = Date_time_ticks

                            ' The changed tab is brought into view before the prompt; "0 0 0 0" is
                            ' passed as the position string.
                            If tab_num_sel <> i Then
                                DeSelect_Current_RTB()
                                Select_Next_RTB(i, True, "0 0 0 0")
                            End If

                            Dim add_str As String = ""

                            Dim mess As String = "This file has been modified by another program!" & vbCrLf _
                            & vbCrLf & Current_File_Name & vbCrLf & vbCrLf _
                            & "Do you want to reload it"
                            ' The warning about losing edits is added only when the tab's text
                            ' differs from its load/save snapshot.
                            If Spec_Text_after_Load_or_Save(i) <> RTB_Array(i).Text Then
                                add_str = " and lose the Unsaved changes made by this editor"
                            End If
                            Dim res As Integer = MsgBox(mess & add_str & "?" & vbCrLf, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "PgmEdit - WARNING !")
                            If res = MsgBoxResult.Yes Then
                                Dim save_position_str As String = ""
                                TS_MenuItem(i).Tag = CStr(i)
                                ' The current caret and scroll positions are captured and passed
                                ' to Select_Next_RTB, so that after the reload the view returns to
                                ' where the user was.
                                save_position_str = Get_Current_Positions(RTB_Array(i))
                                DeSelect_Current_RTB()
                                Select_Next_RTB(i, False, save_position_str)
                            End If
                            ' A minimized window is restored, so the reloaded file is visible
                            ' after the prompt.
                            If Me.WindowState = FormWindowState.Minimized Then
                                Me.WindowState = FormWindowState.Normal
                            End If
                        End If
                    End If
                End If
            Next i
            file_check_in_process = False
        End If

    End Sub
    ''' <summary>
    ''' Matches the first non-whitespace character; its line is the one returned below.
    ''' </summary>
    Private r_non_whitespace As New Regex("\S")
    Dim len_line_Max As Integer = 80
    ''' <summary>
    ''' Returns the first line holding a non-whitespace match, without LF, cut to len_line_Max
    ''' characters and right-trimmed. Returns "" if nothing matches.
    ''' </summary>
    Friend Function Get_First_non_blank_line() As String
        Dim term_str As String

        term_str = Current_rtb.Text

        Dim match As Match = r_non_whitespace.Match(term_str)

        If match.Success Then
            Dim pos As Integer

            ' Match.Index is 0-based and Get_Next_Line_New takes a 1-based position.
            pos = match.Index + 1

            Dim line_str = Get_Next_Line_New(term_str, pos, pos)
            If line_str <> "" Then line_str = Replace(line_str, Chr(10), "")
            Return RTrim(Strings.Left(line_str, len_line_Max))
        End If
        Return ""


    End Function

    '============================================================================================================================================================================
    '============================================================================================================================================================================
    Private Sub HighLightToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighLightToolStripButton.Click, mnuHighlight.Click
        Dim ResultInt As Integer = frmHighlight.ShowDialog()

        If ResultInt = DialogResult.Cancel Then
            ' Both outcomes reset Selected_text_Mode; only a confirmed dialog with highlighting
            ' active updates the count.
            Selected_text_Mode = False
        Else
            Selected_text_Mode = False
            If Highlight_Active(tab_num_sel) Then
                Dim str As String = Text_DropDownArray_HL(tab_num_sel)
                ' In All Words mode the status text shows the trimmed initial search text instead
                ' of the dropdown entry.
                If Option_AllWords Then str = Strings.Trim(HighLight.HighLight_Text_to_Find_Initial)

                Dim len_max As Integer = 32
                ' Text longer than 32 characters is cut and marked, so a 40-character string shows
                ' as its first 32 characters followed by " ...".
                If Len(str) > len_max Then str = Strings.Left(str, len_max) & " ..."

                Dim All_words_Str As String = ""

                If Option_AllWords = True Then All_words_Str = "All Words in "

                StatusBar_Count.Text = "Highlighted " & All_words_Str & Chr(34) & str & Chr(34) & " " & SubCommon.FormatNumber2(Highlight_cnt) & " time" & SubCommon.s_null(Highlight_cnt)
            End If
        End If

    End Sub

    '============================================================================================================================================================================
    '============================================================================================================================================================================
    Private Sub MatchBracketsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MatchBracketsToolStripButton.Click, mnuMatchBrackets.Click, MatchBracketsToolStripMenuItem.Click
        If MM_Mode(tab_num_sel) Then Exit Sub 'Column Edit Mode does not allow address of brackets to be switched via Place Match Brackets At Caret
        MatchBrackets()

    End Sub


    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub FindToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripButton.Click, mnuFind.Click
        ' Opens the dialog modally; the call blocks until the dialog closes, and the dialog itself
        ' performs the search.
        Dim ResultInt As Integer = frmFind.ShowDialog()
    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub ReplaceToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceToolStripButton.Click, mnuReplace.Click
        Dim ResultInt As Integer = frmReplace.ShowDialog()
    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub FindNextToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindNextToolStripButton.Click, mnuFindNext.Click
        FindNext()

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub FileFindToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileFindToolStripButton.Click, mnuFileFind.Click
        Dim ResultInt As Integer = frmFileFind.ShowDialog()

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub FileReplaceToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileReplace.Click, FileReplaceToolStripButton.Click
        Dim ResultInt As Integer = frmFileReplace.ShowDialog()

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub mnuGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGoTo.Click
        Dim ResultInt As Integer = frmGoTo.ShowDialog()

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub BookSetToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BookSetToolStripButton.Click
        Dim ResultInt As Integer = frmBookmarkSet.ShowDialog()

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub BookClrToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BookClrToolStripButton.Click
        Dim ResultInt As Integer = frmBookmarkClr.ShowDialog()

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub Bk1_9_ToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bk1ToolStripButton.Click, Bk2ToolStripButton.Click, Bk3ToolStripButton.Click, Bk4ToolStripButton.Click, Bk5ToolStripButton.Click, Bk6ToolStripButton.Click, Bk7ToolStripButton.Click, Bk8ToolStripButton.Click, Bk9ToolStripButton.Click, Bk10ToolStripButton.Click, Bk11ToolStripButton.Click, Bk12ToolStripButton.Click, Bk13ToolStripButton.Click, Bk14ToolStripButton.Click, Bk15ToolStripButton.Click
        ' The sender's string form is taken as the bookmark label. A digit is used as it is, while
        ' a letter maps through its character code minus 55, so "A" (65) gives 10 and "F" gives
        ' 15.
        Dim stra As String = sender.ToString
        If Not IsNumeric(stra) Then stra = CStr(Asc(stra) - 55)
        ' Clicking an unset bookmark sets it through the Set dialog's handler; clicking a set one
        ' jumps to it.
        If Not BookMarks.Bookmark_Active(CInt(stra)) Then
            frmBookmarkSet.Set_btn_Click(sender, Nothing)
        Else
            GoToBookmark(stra)
        End If

    End Sub

    Private Sub GoToBookmark(ByVal bkmk_num As String)
        Dim fname As String = BookMarks.Get_Bookmark_File_Name(CInt(bkmk_num))
        Dim num_bkmk_fname As Integer = Get_RtbTab_Number(fname)
        ' A result of 0 means no open tab holds the bookmark's file. Numbers 10 and above are
        ' turned back into letters (10 becomes "A") for the message.
        If num_bkmk_fname = 0 Then
            Dim bogus_strr As String = bkmk_num
            Dim bk_numberr As Integer = CInt(bkmk_num)
            If bk_numberr >= 10 Then bogus_strr = Chr(bk_numberr + 55)
            MsgBox("Bookmark " & bogus_strr & " is invalid and should be cleared")
            Exit Sub
        End If

        ' The bookmark's tab is made current first, because the restore below acts on Current_rtb.
        Move_Tab_and_Select_if_Needed(num_bkmk_fname, False)

        Restore_Selection_and_ScrollPosition_Bookmark(Current_rtb, Get_Bookmark_Positions(CInt(bkmk_num)), CInt(bkmk_num))
        Current_rtb.Focus()
        ' In column-edit mode the column block is repainted after the caret moves.
        If MM_Mode(tab_num_sel) Then Paint_Column_Block("Refresh_Column")

    End Sub

    '=====================================================================================================================================================
    '=====================================================================================================================================================
    Private Sub SpellToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpellToolStripButton.Click, mnuSpellCheck.Click
        If Spell_Enable = False Then
            MsgBox("The ProgramEditor\bin\dic folder has no dictionary (.dic) files")
            Exit Sub
        End If

        If MM_Mode(tab_num_sel) Then
            MsgBox("Spell Check cannot be used with a Column Edit selection")
            Exit Sub
        End If

        If tab_num_sel = 0 Then Exit Sub

        ' Nothing to check in an empty or all-whitespace document.
        If Trim(Current_rtb.Text) = "" Then Exit Sub

        Dim word_str As String = ""
        ' Without a selection, the text from the caret to the end is checked. For example, with
        ' 100 characters and the caret at 40, the last 60 characters are checked.
        If Current_rtb.SelectedText = "" Then
            Dim Str_len As Integer = Current_rtb.TextLength - Current_rtb.SelectionStart
            word_str = Microsoft.VisualBasic.Right(Current_rtb.Text, Str_len)
        Else
            word_str = Current_rtb.SelectedText
        End If

        Dim word_str_no_nl As String = ""
        ' Line feeds and tabs are removed only to test for words; the checker still receives the
        ' unchanged text.
        If word_str <> "" Then word_str_no_nl = Replace(word_str, vbLf, "")
        If word_str_no_nl <> "" Then word_str_no_nl = Replace(word_str_no_nl, vbTab, "")

        If word_str = "" OrElse Trim(word_str_no_nl) = "" Then
            If Current_rtb.SelectionLength > 0 Then
                MsgBox("No words in Selection")

            Else
                MsgBox("No words after the Cursor/Caret")
            End If
        Else
            SpellChecker.Text = word_str

            ' The checker reports word positions relative to its own text, so this start offset is
            ' added back to map them onto the editor.
            Spell_StartInx = Current_rtb.SelectionStart

            Spell_Dialog_Result = SpellChecker.SuggestionForm.ShowDialog
        End If

    End Sub

    Private Sub mnuSpellDictionaries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpellDictionaries.Click
        Dim ResultInt As Integer = frmDict.ShowDialog()

    End Sub
    Private Sub SpellCheck_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            'Start spell checking
            SpellChecker.SpellCheck()

        Catch ex As Exception
            MsgBox("Spell Check Error: " & Err.Description)
        End Try

    End Sub

    Dim Spell_Dialog_Result As Integer
    Dim Spell_StartInx As Integer

    Private Sub spelling_EndOfText(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpellChecker.EndOfText
        ' Setting DialogResult on the modal suggestion form closes it when the checker reaches the
        ' end of its text.
        SpellChecker.SuggestionForm.DialogResult = Windows.Forms.DialogResult.Cancel

        Current_rtb.SelectionLength = 0
    End Sub

    Private Sub SpellCheck_Paste(ByVal in_str As String)
        If Current_rtb.ReadOnly Then Exit Sub

        ' The replacement is queued as a Paste action, so Process_ActionName replaces the current
        ' selection through the same path as a user paste; read-only boxes are left untouched.
        Paste_str = in_str

        ActionName = Action.Paste
        SelectionStart_initial = Current_rtb.SelectionStart
        SelectionStart_init_Bmk = Current_rtb.SelectionStart


        Selected_Text_KeyDown = Current_rtb.SelectedText

        Process_ActionName()

    End Sub

    Private Sub SpellChecker_DeletedWord(ByVal sender As Object, ByVal e As SpellingEventArgs) Handles SpellChecker.DeletedWord
        ' Maps the checker's index back onto the editor. For example, TextIndex 5 with a start of
        ' 40 selects from 45; the word is then replaced with nothing.
        Dim TextIndex As Integer = e.TextIndex + Spell_StartInx
        Dim Length As Integer = e.Word.Length
        Current_rtb.Select(TextIndex, Length)

        SpellCheck_Paste("")

    End Sub

    Private Sub SpellChecker_ReplacedWord(ByVal sender As Object, ByVal e As ReplaceWordEventArgs) Handles SpellChecker.ReplacedWord
        ' Selects the misspelt word at its editor position and pastes the chosen replacement over
        ' it.
        Dim TextIndex As Integer = e.TextIndex + Spell_StartInx
        Dim Length As Integer = e.Word.Length
        Current_rtb.Select(TextIndex, Length)

        SpellCheck_Paste(e.ReplacementWord)

    End Sub

    Private Sub SpellCheck_Help_Clicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        ' Opens the spell-check help from the checker's help event.
        SubCommon.Open_SpellCheck_Help()

    End Sub

    Private Sub SpellCheck_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        ' F1 opens the same spell-check help.
        If eventArgs.KeyCode = Keys.F1 Then
            SubCommon.Open_SpellCheck_Help()
        End If
    End Sub

End Class
