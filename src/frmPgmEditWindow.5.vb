#Region "Imports"
Imports System.IO

#End Region

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

#Region "MainForm"

#Region "Context Menu"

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

    ''' <summary>
    ''' On a right-click, sets each context-menu item's enabled state just before the menu appears.
    ''' Read-only tabs block every editing item. MM mode blocks line- and word-based items. In MM
    ''' mode, rectW of at least 2 counts as a selection for Cut and Copy.
    ''' </summary>
    Friend Sub Current_rtb_MouseUp(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs)
        If eventArgs.Button = MouseButtons.Right Then
            Dim rtb_selection_Length As Integer = Current_rtb.SelectionLength
            Dim rtb_readOnly As Boolean = Current_rtb.ReadOnly
            Dim MM_Mode_enabled As Boolean = MM_Mode(tab_num_sel)
            CutToolStripMenuItem.Enabled = Not rtb_readOnly And (rtb_selection_Length > 0 Or (MM_Mode_enabled And rectW >= 2))
            CopyToolStripMenuItem.Enabled = rtb_selection_Length > 0 Or (MM_Mode_enabled And rectW >= 2)
            PasteToolStripMenuItem.Enabled = Not rtb_readOnly
            SelectAllToolStripMenuItem.Enabled = Not MM_Mode_enabled
            DateToolStripMenuItem.Enabled = Not rtb_readOnly
            DateTimeToolStripMenuItem.Enabled = Not rtb_readOnly
            MatchBracketsToolStripMenuItem.Enabled = Not rtb_readOnly And Not MM_Mode_enabled
            LowerCaseToolStripMenuItem.Enabled = Not rtb_readOnly And rtb_selection_Length > 0
            UpperCaseToolStripMenuItem.Enabled = Not rtb_readOnly And rtb_selection_Length > 0
            ProperCaseToolStripMenuItem.Enabled = Not rtb_readOnly And rtb_selection_Length > 0
            InvertCaseToolStripMenuItem.Enabled = Not rtb_readOnly And rtb_selection_Length > 0
            DeleteEndWordToolStripMenuItem.Enabled = Not rtb_readOnly And Not MM_Mode_enabled
            DeleteEndLineToolStripMenuItem.Enabled = Not rtb_readOnly And Not MM_Mode_enabled
            DeleteLineToolStripMenuItem.Enabled = Not rtb_readOnly And Not MM_Mode_enabled
            SelectLineToolStripMenuItem.Enabled = Not MM_Mode_enabled
            TransposeToolStripMenuItem.Enabled = Not rtb_readOnly And Not MM_Mode_enabled
            WordWrapToolStripMenuItem.Enabled = Not rtb_readOnly And Not MM_Mode_enabled
            InsertCharToolStripMenuItem.Enabled = Not rtb_readOnly
            UnDoToolStripMenuItem.Enabled = Current_rtb.CanUndo
            ReDoToolStripMenuItem.Enabled = Current_rtb.CanRedo
        End If
    End Sub

    ''' <summary>
    ''' Before the first context menu opens, enables Comment only for editable, non-MM tabs with a
    ''' known language. Its label depends on whether there is a selection.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        If form_loaded Then
            CommentToolStripMenuItem.Enabled = Not Current_rtb.ReadOnly And Not MM_Mode(tab_num_sel) And Current_Language_Name <> "none"
            If Current_rtb.SelectionLength = 0 Then
                CommentToolStripMenuItem.Text = "Comment/UnComment line"
            Else
                CommentToolStripMenuItem.Text = "Comment/UnComment selection"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save on the tab strip menu refers to the tab last pressed (Last_TS_MenuItem_MouseDownName).
    ''' It is enabled only when that tab has a loaded tag and its text differs from the snapshot
    ''' taken at load or save.
    ''' </summary>
    Private Sub ContextMenuStrip2_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        If form_loaded Then
            Dim tab_inx As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseDownName)
            If Tag_Loaded(tab_inx) = "" Then
                TS_MenuItemSave.Enabled = False
            Else
                TS_MenuItemSave.Enabled = Spec_Text_after_Load_or_Save(tab_inx) <> RTB_Array(tab_inx).Text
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

    ''' <summary>
    ''' Converts a character position on the caret's line into a display column with tabs expanded
    ''' to TabSize stops. The line comes from the caret, not from sel_start, so sel_start must lie
    ''' on the caret's line.
    ''' </summary>
    Friend Function Get_corrected_col_number(sel_start As Integer) As Integer
        Dim tab_byte As Integer
        Dim current_col_number As Integer
        Dim tmp_SelectionStart = sel_start
        Dim line_start As Integer = Current_rtb.GetFirstCharIndexOfCurrentLine
        ' Unlike in MouseClick2x, line_start is already set here, so line_start+1 is passed.
        Dim temp_line_number As Integer = line_start
        Dim current_line As String = PE_Get_word.Get_Next_Line_New(Current_rtb.Text, line_start + 1, temp_line_number + 1)
        current_col_number = 1
        Dim col As Integer
        For col = 1 To tmp_SelectionStart - line_start
            If Mid(current_line, col, 1) = vbTab Then
                ' Advances to the next tab stop. Example with TabSize=4 and a tab at column 1:
                ' tab_byte=4-0=4, giving column 5, and a following "a" gives 6.
                tab_byte = TabSize - ((current_col_number - 1) Mod TabSize)
                current_col_number += tab_byte
            Else
                current_col_number += 1
            End If
        Next
        Get_corrected_col_number = current_col_number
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

    ''' <summary>
    ''' Clears the stored recent-document slots. The menu items are rebuilt from these slots the
    ''' next time the File menu drops down.
    ''' </summary>
    Private Sub mnuClearRecentFiles_Click(sender As Object, e As EventArgs)
        Dim i As Integer
        For i = Recent_Doc_Start To 110
            Str_Config(i) = ""
        Next
    End Sub

    ''' <summary>
    ''' Remembers the right-clicked macro (text minus its "n  " prefix) so the item menu shown on
    ''' mouse-up can act on it.
    ''' </summary>
    Private Sub mnuMRecent_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            last_RightClick_macro_name = Mid(sender.ToString, 4)
        End If
    End Sub

    Private Sub mnuMRecent_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            ' The Run item is relabelled with the remembered name before ContextMenuStrip4 opens
            ' at the cursor.
            mrRun.Text = "Run Macro """ & last_RightClick_macro_name & """"
            Dim pnt As Point = MousePosition
            ContextMenuStrip4.Show(pnt)
        End If
    End Sub

    Private Sub mrRun_Click(sender As System.Object, e As System.EventArgs)
        If last_RightClick_macro_name <> "" Then
            Macro_Run(last_RightClick_macro_name)
        End If
    End Sub

    Private Sub mrCopy_Click(sender As System.Object, e As System.EventArgs)
        ' Macros are read from the Macros folder under App_root, using the system default ANSI
        ' code page.
        If File.Exists(App_root & "\Macros\" & last_RightClick_macro_name) Then
            Dim file_text As String = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & last_RightClick_macro_name, System.Text.Encoding.Default)
            ' Clipboard.SetText rejects an empty string, so empty files are skipped.
            If file_text <> "" Then
                ' TRFP_delim markers are removed and bare line feeds are widened to CRLF, so the
                ' pasted text has Windows line ends.
                file_text = Replace(file_text, TRFP_delim, "")
                file_text = Replace(file_text, vbLf, vbCrLf)
                Clipboard.SetText(file_text, TextDataFormat.UnicodeText)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing. Choosing the item only closes the menu.
    ''' </summary>
    Private Sub mrCancel_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub mnuMacroRecent_Click(sender As Object, e As EventArgs)
        Dim macro_name As String
        macro_name = Mid(sender.ToString, 4)
        Macro_Run(macro_name)
    End Sub

    ''' <summary>
    ''' Loads a macro file and plays its contents through SendKeys_or_Paste. The name goes into
    ''' Str_Config(88) and the text into Keystrokes_to_Send, which enables Play and disables saving
    ''' a recording. A file that is not found does nothing.
    ''' </summary>
    Private Sub Macro_Run(macro_name As String)
        If File.Exists(App_root & "\Macros\" & macro_name) Then
            Dim file_text As String = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & macro_name, System.Text.Encoding.Default)
            Str_Config(88) = macro_name
            mnuSaveRecording.Enabled = False
            Keystrokes_to_Send = file_text
            mnuPlayMacro.Enabled = True
            SendKeys_or_Paste(file_text)
        End If
    End Sub

    ''' <summary>
    ''' Clears the ten recent-macro slots 161 to 170. The drop-down handler is then run directly, so
    ''' the menu items are hidden at once.
    ''' </summary>
    Private Sub mnuClearRecentMacros_Click(sender As Object, e As EventArgs)
        Dim i As Integer
        For i = 161 To 170
            Str_Config(i) = ""
        Next
        mnuMacros_DropDown(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the slot of the tab whose Name matches the path, ignoring case, or 0 if none
    ''' matches. Slot 0 is never searched, and empty or unused slots are skipped.
    ''' </summary>
    Friend Function Get_RtbTab_Number(file_name As String) As Integer
        Dim i As Integer
        For i = 1 To tab_num_UB
            If IsNothing(TS_MenuItem(i)) Then Continue For
            If TS_MenuItem(i).Name = "" Then Continue For
            If StrComp(TS_MenuItem(i).Name, file_name, CompareMethod.Text) = 0 Then
                Return i
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Returns the part of the tab's Tag after its first space, or "" when the Tag has no space.
    ''' </summary>
    Friend Function Tag_Loaded(inx As Integer) As String
        Dim str As String = TS_MenuItem(inx).Tag
        Dim vbspace_posn As Integer = InStr(str, " ")
        If vbspace_posn >= 1 Then
            Return Mid(str, vbspace_posn + 1)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Runs the same case-insensitive search as Get_RtbTab_Number, but returns only whether a match
    ''' exists.
    ''' </summary>
    Friend Function TabFileName_Exists(file_name As String) As Boolean
        Dim i As Integer
        For i = 1 To tab_num_UB
            If IsNothing(TS_MenuItem(i)) Then Continue For
            If TS_MenuItem(i).Name = "" Then Continue For
            If StrComp(TS_MenuItem(i).Name, file_name, CompareMethod.Text) = 0 Then
                Return True
            End If
        Next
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

    Private Sub mnuView_DropDown(sender As System.Object, e As System.EventArgs)
        If form_loaded Then
            Dim file_name = TS_MenuItem(tab_num_sel).Name
            mnuWordWrapAuto.Enabled = tab_num_sel > 0
            ' Hex view needs a non-empty tab backed by a file on disk, and File_is_ASCII must
            ' return the string "True".
            mnuHexView.Enabled = tab_num_sel > 0 AndAlso File.Exists(file_name) AndAlso File_is_ASCII(file_name) = "True" AndAlso Current_rtb.TextLength > 0
        End If
    End Sub

	Private Sub mnuTools_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)

		If form_loaded Then
			' Sort is enabled only if the text holds more than line feeds and spaces.
			mnuSortLines.Enabled = (tab_num_sel > 0) AndAlso Current_rtb.Text <> "" AndAlso Trim(Replace(Current_rtb.Text, vbLf, "")) <> "" AndAlso Not Current_rtb.ReadOnly
			mnuTrim.Enabled = (tab_num_sel > 0) AndAlso Current_rtb.Text <> "" AndAlso Not Current_rtb.ReadOnly
		End If

	End Sub

    ''' <summary>
    ''' Rebuilds the recent-macro items from slots 161 to 170, after emptying slots whose file is no
    ''' longer in the Macros folder. It enables playing and the items only for editable tabs.
    ''' </summary>
    Friend Sub mnuMacros_DropDown(sender As System.Object, e As System.EventArgs)
        'Need to clear bad file names that have been flushed - not catched elsewhere
        Dim i As Integer
        For i = 161 To 170
            If Not File.Exists(App_root & "\Macros\" & Str_Config(i)) Then Str_Config(i) = ""
        Next
        Flush_Empty_Docs(161)
        If form_loaded Then mnuPlayMacro.Enabled = Not Current_rtb.ReadOnly
        Dim rMacroName As String = ""
        Dim rMacroNum As String = ""
        For Each rMacroItem As ToolStripItem In mnuMacros.DropDownItems
            rMacroName = rMacroItem.Name
            ' mnuMRecentN reads slot 161+N-1. Hidden items are reset to just their number.
            rMacroNum = Mid(rMacroName, 11)
            If Strings.Left(rMacroName, 10) = "mnuMRecent" Then
                If Str_Config(161 + CInt(rMacroNum) - 1) <> "" Then
                    rMacroItem.Visible = True
                    rMacroItem.Text = rMacroNum & "  " & Str_Config(161 + CInt(rMacroNum) - 1)
                    If form_loaded Then rMacroItem.Enabled = Not Current_rtb.ReadOnly
                Else
                    rMacroItem.Visible = False
                    rMacroItem.Text = rMacroNum
                End If
            End If
        Next rMacroItem
        Dim rmacros_saved As Boolean = False
        For i = 161 To 170
            If Str_Config(i) <> "" Then rmacros_saved = True
        Next
        mnuClearRecentMacros.Enabled = rmacros_saved
    End Sub

    ''' <summary>
    ''' For each user edit after load, adds a change bar and flags the save state for refresh.
    ''' Setting TextChanged_Inhibit suppresses all of this.
    ''' </summary>
    Friend Sub Current_rtb_TextChanged(sender As System.Object, e As System.EventArgs)
        If form_loaded And Not TextChanged_Inhibit Then
            LineChange_Bars.Add_File_LineChange_Bar()
            Save_ena_Refresh = True
            ' Process_ActionName runs only for a pending ActionName. The in-process flag stops it
            ' starting again while it is running, for example if it changes the text itself.
            If Not Process_ActionName_in_Process AndAlso ActionName <> 0 Then
                RTBox_TextChanged.Process_ActionName()
            End If
        End If
    End Sub

#Region "FileListBox"

    ''' <summary>
    ''' Selects the tab for a list row built by Update_File_ListBox. For saved files the row's first
    ''' colon is the drive colon. The name ends two characters before it, and the folder starts one
    ''' character before it. Example: "a.txt    C:\src" gives "C:\src\a.txt".
    ''' </summary>
    Private Sub FileListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If form_loaded Then
            If FileListBox.SelectedItem Is Nothing Then Exit Sub
            Dim selected_path As String = FileListBox.SelectedItem
            Dim cln_pos As Integer = InStr(selected_path, ":")
            If cln_pos = 0 Then cln_pos = InStr(selected_path, "\\") + 1
            Dim file_name As String = Trim(Strings.Left(selected_path, cln_pos - 2))
            Dim file_path As String = ""
            ' Unsaved rows end in " : " instead of a folder, so the trimmed name is used as the
            ' tab name.
            If Strings.Left(file_name, 4) = "New?" Then
                file_path = file_name
            Else
                Dim dir_path As String = Trim(Mid(selected_path, cln_pos - 1))

                If Strings.Right(dir_path, 1) = "\" Then
                    file_path = dir_path & file_name
                Else
                    file_path = dir_path & "\" & file_name
                End If
            End If
            Dim tab_num As Integer = -1
            tab_num = Get_RtbTab_Number(file_path)
            Move_Tab_and_Select_if_Needed(tab_num, False)
        End If
    End Sub

    ''' <summary>
    ''' Lists the open tabs in two passes. The first pass counts them and finds the longest tab
    ''' text. The second pads each text to that width plus four spaces and appends the folder, or "
    ''' : " for unsaved "New?" tabs.
    ''' </summary>
    Friend Sub Update_File_ListBox()
        Dim str_file(UBound(RTB_Array)) As String
        Dim fcount As Integer
        Dim max_Len As Integer = 0
        Dim length As Integer
        For i = 1 To tab_num_UB
            If IsNothing(TS_MenuItem(i)) Then Continue For
            If TS_MenuItem(i).Name = "" Then Continue For
            fcount += 1
            length = Len(TS_MenuItem(i).Text)
            max_Len = Math.Max(max_Len, length)
        Next i
        Dim inx As Integer = -1

        For i = 1 To tab_num_UB
            If IsNothing(TS_MenuItem(i)) Then Continue For
            If TS_MenuItem(i).Name = "" Then Continue For
            inx += 1
            If Strings.Left(TS_MenuItem(i).Text, 4) = "New?" Then
                str_file(inx) = TS_MenuItem(i).Text & Space(max_Len - Len(TS_MenuItem(i).Text)) & Space(4) & " : "
            Else
                str_file(inx) = TS_MenuItem(i).Text & Space(max_Len - Len(TS_MenuItem(i).Text)) & Space(4) & Path.GetDirectoryName(TS_MenuItem(i).Name)
            End If

        Next i

        ' inx is the last filled index. With no open tabs it stays -1, and the array becomes
        ' empty.
        ReDim Preserve str_file(inx)
        FileListBox.Items.Clear()
        FileListBox.Items.AddRange(str_file)

        ToolTip1.SetToolTip(PictureBox_ArrowDown, "File List - " & fcount & " file" & s_null(fcount))
    End Sub

#End Region

#End Region

#End Region

End Class
