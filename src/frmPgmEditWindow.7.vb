Option Strict Off
Option Explicit On
Imports System
Imports NetSpell.SpellChecker.Dictionary
Imports System.IO
Imports System.IO.Path
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PaperSize
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.ComponentModel
Partial Friend Class frmPgmEditWindow
	Inherits System.Windows.Forms.Form
    Friend Sub Current_rtb_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        ' Alt with a fixed-width font removes the context menu, so the mouse can be used for
        ' column selection. In all other cases the normal menu is restored.
        If My.Computer.Keyboard.AltKeyDown = True AndAlso FixedWidthFont = True Then
            Current_rtb.ContextMenuStrip = Nothing
            ' Under Mono the box, while it holds the mouse, extends its own selection to the
            ' pointer on every move; released, it leaves the drag to the column block.
            Current_rtb.Capture = False
        Else
            Current_rtb.ContextMenuStrip = ContextMenuStrip1
        End If

        ' A mouse press counts as a move. The caret, the line count of the selection and the
        ' 1-based line number are taken as the before-state for the text-changed and bookmark
        ' handling.
        ActionName = Action.Move
        RTBox_TextChanged.SelectionStart_initial = Current_rtb.SelectionStart
        RTBox_TextChanged.SelectionStart_init_Bmk = Current_rtb.SelectionStart
        RTBox_TextChanged.SelectedText_Line_count_init = frmFindAll.Count_Items(Current_rtb.SelectedText, vbLf)
        RTBox_TextChanged.Line_Num_init_Bmk_From = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart) + 1
        RTBox_TextChanged.Line_Number_init_Bmk = Current_rtb.GetLineFromCharIndex(RTBox_TextChanged.SelectionStart_init_Bmk) + 1

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left And eventArgs.Clicks = 1 Then

            ' A single left click leaves column-edit mode and stores the click position, which is
            ' also the centre point for later selection.
            Call ColumnEdit.Clear_MM_Mode(True)

            SelectionStart_1_Click = Current_rtb.SelectionStart

            SelStart_CenterPoint = SelectionStart_1_Click

        ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Left And eventArgs.Clicks = 2 Then
            ' A left double-click is passed to MouseClick2x. Other buttons only take the snapshots
            ' above.
            MouseClick2x()

        End If
    End Sub


    ''' <summary>
    ''' Handles a double-click at the position stored in SelectionStart_1_Click, made 1-based in
    ''' start_cursor. Outside hex view and MM mode, a valid bracket selects the whole bracketed
    ''' span. Otherwise the word under the caret is selected. Clicks past the end of the text do
    ''' nothing. SelStart_CenterPoint is set to the final selection start, which
    ''' Current_rtb_SelectionChanged uses as the selection anchor.
    ''' </summary>
    Private Sub MouseClick2x()
        Dim start_cursor As Integer = SelectionStart_1_Click + 1
        If start_cursor > Current_rtb.TextLength Then
            Exit Sub
        End If
        Dim wordLocal As String
        If Not Hex_View_rtb(tab_num_sel) And Not MM_Mode(tab_num_sel) Then
            Dim selected_char As String = ""
            Dim match_char As String = ""
            Dim selected_char_num As Integer = 1
            ' Valid_Bracket_Item fills selected_char, and Get_Matching_Bracket_posn returns the
            ' partner's 1-based position in selected_char_num, which keeps its start value of 1 if
            ' nothing is found.
            If Valid_Bracket_Item(start_cursor, selected_char) Then
                Get_Matching_Bracket_posn(start_cursor, selected_char, match_char, selected_char_num)
                ' The flag is held True only while the selection is set below, so
                ' Current_rtb_SelectionChanged takes the line number from the clicked character
                ' and redraws the rectangle.
                double_click_bracket_match = True
                If selected_char_num > start_cursor Then 'opening bracket clicked
                    Current_rtb.SelectionStart = start_cursor - 1
                    ' Example with text "a(b)c" and a click on "(": start_cursor=2 and the match
                    ' is at 4, so SelectionStart=1 and SelectionLength=4-2+1=3, which selects
                    ' "(b)".
                    Current_rtb.SelectionLength = selected_char_num - start_cursor + Len(match_char)
                ElseIf selected_char_num < start_cursor Then 'closing bracket clicked
                    Current_rtb.SelectionStart = selected_char_num - 1
                    ' Example with the same text and a click on ")": start_cursor=4 and the match
                    ' is at 2, so SelectionStart=1 and SelectionLength=4-2+1=3, again "(b)".
                    Current_rtb.SelectionLength = start_cursor - selected_char_num + Len(selected_char)
                Else
                    ' The match position equals the click position only when no partner was found,
                    ' so just one character is selected at the existing start.
                    Current_rtb.SelectionLength = 1 'no matching bracket
                End If
                double_click_bracket_match = False
                SelStart_CenterPoint = Current_rtb.SelectionStart
                Exit Sub
            End If
        End If
        'if word is Language defined number, don't select it:
        'e.g. HTML definition of number in a text string is &#34;, number defined by @#34@
        Dim delim_list_dbl_ck As String = ""
        ' HTML files use their own delimiter list, so number codes inside strings are not split
        ' out as words.
        If Current_Language_Type_per_Extension = "HTML" Then
            delim_list_dbl_ck = delim_list_dbl_ck_html
        Else
            delim_list_dbl_ck = delim_list_dbl_ck_prog
        End If
        Dim start_line As String = ""
        Dim line_start As Integer = 0
        ' temp_line_number copies line_start while it is still 0, so the call below always passes
        ' 1 as its third argument.
        Dim temp_line_number As Integer = line_start
        line_start = Current_rtb.GetFirstCharIndexOfCurrentLine
        ' Extracts the caret's line from the full text, with line_start converted to a 1-based
        ' position.
        start_line = PE_Get_word.Get_Next_Line_New(Current_rtb.Text, line_start + 1, temp_line_number + 1)
        Dim start_word As Integer = 1
        Dim continuation As Boolean = False
        Do
            ' Words are scanned left to right across the line. The test below assumes start_word
            ' ends up one past the end of the returned word.
            wordLocal = PE_Get_word.Get_Next_Word_New(start_line, start_word, continuation, delim_list_dbl_ck)
            ' A bare line feed marks the end of the line, so no word contained the caret.
            If wordLocal = vbLf Then Exit Do
            ' The caret column (1-based within the line) must lie between start_word-Len(word) and
            ' start_word-1. The existing selection, without trailing spaces, must be no longer
            ' than the word. Example: in line "foo bar" with the caret at column 6, the word "bar"
            ' with start_word 8 covers columns 5 to 7, so it matches.
            If (Current_rtb.SelectionStart - line_start + 1 >= start_word - Len(wordLocal) And Current_rtb.SelectionStart - line_start + 1 <= start_word - 1) And (Len(RTrim(Current_rtb.SelectedText)) <= Len(wordLocal)) Then
                ' In the "foo bar" example this gives line_start+8-3-1 = line_start+4, the 0-based
                ' index of "b".
                Current_rtb.SelectionStart = line_start + start_word - Len(wordLocal) - 1
                Current_rtb.SelectionLength = Len(wordLocal)
                Exit Do
            End If
            ' A continuation result stops the scan after this word.
            If continuation Then Exit Do
        Loop
        SelStart_CenterPoint = Current_rtb.SelectionStart
    End Sub

	Friend Sub Current_rtb_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

		' Under Mono the box reports the caret of the press only on release, and a new line
		' redraws the box over a column block just dragged.
		If MM_Mode(tab_num_sel) Then Paint_Column_Block("Mouse")

		If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
			Dim sellen As Integer
			Dim ro As Boolean
			Dim mm_mode_local As Boolean
			sellen = Current_rtb.SelectionLength
			ro = Current_rtb.ReadOnly
			mm_mode_local = MM_Mode(tab_num_sel)
			' Cut and Copy also work with no selection when an MM rectangle is at least 2 wide.
			CutToolStripMenuItem.Enabled = (Not ro) And (sellen > 0 Or (mm_mode_local And rectW >= 2))
			CopyToolStripMenuItem.Enabled = sellen > 0 Or (mm_mode_local And rectW >= 2)
			PasteToolStripMenuItem.Enabled = Not ro
			SelectAllToolStripMenuItem.Enabled = Not mm_mode_local
			DateToolStripMenuItem.Enabled = Not ro
			DateTimeToolStripMenuItem.Enabled = Not ro
			MatchBracketsToolStripMenuItem.Enabled = Not ro And Not mm_mode_local
			LowerCaseToolStripMenuItem.Enabled = Not ro And sellen > 0
			UpperCaseToolStripMenuItem.Enabled = Not ro And sellen > 0
			ProperCaseToolStripMenuItem.Enabled = Not ro And sellen > 0
			InvertCaseToolStripMenuItem.Enabled = Not ro And sellen > 0
			DeleteEndWordToolStripMenuItem.Enabled = Not ro And Not mm_mode_local
			DeleteEndLineToolStripMenuItem.Enabled = Not ro And Not mm_mode_local
			DeleteLineToolStripMenuItem.Enabled = Not ro And Not mm_mode_local
			SelectLineToolStripMenuItem.Enabled = Not mm_mode_local
			TransposeToolStripMenuItem.Enabled = Not ro And Not mm_mode_local
			WordWrapToolStripMenuItem.Enabled = Not ro And Not mm_mode_local
			InsertCharToolStripMenuItem.Enabled = Not ro
			UnDoToolStripMenuItem.Enabled = Can_Undo()
			ReDoToolStripMenuItem.Enabled = Can_Redo()
		End If
	End Sub

	Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

		If form_loaded Then
			CommentToolStripMenuItem.Enabled = Not Current_rtb.ReadOnly And Not MM_Mode(tab_num_sel) And Current_Language_Name <> "none"
			If Current_rtb.SelectionLength = 0 Then
				CommentToolStripMenuItem.Text = "Comment/UnComment line"
			Else
				CommentToolStripMenuItem.Text = "Comment/UnComment selection"
			End If
		End If

	End Sub


	Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening

		If form_loaded Then
			Dim tab_menu_index As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseDownName)
			If Tag_Loaded(tab_menu_index) = "" Then
				TS_MenuItemSave.Enabled = False
			Else
				' Save is enabled only when the tab has loaded text and the current text differs
				' from the text at the last load or save.
				TS_MenuItemSave.Enabled = Spec_Text_after_Load_or_Save(tab_menu_index) <> RTB_Array(tab_menu_index).Text
			End If
		End If
	End Sub

    ''' <summary>
    ''' Runs on every caret or selection move. It updates the case menus, the "Ln" status field, the
    ''' current-line marker, the line numbers and the selected line and character counts. While
    ''' Text_Changing is set, the line and redraw work is skipped, but the counts are still updated.
    ''' </summary>
    Friend Sub Current_rtb_SelectionChanged(sender As System.Object, e As System.EventArgs)
        ' Unless MM_SelectionLength_Enable is set, MM mode keeps the box from holding a normal
        ' selection.
        If MM_Mode(tab_num_sel) AndAlso Not MM_SelectionLength_Enable Then
            Current_rtb.SelectionLength = 0
        End If
        Dim tmp_SelectionStart As Integer = Current_rtb.SelectionStart
        Dim tmp_SelectionLength As Integer = Current_rtb.SelectionLength
        mnuLowerCase.Enabled = Not Current_rtb.ReadOnly And tmp_SelectionLength > 0
        mnuUpperCase.Enabled = Not Current_rtb.ReadOnly And tmp_SelectionLength > 0
        mnuProperCase.Enabled = Not Current_rtb.ReadOnly And tmp_SelectionLength > 0
        mnuInvertCase.Enabled = Not Current_rtb.ReadOnly And tmp_SelectionLength > 0
        If Not Text_Changing Then
            ' A bare caret becomes the new anchor. A selection keeps the anchor where it started,
            ' which shows which way it grew.
            If tmp_SelectionLength = 0 Then
                SelStart_CenterPoint = tmp_SelectionStart
            End If
            Dim sel_start_line_temp As Integer = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart)
            If double_click_bracket_match Then
                Line_number = Current_rtb.GetLineFromCharIndex(SelectionStart_1_Click) + 1
            Else
                Dim sel_start_line_center As Integer = Current_rtb.GetLineFromCharIndex(SelStart_CenterPoint)
                ' Ln is 1-based. With no selection it is the caret's line.
                If tmp_SelectionLength = 0 Then
                    Line_number = sel_start_line_temp + 1
                ElseIf sel_start_line_center = sel_start_line_temp Then
                    Dim str_temp = Current_rtb.SelectedText
                    If Strings.Right(str_temp, 1) = vbLf Then 'line up selection
                        Line_number = Current_rtb.GetLineFromCharIndex(tmp_SelectionStart + tmp_SelectionLength)
                    Else 'line down selection
                        Line_number = Current_rtb.GetLineFromCharIndex(tmp_SelectionStart + tmp_SelectionLength) + 1
                    End If
                Else
                    ' The anchor is on a later line, so the selection grew upward and the start
                    ' line is reported.
                    Line_number = sel_start_line_temp + 1
                End If
            End If
            sel_start_line_prev = sel_start_line_temp
            StatusBar_Ln.Text = ("Ln " & FormatNumber2(Line_number))
            ' The display is redrawn only when the line changes, or after a bracket double-click,
            ' to avoid redundant work on each caret move.
            If line_number_prev <> Line_number Or double_click_bracket_match Then
                line_number_prev = Line_number
                If double_click_bracket_match Then
                    Refresh_Rectangle()
                Else
                    Dim First_charIndex As Integer
                    ' For text under rtbLen_2MB the top-left hit test is used. Larger text uses
                    ' the helper instead.
                    If Current_rtb_TextLengthIni < rtbLen_2MB Then 'save time on smaller files
                        First_charIndex = Current_rtb.GetCharIndexFromPosition(New Point(0, 0))
                    Else
                        First_charIndex = GetFirstCharIndexFromFromFirstVisibleLine(Current_rtb)
                    End If
                    Dim first_linenum As Integer = Current_rtb.GetLineFromCharIndex(First_charIndex)
                    Dim point_temp_x As Point = Current_rtb.GetPositionFromCharIndex(First_charIndex)
                    Dim point_temp_y As Integer = point_temp_x.Y
                    ' The remainder of the first visible character's Y by the fixed font height is
                    ' the pixel offset of a partly scrolled top line. VB Mod keeps the sign of Y.
                    Dim diff2 As Integer = point_temp_y Mod Font_Height_SessionFixed
                    Refresh_lblCurrLine(first_linenum, diff2)
                    Refresh_Rectangle()
                    If Current_rtb_TextLengthIni < rtbLen_2MB Then 'save time on smaller files
                        LineNumbers.Update_LN_Text(False, "")
                    Else
                    End If
                End If
            Else
                ' The rectangle is also redrawn when a selection collapses to a caret on the same
                ' line.
                If sel_len_prev > 0 And tmp_SelectionLength = 0 Then Refresh_Rectangle()
            End If
            sel_len_prev = tmp_SelectionLength
        End If
        StatusBar_Update_Request = True
        If tmp_SelectionLength > 0 Then
            ' Counts lines from the start to the last selected character, not to the end index.
            ' Example: 5 characters within one line give 1 line.
            Dim tot_lines As Integer = Current_rtb.GetLineFromCharIndex(tmp_SelectionStart + tmp_SelectionLength - 1) - Current_rtb.GetLineFromCharIndex(tmp_SelectionStart) + 1
            StatusBar_Lines.Text = (FormatNumber2(tot_lines) & " Line" & s_null(tot_lines))
            StatusBar_Chars.Text = (FormatNumber2(tmp_SelectionLength) & " Char" & s_null(tmp_SelectionLength))
        Else
            StatusBar_Lines.Text = ""
            StatusBar_Chars.Text = ""
        End If
        Current_rtb.Focus()
    End Sub
	Friend Function Get_corrected_col_number(ByVal sel_start As Integer) As Integer
		Dim curr_char_indx As Integer
		Dim curr_col_num As Integer
		Dim tab_expand As Integer

		Dim i As Integer

		curr_char_indx = sel_start
		' Columns are counted from the start of the caret's current line, so sel_start must lie on
		' that line.
		Dim line_st_char_indx As Integer = Current_rtb.GetFirstCharIndexOfCurrentLine
		Dim char_indx As Integer = line_st_char_indx
		Dim curr_line As String = Get_Next_Line_New(Current_rtb.Text, line_st_char_indx + 1, char_indx + 1)
		curr_col_num = 1


		For i = 1 To curr_char_indx - line_st_char_indx
			If Mid(curr_line, i, 1) = vbTab Then
				' Tabs jump to the next tab stop. With TabSize 4, a tab at column 1 moves to 5 and
				' a tab at column 3 moves to 5 as well.
				tab_expand = TabSize - ((curr_col_num - 1) Mod TabSize)
				curr_col_num = curr_col_num + tab_expand
			Else
				curr_col_num = curr_col_num + 1
			End If
		Next
		Return curr_col_num

	End Function

    Private Sub mnuRecent_Click(sender As Object, e As EventArgs) Handles mnuRecent1.Click, mnuRecent2.Click, mnuRecent3.Click, mnuRecent4.Click, mnuRecent5.Click, mnuRecent6.Click, mnuRecent7.Click, mnuRecent8.Click, mnuRecent9.Click
        Dim file_name As String
        ' Menu text is built as the number, two spaces and the path in mnuFile_DropDown. Dropping
        ' the first three characters of "3  C:\a.txt" leaves "C:\a.txt".
        file_name = Mid(sender.ToString, 4)
        FileLoad(file_name)
    End Sub

    ''' <summary>
    ''' Opens file_name in a new tab, or switches to its existing tab. When re_ld_query is True, it
    ''' asks whether to reload the existing tab. Any answer other than "yes" leaves the tab as it
    ''' is.
    ''' </summary>
    Private Sub FileLoad(file_name As String, Optional re_ld_query As Boolean = True)
        ' Returns 0 when no tab holds the file. The value is only used when the file already
        ' exists in a tab.
        Dim tab_num As Integer = Get_RtbTab_Number(file_name)
        If TabFileName_Exists(file_name) Then
            Move_Tab_and_Select_if_Needed(tab_num, False)
            If mnuHexView.Checked Then
                Process_HexView_Click()
            End If
            If re_ld_query Then
                Dim response_reload As String = ReLoad_Query(file_name)
                If response_reload = "yes" Then
                    ' The tag is set to the bare number with no space, so Tag_Loaded returns ""
                    ' for this tab afterwards.
                    TS_MenuItem(tab_num).Tag = CStr(tab_num)
                    Move_Tab_and_Select_if_Needed(tab_num, True)
                Else
                    Exit Sub
                End If
            End If
        Else
            ' A new file is placed in a new tab, and slot tab_num_UB is selected after the current
            ' box is deselected.
            Create_Tab(file_name)
            DeSelect_Current_RTB()
            Select_Next_RTB(tab_num_UB, False, "0 0 0 0")
        End If
    End Sub

	Private Sub mnuClearRecentFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearRecentFiles.Click
		Dim i As Integer
		For i = Recent_Doc_Start To 110
			Str_Config(i) = ""
		Next i
	End Sub

	Private Sub mnuMRecent_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mnuMRecent9.MouseDown, mnuMRecent8.MouseDown, mnuMRecent7.MouseDown, mnuMRecent6.MouseDown, mnuMRecent5.MouseDown, mnuMRecent4.MouseDown, mnuMRecent3.MouseDown, mnuMRecent2.MouseDown, mnuMRecent1.MouseDown
		If e.Button = Windows.Forms.MouseButtons.Right Then
			last_RightClick_macro_name = Mid(sender.ToString, 4)
		End If

	End Sub

	Private Sub mnuMRecent_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mnuMRecent9.MouseUp, mnuMRecent8.MouseUp, mnuMRecent7.MouseUp, mnuMRecent6.MouseUp, mnuMRecent5.MouseUp, mnuMRecent4.MouseUp, mnuMRecent3.MouseUp, mnuMRecent2.MouseUp, mnuMRecent1.MouseUp
		If e.Button = Windows.Forms.MouseButtons.Right Then
			mrRun.Text = "Run Macro " & Chr(34) & last_RightClick_macro_name & Chr(34)
			Dim p As Point = System.Windows.Forms.Control.MousePosition
			ContextMenuStrip4.Show(p)
		End If
	End Sub

	Private Sub mrRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrRun.Click
		If last_RightClick_macro_name = "" Then
			Exit Sub
		End If
		Macro_Run(last_RightClick_macro_name)
	End Sub

	Private Sub mrCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrCopy.Click
		If System.IO.File.Exists(App_root & "\Macros\" & last_RightClick_macro_name) Then

			Dim Keystrokes_left_in_macro_file As String
			' Read with the system's default ANSI code page, as in Macro_Run.
			Keystrokes_left_in_macro_file = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & last_RightClick_macro_name, System.Text.Encoding.Default)
			If Keystrokes_left_in_macro_file = "" Then
				Exit Sub
			End If
			' TRFP_delim markers are removed, and line feeds become CR LF for pasting elsewhere.
			' An empty macro file leaves the clipboard as it is.
			Keystrokes_left_in_macro_file = Replace(Keystrokes_left_in_macro_file, TRFP_delim, "")
			Keystrokes_left_in_macro_file = Replace(Keystrokes_left_in_macro_file, vbLf, vbCrLf)
			Clipboard.SetText(Keystrokes_left_in_macro_file, TextDataFormat.UnicodeText)
		End If
	End Sub

	Private Sub mrCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mrCancel.Click

	End Sub

	Private Sub mnuMacroRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMRecent1.Click, mnuMRecent2.Click, _
	mnuMRecent3.Click, mnuMRecent4.Click, mnuMRecent5.Click, mnuMRecent6.Click, mnuMRecent7.Click, mnuMRecent8.Click, mnuMRecent9.Click
		Dim macro_name As String = Mid(sender.ToString, 4)
		Macro_Run(macro_name)

	End Sub

	Private Sub Macro_Run(ByVal macro_name As String)

		If System.IO.File.Exists(App_root & "\Macros\" & macro_name) Then

			Dim Keystrokes_left_in_macro_file As String

			Keystrokes_left_in_macro_file = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & macro_name, System.Text.Encoding.Default)

			Str_Config(88) = macro_name
			mnuSaveRecording.Enabled = False
			' Kept so Play Macro can replay the same keystrokes.
			Keystrokes_to_Send = Keystrokes_left_in_macro_file
			mnuPlayMacro.Enabled = True
			SendKeys_or_Paste(Keystrokes_left_in_macro_file)
		End If
	End Sub
	Private Sub mnuClearRecentMacros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearRecentMacros.Click
		Dim i As Integer
		For i = 161 To 170
			Str_Config(i) = ""
		Next i
		' Refreshes the menu items at once, so cleared macros are hidden.
		mnuMacros_DropDown(Me, Nothing)
	End Sub
	Friend Function Get_RtbTab_Number(ByVal file_name As String) As Integer

		'Detects if the file is already loaded

		Dim i As Integer

		' Slot 0 is never searched; 0 means no open tab has this file. Names are compared without
		' regard to case.
		For i = 1 To tab_num_UB
			If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then
				Continue For
			End If
			If StrComp(TS_MenuItem(i).Name, file_name, CompareMethod.Text) = 0 Then
				Return i
			End If
		Next i
		Return 0

	End Function
	Friend Function Tag_Loaded(ByVal inx As Integer) As String

		Dim tag_array As String
		Dim tag_array_inx As Integer
		tag_array = TS_MenuItem(inx).Tag
		' Returns the text after the first space in the tag, or "" when the tag has no space.
		tag_array_inx = InStr(tag_array, " ")
		If tag_array_inx >= 1 Then
			Return Mid(tag_array, tag_array_inx + 1)
		Else
			Return ""
		End If
	End Function


	Friend Function TabFileName_Exists(ByVal file_name As String) As Boolean

		Dim i As Integer

		' Names are compared without regard to case, as in Get_RtbTab_Number.
		For i = 1 To tab_num_UB
			If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then
				Continue For
			End If
			If StrComp(TS_MenuItem(i).Name, file_name, CompareMethod.Text) = 0 Then
				Return True
			End If
		Next i
		Return False

	End Function

    Private Function ReLoad_Query(file_path As String) As String
        Dim response As MsgBoxResult
        ' OkCancel (1) Or AbortRetryIgnore (2) gives style 3, the Yes/No/Cancel buttons, matching
        ' the results tested below.
        response = MsgBox(" " & file_path & " is already loaded." & vbCrLf & " Reload this file?     CAUTION : Any changes will be lost", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Reload ?")
        If response = MsgBoxResult.Yes Then 'Yes=6
            ' On Yes, MM mode, lock and word wrap are reset on the selected tab, which FileLoad
            ' has just switched to.
            Clear_MM_Mode(False)
            mnuLock.Checked = False
            File_Locked(tab_num_sel) = False
            mnuWordWrapAuto.Checked = False
            Word_Wrap_rtb(tab_num_sel) = False
            Return "yes"
        ElseIf response = MsgBoxResult.No Then 'No=7
            Return "no"
        ElseIf response = MsgBoxResult.Cancel Then 'Cancel=2
            Return "cancel"
        Else
            ' Closing the box any other way returns "", which FileLoad treats the same as no.
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Refreshes the File menu as it opens. It sets the enabled states for the current tab and
    ''' disables the line-ending item matching its File_Format. It also prunes recent paths that no
    ''' longer exist and shows one mnuRecentN item per filled slot.
    ''' </summary>
    Private Sub mnuFile_DropDown(sender As Object, e As EventArgs) Handles mnuFile.DropDownOpening
        Dim tabs_available As Boolean = tab_num_sel > 0
        mnuSaveAs.Enabled = tabs_available
        mnuSaveAll.Enabled = tabs_available
        mnuClose.Enabled = tabs_available
        mnuCloseAll.Enabled = tabs_available
        If form_loaded Then mnuConvert.Enabled = tabs_available AndAlso File.Exists(TS_MenuItem(tab_num_sel).Name) AndAlso Not Current_rtb.ReadOnly
        ' Item names pair format 0 with Win, 1 with Unix and 2 with Mac, so only conversions to a
        ' different format are offered.
        convertWin.Enabled = File_Format(tab_num_sel) <> 0
        convertUnix.Enabled = File_Format(tab_num_sel) <> 1
        convertMac.Enabled = File_Format(tab_num_sel) <> 2
        mnuPrintPreview.Enabled = tabs_available
        mnuPrint.Enabled = tabs_available
        Dim file_name As String = TS_MenuItem(tab_num_sel).Name
        mnuOpenWith.Enabled = File.Exists(file_name)
        mnuExplorer.Enabled = File.Exists(file_name)
        mnuLock.Enabled = File.Exists(file_name)
        Dim i As Integer
        For i = Recent_Doc_Start To 110
            ' Slots whose file is gone are emptied before Flush_Empty_Docs is called with the
            ' first slot.
            If Not File.Exists(Str_Config(i)) Then Str_Config(i) = ""
        Next
        Flush_Empty_Docs(Recent_Doc_Start)
        Dim rMenuName As String = ""
        Dim rMenuNum As String = ""
        For Each rMenuItem As ToolStripItem In mnuFile.DropDownItems
            rMenuName = rMenuItem.Name
            rMenuNum = Mid(rMenuName, 10)
            If Strings.Left(rMenuName, 9) = "mnuRecent" Then
                ' mnuRecentN uses slot Recent_Doc_Start+N-1. Example: mnuRecent3 reads
                ' Recent_Doc_Start+2. Items with empty slots are hidden.
                If Str_Config(Recent_Doc_Start + CInt(rMenuNum) - 1) <> "" Then
                    rMenuItem.Visible = True
                    rMenuItem.Text = rMenuNum & "  " & Str_Config(Recent_Doc_Start + CInt(rMenuNum) - 1)
                Else
                    rMenuItem.Visible = False
                End If
            End If
        Next rMenuItem
        Dim rdoc_files_stored As Boolean = False
        For i = Recent_Doc_Start To 110
            If Str_Config(i) <> "" Then
                rdoc_files_stored = True
            End If
        Next
        mnuClearRecentFiles.Enabled = rdoc_files_stored
    End Sub

    Private Sub mnuSearch_DropDown(sender As System.Object, e As System.EventArgs) Handles mnuSearch.DropDownOpening
        If form_loaded Then mnuMatchBrackets.Enabled = Not Hex_View_rtb(tab_num_sel) And Not MM_Mode(tab_num_sel)
    End Sub

	Private Sub mnuView_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.DropDownOpening
		If form_loaded Then
			Dim file_name As String = TS_MenuItem(tab_num_sel).Name
			' File_is_ASCII returns a string, so it is compared with "True".
			mnuWordWrapAuto.Enabled = (tab_num_sel > 0) AndAlso System.IO.File.Exists(file_name) AndAlso File_is_ASCII(file_name) = "True"
			mnuHexView.Enabled = (tab_num_sel > 0) AndAlso System.IO.File.Exists(file_name) AndAlso File_is_ASCII(file_name) = "True" AndAlso Current_rtb.TextLength > 0
		End If
	End Sub
    Private Sub mnuTools_DropDown(sender As System.Object, e As System.EventArgs) Handles mnuTools.DropDownOpening
        If form_loaded Then
            ' Sorting needs something other than line feeds and surrounding spaces, and an
            ' editable tab.
            mnuSortLines.Enabled = tab_num_sel > 0 AndAlso
                                    Current_rtb.Text <> "" AndAlso
                                    Trim(Replace(Current_rtb.Text, vbLf, "")) <> "" AndAlso
                                    Not Current_rtb.ReadOnly
            mnuTrim.Enabled = tab_num_sel > 0 AndAlso Current_rtb.Text <> "" AndAlso Not Current_rtb.ReadOnly
        End If
    End Sub

	Friend Sub mnuMacros_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMacros.DropDownOpening
		Dim i As Integer
		For i = 161 To 170
			' Macros whose files no longer exist are blanked before the menu is numbered.
			If Not System.IO.File.Exists(App_root & "\Macros\" & Str_Config(i)) Then
				Str_Config(i) = ""
			End If
		Next
		Flush_Empty_Docs(161)
		If form_loaded Then
			mnuPlayMacro.Enabled = Not Current_rtb.ReadOnly
		End If


		Dim t, n As String
		t = ""
		n = ""
		Dim menuitem As ToolStripItem
		For Each menuitem In mnuMacros.DropDownItems
			t = menuitem.Name
			n = Mid(t, 11)
			If Microsoft.VisualBasic.Left(t, 10) = "mnuMRecent" Then
				' Item mnuMRecentN maps to slot 160 + N, within the macro range 161 to 170.
				If Str_Config(161 + CInt(n) - 1) <> "" Then
					menuitem.Visible = True
					menuitem.Text = n & "  " & Str_Config(161 + CInt(n) - 1)
					If form_loaded Then
						menuitem.Enabled = Not Current_rtb.ReadOnly
					End If

				Else
					menuitem.Visible = False
					menuitem.Text = n
				End If
			End If
		Next

		Dim found_one As Boolean = False
		For i = 161 To 170
			If Str_Config(i) <> "" Then ' if any exists, we opt to let the user see disabled ClearRecent menu item (no opening the menu if nothing is there)
				found_one = True
			End If
		Next
		mnuClearRecentMacros.Enabled = found_one
	End Sub
	Friend Sub Current_rtb_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		' TextChanged_Inhibit lets bulk text changes pass without marking the file as changed.
		If form_loaded And Not TextChanged_Inhibit Then

			Add_File_LineChange_Bar()
			Save_ena_Refresh = True
			' Skipped while an action is already being processed, so text changes made by that
			' processing do not start it again.
			If Not Process_ActionName_in_Process Then
				If ActionName <> Action.None Then
					RTBox_TextChanged.Process_ActionName()
				Else
					Record_Edit()
				End If
			End If
		End If
	End Sub


	Private Sub FileListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileListBox.SelectedIndexChanged
		If form_loaded Then

			If FileListBox.SelectedItem Is Nothing Then
				Exit Sub
			End If

			Dim selected_file_path, selected_file_name, selected_file_dir As String
			Dim delim_id, tab_num_exists As Integer
			selected_file_path = FileListBox.SelectedItem
			delim_id = InStr(selected_file_path, ":")
			' A folder with no drive letter (Mono) starts at its first separator.
			If delim_id = 0 Then delim_id = InStr(selected_file_path, Path.DirectorySeparatorChar) + 1
			' The first colon is taken to be the drive letter's, so the name ends two characters
			' before it. For "a.txt" plus four spaces and "C:\src", the colon is at 11, the name
			' is the trimmed first 9 characters, and the folder starts at 10. "New?" rows have no
			' folder, so their colon is the " : " separator.
			selected_file_name = Trim(Microsoft.VisualBasic.Left(selected_file_path, delim_id - 2))
			selected_file_dir = ""
			If Microsoft.VisualBasic.Left(selected_file_name, 4) = "New?" Then
				selected_file_dir = selected_file_name
			Else
				selected_file_dir = Trim(Mid(selected_file_path, delim_id - 1))
				If Microsoft.VisualBasic.Right(selected_file_dir, 1) = Path.DirectorySeparatorChar Then
					selected_file_dir = selected_file_dir & selected_file_name
				Else
					selected_file_dir = selected_file_dir & Path.DirectorySeparatorChar & selected_file_name
				End If
			End If
			tab_num_exists = -1
			tab_num_exists = Get_RtbTab_Number(selected_file_dir)
			Move_Tab_and_Select_if_Needed(tab_num_exists, False)
		End If


	End Sub
	Friend Sub Update_File_ListBox()

		' Sized for every possible tab, then cut down to the filled rows. With no tabs, arrWT_inx
		' stays -1 and the array becomes empty.
		Dim arrWT(Microsoft.VisualBasic.UBound(RTB_Array)) As String
		Dim tab_count As Integer
		Dim i As Integer
		Dim max_filename_len As Integer = 0
		For i = 1 To tab_num_UB
			If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then
				Continue For
			End If
			tab_count += 1
			max_filename_len = Math.Max(max_filename_len, Len(TS_MenuItem(i).Text))
		Next
		Dim arrWT_inx As Integer = -1
		For i = 1 To tab_num_UB
			If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then
				Continue For
			End If
			arrWT_inx += 1
			If Microsoft.VisualBasic.Left(TS_MenuItem(i).Text, 4) = "New?" Then
				' Names are padded to the longest name, so the folder column lines up.
				' FileListBox_SelectedIndexChanged depends on this layout.
				arrWT(arrWT_inx) = TS_MenuItem(i).Text & Space(max_filename_len - Len(TS_MenuItem(i).Text)) & Space(4) & " : "
			Else
				arrWT(arrWT_inx) = TS_MenuItem(i).Text & Space(max_filename_len - Len(TS_MenuItem(i).Text)) & Space(4) & System.IO.Path.GetDirectoryName(TS_MenuItem(i).Name)
			End If
		Next i
		ReDim Preserve arrWT(arrWT_inx)
		FileListBox.Items.Clear()
		FileListBox.Items.AddRange(arrWT)
		ToolTip1.SetToolTip(PictureBox_ArrowDown, "File List - " & tab_count & " file" & s_null(tab_count))

	End Sub

End Class
