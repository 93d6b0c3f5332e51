' Implements column (block) editing on the current rich text box. The block's corners are the
' pixel points in MM_start_posn and MM_curr_posn; Calc_Lines_and_Columns turns them into 1-based
' line and column ranges in the CE_ fields, and both Edit_Columns and Copy_Columns call it before
' reading those fields. Two helpers convert between character index and tab-expanded column, so
' blocks line up on screen even when lines hold tabs. Edit_Columns rebuilds every line of the
' block into one string, swaps it in with a single replacement, then collapses the block to zero
' width at its new column and repaints it. Copy_Columns leaves CRLF text on the clipboard and
' keeps a copy, so a later Paste can give each block line its own clipboard line.
Imports Microsoft.VisualBasic.ControlChars

Module ColumnEdit_Arrows
    ''' <summary>
    ''' 1-based first and last line of the block, filled by Calc_Lines_and_Columns.
    ''' </summary>
    Friend CE_line_start, CE_line_stop As Integer
    ''' <summary>
    ''' 1-based first and last visual column of the block; CE_col_stop is CE_col_start - 1 when the
    ''' block has zero width, which the edit and copy code treat as a bare insertion point.
    ''' </summary>
    Friend CE_col_start, CE_col_stop As Integer
    Friend FixedWidthFont As Boolean
    ''' <summary>
    ''' Last text Copy_Columns put on the clipboard, in its CRLF form; Paste compares the clipboard
    ''' with it to tell a column copy from ordinary text.
    ''' </summary>
    Friend Copy_Columns_Text As String = ""

    ''' <summary>
    ''' Returns the 1-based visual column of character char_num_in, with each tab advancing to the
    ''' next multiple of TabSize. With TabSize 4 and "a&lt;tab&gt;b", char 3 ('b') is column 5: 'a'
    ''' gives 2, then the tab skips 4 - (1 Mod 4) = 3.
    ''' </summary>
    Private Function Get_corrected_col_number2(ByVal line_text_in As String, ByVal char_num_in As Integer) As Integer
        'Fix column number to handle tabs
        Dim col_num, ii, skipped As Integer

        col_num = 1 'For initial position of cursor. When char num = 1, col num will be 1
        For ii = 1 To char_num_in - 1
            If Mid(line_text_in, ii, 1) = vbTab Then
                skipped = TabSize - (col_num - 1) Mod TabSize
                col_num = col_num + skipped
            Else
                col_num = col_num + 1
            End If
        Next

        Return col_num
    End Function

    ''' <summary>
    ''' Inverse of Get_corrected_col_number2: returns the first character index whose column is at
    ''' least CE_col_in. A column inside a tab maps to the character after the tab: with TabSize 4,
    ''' "a&lt;tab&gt;b" and column 3 it returns 3. A column past the end returns Len + 1, thanks to
    ''' the appended space.
    ''' </summary>
    Private Function Get_Actual_char_number(ByVal line_text_in As String, ByVal CE_col_in As Integer) As Integer
        'Fix char number from column number to handle tabs
        Dim col_num, ii, skipped As Integer
        Dim line_text As String = line_text_in & " " 'Add a space at the end for column select with last char from the end

        col_num = 1
        Dim act_cNum As Integer = 1
        For ii = 1 To Len(line_text)
            act_cNum = ii
            If col_num >= CE_col_in Then Return act_cNum

            If Mid(line_text, ii, 1) = vbTab Then
                skipped = TabSize - (col_num - 1) Mod TabSize
                col_num = col_num + skipped
            Else
                col_num = col_num + 1
            End If
        Next
        Return act_cNum

    End Function

    ''' <summary>
    ''' Applies one keystroke or paste to every line of the block. in_str "Back", "Delete", "Tab",
    ''' "Paste" and "Paste_Date" have their own handling; any other value is inserted literally on
    ''' each line. Each line is split into paste_prefix (before the block) and paste_suffix (after
    ''' it), the new text is placed between them, and the first line alone sets how far the caret
    ''' and block shift.
    ''' </summary>
    Friend Sub Edit_Columns(ByVal in_str As String)
        Dim i As Integer
        Dim total_remaining As String = ""
        Dim corr_col_num As Integer
        Dim new_col_num, char_num As Integer
        Dim new_col_num_add As Integer

        Dim new_char_num_add As Integer = 0
        Dim first_rline_oStart As Integer

        With frmPgmEditWindow
            If .Current_rtb.ReadOnly Then Exit Sub
            On Error GoTo MsgBox
            ' The On Error above is set only after the read-only check, so a read-only box returns
            ' silently.
            Calc_Lines_and_Columns() 'This will find the value of CE_line_start, CE_line_stop, CE_col_start, CE_col_stop

            If in_str = "Back" AndAlso CE_col_start <= 1 Then 'In column edit, do not bs past column = 1
                Exit Sub
            End If

            ' rline_oStart is 0-based and is where the whole replacement begins; rline_offset is
            ' the 1-based position handed to Get_Next_Line_New, and the loop depends on that call
            ' moving it on to the next line.
            Dim rline_oStart As Integer = .Current_rtb.GetFirstCharIndexFromLine(CE_line_start - 1)
            Dim rline_offset As Integer = rline_oStart + 1
            Dim remaining_line As String = ""
            Dim num_lines As Integer = CE_line_stop - CE_line_start + 1

            i = 0
            Dim paste_prefix As String = ""
            Dim paste_item As String = ""
            Dim paste_suffix As String = ""
            Dim total_str_len As Integer = 0

            Do While i < num_lines
                remaining_line = PE_Get_word.Get_Next_Line_New(.Current_rtb.Text, rline_offset, rline_offset)

                ' total_str_len adds up the original line lengths, LFs included, so the
                ' replacement at the end covers exactly the lines read.
                total_str_len += Len(remaining_line)

                Dim clean_remLine_for_len As String = ""
                If remaining_line <> "" Then clean_remLine_for_len = Replace(remaining_line, vbLf, "")
                ' Column just past the line's last visible character; new_col_num > 0 means the
                ' line ends before the block starts.
                corr_col_num = Get_corrected_col_number2(remaining_line, Len(clean_remLine_for_len) + 1)

                new_col_num = CE_col_start - corr_col_num

                'Add horizontal paste str by adding spaces to empty lines or line with content in less that CE_col_start
                If i = 0 Then
                    ' first_rline_oStart is the 0-based index of the block start on the first
                    ' line, moved right by the padding about to be added when that line is short;
                    ' the caret is put back relative to it.
                    char_num = Get_Actual_char_number(clean_remLine_for_len, CE_col_start)
                    first_rline_oStart = rline_oStart + char_num - 1
                    If new_col_num > 0 Then
                        first_rline_oStart = first_rline_oStart + new_col_num 'This will put new pasted lines at the starting col.
                    End If
                End If

                ' A short line is padded with spaces up to the block column. With "ab" and
                ' CE_col_start 6, corr_col_num is 3, so three spaces are added and the suffix is
                ' empty; the LF dropped here is added back further down.
                If new_col_num > 0 Then
                    paste_prefix = clean_remLine_for_len
                    paste_prefix = paste_prefix & Space(new_col_num)
                    paste_suffix = ""


                Else
                    char_num = Get_Actual_char_number(remaining_line, CE_col_start)

                    paste_prefix = Left(remaining_line, char_num - 1)

                    ' A zero-width block removes nothing, so the suffix starts at the block
                    ' column; otherwise the suffix starts after the last block column, so the
                    ' block's characters are replaced.
                    If CE_col_stop < CE_col_start Then
                        paste_suffix = Mid(remaining_line, char_num)
                    Else
                        Dim col_end_char As Integer = Get_Actual_char_number(remaining_line, CE_col_stop)
                        paste_suffix = Mid(remaining_line, col_end_char + 1)
                    End If
                End If

                'Cut the chars 
                If in_str = "Delete" Then
                    Dim StartCh As Integer = Get_Actual_char_number(remaining_line, CE_col_start) - 1
                    Dim CharThere As String = Mid(remaining_line, StartCh + 1, 1)
                    new_char_num_add = 0
                    new_col_num_add = 0

                    ' Nothing sits at the block column (end of text or the LF), so the line is
                    ' written back unchanged.
                    If StartCh >= Len(remaining_line) OrElse CharThere = vbLf Then 'Last line incomplete with no rline_offset
                        'Then paste paste_string. We are deleting in Delete mode; and hence there will be nothing to past
                        total_remaining = total_remaining & paste_prefix & paste_suffix
                    Else
                        ' With a zero-width block the first character of the suffix is dropped, so
                        ' Delete removes one character to the right on every line.
                        If CE_col_stop < CE_col_start Then
                            '**********Copy columns but paste reverse, hence add only paste_suffix from the second character onwards
                            'Need to add only paste_suffix without column column at the beginning. It will be added when paste text is done
                            total_remaining = total_remaining & paste_prefix & Mid(paste_suffix, 2)
                        Else
                            total_remaining = total_remaining & paste_prefix & paste_suffix
                        End If
                    End If

                ElseIf in_str = "Back" Then
                    ' Back removes the last character of the prefix. When that character is a tab,
                    ' the tab is first widened into spaces and one of them is then removed, so the
                    ' text to its right moves one column left. With TabSize 4 and "ab<tab>c" at
                    ' column 5 the tab covers 2 columns, so it becomes one space: the column shift
                    ' is -1 and the character shift is 0.
                    Dim StartCh As Integer = Get_Actual_char_number(remaining_line, CE_col_start) - 1
                    Dim CharBehind As String = Mid(remaining_line, StartCh, 1)
                    If CharBehind = vbTab Then
                        Dim CharBehind_int As Integer = Get_corrected_col_number2(remaining_line, StartCh)
                        Dim tab_col_BK As Integer = TabSize - (CharBehind_int - 1) Mod TabSize

                        paste_prefix = Left(paste_prefix, Len(paste_prefix) - 1) & Space(tab_col_BK)

                        If i = 0 Then
                            new_col_num_add = -1
                            new_char_num_add = -1 + (tab_col_BK - 1)
                        End If
                    Else
                        If i = 0 Then
                            new_char_num_add = -1
                            new_col_num_add = -1
                        End If
                    End If

                    total_remaining = total_remaining & Left(paste_prefix, Len(paste_prefix) - 1) & paste_suffix

                ElseIf (in_str = "Tab") AndAlso (My.Computer.Keyboard.ShiftKeyDown = False) Then
                    ' tab_skipped is the distance from the block column to the next tab stop.
                    ' paste_item is set only on the first line and reused on later lines, as it
                    ' keeps its value across the loop.
                    Dim col_char_num As Integer = Get_Actual_char_number(remaining_line, CE_col_start)
                    Dim corr_col_bTab As Integer = Get_corrected_col_number2(remaining_line, col_char_num)
                    Dim tab_skipped As Integer = TabSize - (corr_col_bTab - 1) Mod TabSize
                    ' Expanded tabs insert tab_skipped spaces; otherwise one tab character, which
                    ' moves the caret one character but the block tab_skipped columns.
                    If TabExpand Then
                        If i = 0 Then
                            paste_item = Space(tab_skipped)
                            new_char_num_add = tab_skipped
                            new_col_num_add = tab_skipped
                        End If
                    Else
                        If i = 0 Then
                            paste_item = vbTab
                            new_col_num_add = tab_skipped
                            new_char_num_add = 1
                        End If
                    End If
                    total_remaining = total_remaining & paste_prefix & paste_item & paste_suffix
                ElseIf (in_str = "Tab") AndAlso (My.Computer.Keyboard.ShiftKeyDown = True) Then
                    'Shift Tab in column mode
                    Dim col_char_num As Integer = Get_Actual_char_number(remaining_line, CE_col_start)
                    Dim corr_col_bTab As Integer = Get_corrected_col_number2(remaining_line, col_char_num)

                    Dim last_col_num As Integer = col_char_num
                    Dim last_char_num As Integer = 0
                    ' TabTextLeft builds this line's text and reports in last_char_num the
                    ' characters taken into account before the block; the block then moves left by
                    ' the columns those characters covered.
                    total_remaining &= TabTextLeft(remaining_line, last_col_num, last_char_num)

                    Dim corr_col_nBack As Integer = Get_corrected_col_number2(remaining_line, col_char_num - last_char_num)
                    Dim skipped As Integer = corr_col_bTab - corr_col_nBack

                    If i = 0 Then
                        new_char_num_add = 0 - last_char_num
                        new_col_num_add = 0 - skipped
                    End If

                ElseIf in_str = "Paste" Then
                    Dim tempClipCopy As String = Clipboard.GetText(TextDataFormat.UnicodeText)
                    ' The comparison runs before CRs are removed, so it matches the CRLF text
                    ' Copy_Columns stored.
                    Dim last_line_is_blank As Boolean = (tempClipCopy = Copy_Columns_Text)
                    'Has to check whether the supplied Copy_str (get text form clipboard is the same as th text copied from CopyColumns
                    If tempClipCopy <> "" Then tempClipCopy = Replace(tempClipCopy, vbCr, "")
                    'The following are removed to paste in column mode
                    Dim paste_textL_arr() As String = Split(tempClipCopy, vbLf)

                    ' Ordinary clipboard text is inserted whole on every line, and the shift uses
                    ' the length of the whole text.
                    If last_line_is_blank = False Then
                        If i = 0 Then
                            new_char_num_add = Len(tempClipCopy)
                            new_col_num_add = Len(tempClipCopy)
                        End If
                        total_remaining = total_remaining & paste_prefix & tempClipCopy & paste_suffix
                    Else
                        ' A column copy gives line i of the block clipboard line i; lines beyond
                        ' the copied rows only keep their prefix and suffix, and the shift uses
                        ' the first row's length.
                        If i = 0 Then
                            new_char_num_add = Len(paste_textL_arr(0))
                            new_col_num_add = Len(paste_textL_arr(0))
                        End If

                        If (UBound(paste_textL_arr) >= i) Then
                            total_remaining = total_remaining & paste_prefix & paste_textL_arr(i) & paste_suffix
                        Else
                            total_remaining = total_remaining & paste_prefix & paste_suffix
                        End If
                    End If
                ElseIf in_str = "Paste_Date" Then
                    If i = 0 Then
                        new_char_num_add = Len(Paste_str)
                        new_col_num_add = Len(Paste_str)
                    End If
                    total_remaining = total_remaining & paste_prefix & Paste_str & paste_suffix
                Else
                    If i = 0 Then
                        new_char_num_add = 1
                        new_col_num_add = 1
                    End If

                    total_remaining = total_remaining & paste_prefix & in_str & paste_suffix

                End If

                ' Restores the LF that padding or Delete dropped, so the number of lines stays the
                ' same.
                If Right(remaining_line, 1) = vbLf AndAlso Right(paste_prefix & paste_suffix, 1) <> vbLf Then 'Last line incomplete with no rline_offset
                    'Then add a rline_offset to the last line
                    'Problem if first character it pasted as a row. lfrowcol is not maintained.
                    total_remaining &= vbLf
                End If
                i += 1
            Loop

            'Shift the col_start_end_anchor to new posn by adding new_col_num_add char
            If MM_start_posn(tab_num_sel).X < MM_curr_posn(tab_num_sel).X Then
                MM_start_posn(tab_num_sel).X += Font_Width_SessionFixed * new_col_num_add
                MM_curr_posn(tab_num_sel).X = MM_start_posn(tab_num_sel).X
            Else
                MM_curr_posn(tab_num_sel).X += Font_Width_SessionFixed * new_col_num_add
                MM_start_posn(tab_num_sel).X = MM_curr_posn(tab_num_sel).X
            End If


            ' Held True only while the replacement and caret placement run; it is back to False
            ' before the block is repainted, as when a block is started.
            MM_SelectionLength_Enable = True

            ' Coloured and highlighted text go through their own replacement routines; plain text
            ' swaps the original range for total_remaining directly.
            If Add_Color_to_Rtf Then
                Process_Color(total_remaining, rline_oStart, total_str_len)
            Else
                If Highlight_Active(tab_num_sel) Then
                    Process_Mono_HL(total_remaining, rline_oStart, total_str_len)
                Else
                    .Current_rtb.SelectionStart = rline_oStart
                    .Current_rtb.SelectionLength = total_str_len
                    .Current_rtb.SelectedText = total_remaining
                End If
            End If

            'Shift the char_start_end_anchor to new posn by adding new_char_num_add char
            ' (Select with length 0: Mono's SelectionStart setter would select again the length
            ' set for the replacement.)
            .Current_rtb.Select(first_rline_oStart + new_char_num_add, 0)

            MM_SelectionLength_Enable = False

            Paint_Column_Block("Refresh_Column")

            Exit Sub
' On any failure the flag is reset before the error text is shown, so the editor is not left with
' it set to True.
MsgBox:
            MM_SelectionLength_Enable = False
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        End With

    End Sub

    ''' <summary>
    ''' Copies only when the block has width; each line contributes its characters from CE_col_start
    ''' to CE_col_stop, and a block past the line end takes the LF as well.
    ''' </summary>
    Friend Sub Copy_Columns()

        With frmPgmEditWindow

            Calc_Lines_and_Columns() 'This will find the value of CE_line_start, CE_line_stop, CE_col_start, CE_col_stop
            Dim rline_oStart As Integer = .Current_rtb.GetFirstCharIndexFromLine(CE_line_start - 1)
            Dim rline_offset As Integer = rline_oStart + 1
            Dim remaining_line As String = ""
            Dim num_lines As Integer = CE_line_stop - CE_line_start + 1

            Dim i As Integer = 0
            Dim total_remaining As String = ""
            Dim paste_item As String = ""

            Do While i < num_lines
                remaining_line = PE_Get_word.Get_Next_Line_New(.Current_rtb.Text, rline_offset, rline_offset)

                If CE_col_stop >= CE_col_start Then
                    Dim char_col_start As Integer = Get_Actual_char_number(remaining_line, CE_col_start)
                    Dim char_col_stop As Integer = Get_Actual_char_number(remaining_line, CE_col_stop)
                    paste_item = Mid(remaining_line, char_col_start, char_col_stop - char_col_start + 1)

                    total_remaining = total_remaining & paste_item

                    ' A single-line copy has its trailing LF removed; with more lines an LF is
                    ' added after any row whose source line ended in one, so each row stays on its
                    ' own line.
                    If num_lines = 1 Then
                        If Right(paste_item, 1) = vbLf AndAlso Len(paste_item) > 1 Then total_remaining = Left(paste_item, Len(paste_item) - 1)
                    ElseIf Right(remaining_line, 1) = vbLf AndAlso Right(paste_item, 1) <> vbLf Then 'Last line incomplete with no rline_offset
                        'If it had a vbLf at the end, but the next line has no vbLf as last character, add a vbLf
                        total_remaining = total_remaining & vbLf
                    End If
                End If
                i += 1
            Loop

            ' The LFs are turned into CRLF for the clipboard, and the same string is kept in
            ' Copy_Columns_Text.
            If total_remaining <> "" Then
                Dim virtual_str As String = total_remaining
                virtual_str = Replace(virtual_str, vbLf, vbCrLf)
                Clipboard.SetText(virtual_str, TextDataFormat.UnicodeText)
                Copy_Columns_Text = virtual_str
            End If

        End With

    End Sub

    Friend Sub Calc_Lines_and_Columns()
        With frmPgmEditWindow
            If MM_start_posn(tab_num_sel).Y < MM_curr_posn(tab_num_sel).Y Then
                CE_line_start = MM_start_posn(tab_num_sel).Y \ Font_Height_SessionFixed + 1
                CE_line_stop = MM_curr_posn(tab_num_sel).Y \ Font_Height_SessionFixed + 1
            Else
                CE_line_start = MM_curr_posn(tab_num_sel).Y \ Font_Height_SessionFixed + 1
                CE_line_stop = MM_start_posn(tab_num_sel).Y \ Font_Height_SessionFixed + 1
            End If

            If CE_line_start < 1 Then CE_line_start = 1

            If MM_start_posn(tab_num_sel).X < MM_curr_posn(tab_num_sel).X Then
                CE_col_start = (MM_start_posn(tab_num_sel).X + 1) \ Font_Width_SessionFixed + 1
                CE_col_stop = (MM_curr_posn(tab_num_sel).X + 1) \ Font_Width_SessionFixed
            Else
                CE_col_start = (MM_curr_posn(tab_num_sel).X + 1) \ Font_Width_SessionFixed + 1
                CE_col_stop = (MM_start_posn(tab_num_sel).X + 1) \ Font_Width_SessionFixed
            End If

            If CE_col_start < 1 Then CE_col_start = 1

        End With
    End Sub

    ''' <summary>
    ''' Sets FixedWidthFont by measuring the advance of "I" and of "W" in the session font at 9
    ''' point in a throwaway RichTextBox; equal advances count as fixed width. The font is kept in a
    ''' variable so it can be disposed after the box.
    ''' </summary>
    Friend Sub Calc_FixedWidthFont()
        Dim rtb As New RichTextBox
        rtb.Font = New Font(Font_Name_SessionFixed, 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        rtb.Text = "IWx"

        Dim p0 As Point = rtb.GetPositionFromCharIndex(0)
        Dim p1 As Point = rtb.GetPositionFromCharIndex(1)
        Dim p2 As Point = rtb.GetPositionFromCharIndex(2)
        Dim size1 As Integer = p1.X - p0.X
        Dim size2 As Integer = p2.X - p1.X

        FixedWidthFont = (size1 = size2)

        Dim rtb_font As Font = rtb.Font
        rtb.Dispose()
        rtb_font.Dispose()
    End Sub

    ''' <summary>
    ''' Starts or extends a block from the caret's pixel position. MM_Arrow_Selection makes
    ''' Clear_MM_Mode send the Alt keystrokes when the block is left.
    ''' </summary>
    Friend Sub Process_Current_rtb_Shift_Alt_ArrowKey(ByVal key_code As String)
        With frmPgmEditWindow
            Dim mouse_posn As Point = .Current_rtb.GetPositionFromCharIndex(.Current_rtb.SelectionStart)
            MM_Arrow_Selection(tab_num_sel) = True
            Process_Current_rtb_Alt_MouseMove(mouse_posn, key_code, "ArrowKey")
        End With
    End Sub

    Friend Function Get_Next_Arrow_posn(ByVal key_code As String, ByVal mouse_arrow_posn As Point) As Point
        With frmPgmEditWindow
            Dim new_posn As Point = mouse_arrow_posn
            If key_code = "Right" Then
                new_posn.X += Font_Width_SessionFixed
                Return new_posn
            ElseIf key_code = "Left" Then
                If new_posn.X <= 0 Then Return new_posn
                new_posn.X -= Font_Width_SessionFixed
                Return new_posn
            ElseIf key_code = "Down" Then
                Dim line_count As Integer = .Current_rtb.GetLineFromCharIndex(.Current_rtb.TextLength - 1) + 1  'Total number of lines; adding 1 is done to make the count to start from 1 instead of 0
                Dim current_line As Integer = new_posn.Y \ Font_Height_SessionFixed + 1
                If current_line >= line_count Then Return new_posn
                new_posn.Y += Font_Height_SessionFixed
                Return new_posn
            ElseIf key_code = "Up" Then
                If new_posn.Y <= 0 Then Return new_posn
                new_posn.Y -= Font_Height_SessionFixed
                Return new_posn
            End If

            Return new_posn
        End With
    End Function
End Module
