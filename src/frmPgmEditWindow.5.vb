#Region "Imports"
Imports System.IO

#End Region

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

#Region "MainForm"

#Region "Context Menu"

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

    Private Sub mnuRecent_Click(sender As Object, e As EventArgs)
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
    Private Sub mnuFile_DropDown(sender As Object, e As EventArgs)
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

    Private Sub mnuSearch_DropDown(sender As System.Object, e As System.EventArgs)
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

    Private Sub mnuTools_DropDown(sender As System.Object, e As System.EventArgs)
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
