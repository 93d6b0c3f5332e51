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

		' Alt-click with a fixed-width font shows no context menu; all other clicks get
		' ContextMenuStrip1.
		If My.Computer.Keyboard.AltKeyDown AndAlso (ColumnEdit_Arrows.FixedWidthFont) Then
			Current_rtb.ContextMenuStrip = Nothing
		Else
			Current_rtb.ContextMenuStrip = ContextMenuStrip1
		End If

		' Records the selection before any edit, so RTBox_TextChanged can compare against it once
		' the text changes.
		PgmEdit_Globals_h.ActionName = Action.Move
		RTBox_TextChanged.SelectionStart_initial = Current_rtb.SelectionStart
		RTBox_TextChanged.SelectionStart_init_Bmk = Current_rtb.SelectionStart
		RTBox_TextChanged.SelectedText_Line_count_init = frmFindAll.Count_Items(Current_rtb.SelectedText, vbLf)
		RTBox_TextChanged.Line_Num_init_Bmk_From = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart) + 1
		RTBox_TextChanged.Line_Number_init_Bmk = Current_rtb.GetLineFromCharIndex(RTBox_TextChanged.SelectionStart_init_Bmk) + 1

		If eventArgs.Button = System.Windows.Forms.MouseButtons.Left And eventArgs.Clicks = 1 Then ' save 1st click information
			Clear_MM_Mode(True)
			SelectionStart_1_Click = Current_rtb.SelectionStart
			SelStart_CenterPoint = SelectionStart_1_Click
		ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Left And eventArgs.Clicks = 2 Then ' Select the Word clicked

			MouseClick2x()
		End If

	End Sub


	Private Sub MouseClick2x()
		' 1-based position of the first click; a click at or past the last character selects
		' nothing.
		Dim end_st_index As Integer = SelectionStart_1_Click + 1
		If end_st_index > Current_rtb.TextLength Then
			Exit Sub
		End If
		Dim cur_word, end_word As String
		Dim curr_line As String
		Dim char_index As Integer
		Dim cur_word_end As Integer
		Dim check_for_delim As Boolean

		If Not Hex_View_rtb(tab_num_sel) And Not MM_Mode(tab_num_sel) Then
			Dim st_index As Integer
			Dim start_bkt_match, end_bkt_match As String
			Dim end_bkt_start_st_index As Integer
			st_index = end_st_index
			start_bkt_match = ""
			end_bkt_match = ""
			end_bkt_start_st_index = 1
			If Valid_Bracket_Item(st_index, start_bkt_match) Then
				Get_Matching_Bracket_posn(end_st_index, start_bkt_match, end_bkt_match, end_bkt_start_st_index)
				' This stays True while the selection is changed, so SelectionChanged reports the
				' line of the first click and redraws the rectangle.
				double_click_bracket_match = True
				If end_bkt_start_st_index > end_st_index Then 'course the bracket location is after current location...
					Current_rtb.SelectionStart = end_st_index - 1
					' Forward match: the selection runs from the clicked bracket to the end of its
					' partner. A click on index 10 with the partner at position 20 selects 10
					' characters, 10 to 19.
					Current_rtb.SelectionLength = end_bkt_start_st_index - end_st_index + Len(end_bkt_match)
				ElseIf end_bkt_start_st_index < end_st_index Then
					Current_rtb.SelectionStart = end_bkt_start_st_index - 1
					Current_rtb.SelectionLength = end_st_index - end_bkt_start_st_index + Len(start_bkt_match)
				Else
					Current_rtb.SelectionLength = 1
				End If
				double_click_bracket_match = False
				SelStart_CenterPoint = Current_rtb.SelectionStart
				Exit Sub
			End If
		End If


		cur_word = ""
		If Current_Language_Type_per_Extension = "HTML" Then
			cur_word = delim_list_dbl_ck_html
		Else
			cur_word = delim_list_dbl_ck_prog
		End If

		Dim start_line_index As Integer
		curr_line = ""
		start_line_index = 0
		char_index = start_line_index
		start_line_index = Current_rtb.GetFirstCharIndexOfCurrentLine
		curr_line = Get_Next_Line_New(Current_rtb.Text, start_line_index + 1, char_index + 1)

		cur_word_end = 1
		check_for_delim = False
		Do 'find the word to the left of current location ....
			end_word = Get_Next_Word_New(curr_line, cur_word_end, check_for_delim, cur_word)
			If end_word = vbLf Then
				Exit Do
			End If

			' Positions here are 1-based within the line. The word spans cur_word_end -
			' Len(end_word) to cur_word_end - 1. A selection wider than the word is left as it is.
			If (Current_rtb.SelectionStart - start_line_index + 1 >= cur_word_end - Len(end_word)) And _
			   (Current_rtb.SelectionStart - start_line_index + 1 <= cur_word_end - 1) And _
				Len(RTrim(Current_rtb.SelectedText)) <= Len(end_word) Then
				Current_rtb.SelectionStart = start_line_index + cur_word_end - Len(end_word) - 1
				Current_rtb.SelectionLength = Len(end_word)
				Exit Do
			End If

			If check_for_delim Then
				Exit Do
			End If
		Loop
		SelStart_CenterPoint = Current_rtb.SelectionStart
	End Sub

	Friend Sub Current_rtb_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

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
			UnDoToolStripMenuItem.Enabled = Current_rtb.CanUndo
			ReDoToolStripMenuItem.Enabled = Current_rtb.CanRedo
		End If
	End Sub

	Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

		If form_loaded Then
			CommentToolStripMenuItem.Enabled = Not Current_rtb.ReadOnly And Not MM_Mode(tab_num_sel) And Current_Language_Name <> "none"
			If Current_rtb.SelectionLength = 0 Then
				CommentToolStripMenuItem.Text = "Comment/UnComment line"
			Else
				CommentToolStripMenuItem.Text = "Comment/UnComment selection"
			End If
		End If

	End Sub


	Private Sub ContextMenuStrip2_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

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

	Friend Sub Current_rtb_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)

		If MM_Mode(tab_num_sel) Then
			' In MM mode, any selection is collapsed unless MM_SelectionLength_Enable allows it.
			If Not MM_SelectionLength_Enable Then
				Current_rtb.SelectionLength = 0
			End If
		End If

		Dim sel_start, sel_len As Integer
		Dim sel_st_line As Integer
		sel_start = Current_rtb.SelectionStart
		sel_len = Current_rtb.SelectionLength
		mnuLowerCase.Enabled = (Not Current_rtb.ReadOnly) And sel_len > 0
		mnuUpperCase.Enabled = (Not Current_rtb.ReadOnly) And sel_len > 0
		mnuProperCase.Enabled = (Not Current_rtb.ReadOnly) And sel_len > 0
		mnuInvertCase.Enabled = (Not Current_rtb.ReadOnly) And sel_len > 0

		If Not Text_Changing Then
			If sel_len = 0 Then
				SelStart_CenterPoint = sel_start
			End If
			sel_st_line = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart)
			If double_click_bracket_match Then
				Line_number = Current_rtb.GetLineFromCharIndex(SelectionStart_1_Click) + 1
			Else
				Dim sel_start_chk As Integer
				sel_start_chk = Current_rtb.GetLineFromCharIndex(SelStart_CenterPoint)
				If sel_len = 0 Then
					Line_number = sel_st_line + 1
				ElseIf sel_start_chk = sel_st_line Then
					Dim sellength_Str As String
					sellength_Str = Current_rtb.SelectedText
					If Microsoft.VisualBasic.Right(sellength_Str, 1) = vbLf Then
						Line_number = Current_rtb.GetLineFromCharIndex(sel_start + sel_len)
					Else
						Line_number = Current_rtb.GetLineFromCharIndex(sel_start + sel_len) + 1
					End If
				Else
					Line_number = sel_st_line + 1
				End If
			End If

			sel_start_line_prev = sel_st_line
			StatusBar_Ln.Text = "Ln " & FormatNumber2(Line_number)
			If line_number_prev <> Line_number Or double_click_bracket_match Then
				line_number_prev = Line_number

				If double_click_bracket_match Then
					Refresh_Rectangle()
				Else
					Dim char_index_currentline As Integer

					' Texts of rtbLen_2MB or more use FirstVisibleLine instead of
					' GetCharIndexFromPosition and skip the line-number text update.
					If Current_rtb_TextLengthIni < rtbLen_2MB Then
						char_index_currentline = Current_rtb.GetCharIndexFromPosition(New Point(0, 0))
					Else
						char_index_currentline = FirstVisibleLine.GetFirstCharIndexFromFromFirstVisibleLine(Current_rtb)
					End If
					Dim lineNumber As Integer = Current_rtb.GetLineFromCharIndex(char_index_currentline)
					Dim point_at_char_index As Point = Current_rtb.GetPositionFromCharIndex(char_index_currentline)
					Dim CurX_1 As Integer = point_at_char_index.Y
					' Pixel offset of the top visible line inside one line height. For example, Y
					' = 37 with height 16 gives 5.
					Dim CurX_0 As Integer = CurX_1 Mod Font_Height_SessionFixed
					Refresh_lblCurrLine(lineNumber, CurX_0)
					Refresh_Rectangle()


					If Current_rtb_TextLengthIni < rtbLen_2MB Then
						Update_LN_Text(False, "")
					End If
				End If
			Else
				If sel_len_prev > 0 And sel_len = 0 Then
					Refresh_Rectangle()
				End If
			End If
			sel_len_prev = sel_len
		End If


		StatusBar_Update_Request = True
		If sel_len > 0 Then
			Dim selLines As Integer
			' Subtracting 1 keeps a selection that ends just after a line feed from counting the
			' next line. Two whole lines with their line feeds count as 2.
			selLines = Current_rtb.GetLineFromCharIndex(sel_start + sel_len - 1) - Current_rtb.GetLineFromCharIndex(sel_start) + 1
			StatusBar_Lines.Text = FormatNumber2(selLines) & " Line" & s_null(selLines)
			StatusBar_Chars.Text = FormatNumber2(sel_len) & " Char" & s_null(sel_len)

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

	Private Sub mnuRecent_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		' Recent items show as "n  path" (one digit and two spaces), so the path starts at
		' character 4. For example, "3  C:\a.txt" gives "C:\a.txt".
		Dim file_name As String = Mid(sender.ToString, 4)
		FileLoad(file_name, True)
	End Sub

	Private Sub FileLoad(ByVal file_name As String, Optional ByVal re_ld_query As Boolean = True)
		Dim tab_num_exists As Integer = Get_RtbTab_Number(file_name)
		If TabFileName_Exists(file_name) Then
			Move_Tab_and_Select_if_Needed(tab_num_exists, False)
			' A file that is already open leaves hex view before it is shown or reloaded.
			If mnuHexView.Checked Then
				Process_HexView_Click()
			End If
			If re_ld_query Then
				Dim relod_reply As String = ReLoad_Query(file_name)
				If relod_reply = "yes" Then
					' Setting the tag to the bare tab number removes the text after the space, so
					' Tag_Loaded returns "" for this tab.
					TS_MenuItem(tab_num_exists).Tag = CStr(tab_num_exists)
					Move_Tab_and_Select_if_Needed(tab_num_exists, True)
				End If
			End If
		Else
			' A new tab is created at tab_num_UB and then selected.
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

	Private Function ReLoad_Query(ByVal file_path As String) As String

		Dim reload_reply As Integer
		' OkCancel (1) Or AbortRetryIgnore (2) gives 3, the same value as YesNoCancel, so the
		' reply can be Yes, No or Cancel.
		reload_reply = MsgBox(" " & file_path & " is already loaded." & vbCrLf & " Reload this file?     CAUTION : Any changes will be lost", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Reload ?")

		If reload_reply = vbYes Then
			Clear_MM_Mode(False)
			mnuLock.Checked = False
			File_Locked(tab_num_sel) = False
			mnuWordWrapAuto.Checked = False
			Word_Wrap_rtb(tab_num_sel) = False
			Return "yes"
		ElseIf reload_reply = vbNo Then
			Return "no"
		ElseIf reload_reply = vbCancel Then
			Return "cancel"
		Else
			Return ""
		End If

	End Function

	Private Sub mnuFile_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.DropDownOpening
		' True when any tab is selected.
		Dim former_tab_number As Boolean = tab_num_sel > 0
		mnuSaveAs.Enabled = former_tab_number
		mnuSaveAll.Enabled = former_tab_number
		mnuClose.Enabled = former_tab_number
		mnuCloseAll.Enabled = former_tab_number
		If form_loaded Then mnuConvert.Enabled = former_tab_number AndAlso IO.File.Exists(TS_MenuItem(tab_num_sel).Name) AndAlso Not Current_rtb.ReadOnly

		convertWin.Enabled = (File_Format(tab_num_sel) <> FileFormat.DOS)
		convertUnix.Enabled = (File_Format(tab_num_sel) <> FileFormat.UNIX)
		convertMac.Enabled = (File_Format(tab_num_sel) <> FileFormat.MAC)

		mnuPrintPreview.Enabled = former_tab_number
		mnuPrint.Enabled = former_tab_number

		Dim file_name As String = TS_MenuItem(tab_num_sel).Name
		mnuOpenWith.Enabled = System.IO.File.Exists(file_name)
		mnuExplorer.Enabled = System.IO.File.Exists(file_name)
		mnuLock.Enabled = System.IO.File.Exists(file_name)

		Dim i As Integer
		For i = Recent_Doc_Start To 110
			' Files that no longer exist are blanked before the menu is numbered from the list.
			If Not System.IO.File.Exists(Str_Config(i)) Then
				Str_Config(i) = ""
			End If
		Next
		Flush_Empty_Docs(Recent_Doc_Start)

		Dim t, n As String
		t = ""
		n = ""
		Dim menuitem As ToolStripItem
		For Each menuitem In mnuFile.DropDownItems
			t = menuitem.Name
			n = Mid(t, 10)
			If Microsoft.VisualBasic.Left(t, 9) = "mnuRecent" Then
				' Item mnuRecentN maps to slot Recent_Doc_Start + N - 1, so mnuRecent3 reads
				' Recent_Doc_Start + 2. Every item whose name starts with "mnuRecent" must end in
				' a number, or CInt fails.
				If Str_Config(Recent_Doc_Start + CInt(n) - 1) <> "" Then
					menuitem.Visible = True
					menuitem.Text = n & "  " & Str_Config(Recent_Doc_Start + CInt(n) - 1)
				Else
					menuitem.Visible = False
				End If
			End If
		Next

		Dim found_one As Boolean = False
		For i = Recent_Doc_Start To 110
			If Str_Config(i) <> "" Then ' if any exists, we opt to let the user see disabled ClearRecent menu item (no opening the menu if nothing is there)
				found_one = True
			End If
		Next
		mnuClearRecentFiles.Enabled = found_one
	End Sub

	Private Sub mnuSearch_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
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
	Private Sub mnuTools_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)

		If form_loaded Then
			' Sort is enabled only if the text holds more than line feeds and spaces.
			mnuSortLines.Enabled = (tab_num_sel > 0) AndAlso Current_rtb.Text <> "" AndAlso Trim(Replace(Current_rtb.Text, vbLf, "")) <> "" AndAlso Not Current_rtb.ReadOnly
			mnuTrim.Enabled = (tab_num_sel > 0) AndAlso Current_rtb.Text <> "" AndAlso Not Current_rtb.ReadOnly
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

				End If
			End If
		End If
	End Sub


	Private Sub FileListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If form_loaded Then

			If FileListBox.SelectedItem Is Nothing Then
				Exit Sub
			End If

			Dim selected_file_path, selected_file_name, selected_file_dir As String
			Dim delim_id, tab_num_exists As Integer
			selected_file_path = FileListBox.SelectedItem
			delim_id = InStr(selected_file_path, ":")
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
				If Microsoft.VisualBasic.Right(selected_file_dir, 1) = "\" Then
					selected_file_dir = selected_file_dir & selected_file_name
				Else
					selected_file_dir = selected_file_dir & "\" & selected_file_name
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
