' Removes trailing spaces and tabs from the text of the editor's current rich text box, rewriting
' only the span of lines that holds them. A forward regex search finds the first trailing run and
' a right-to-left search of the same pattern finds the last, and the lines between are cut out,
' cleaned with the regex and written back in one replacement. Selection and scroll position are
' saved before and restored after, and the status bar reports how many characters were removed.
Option Explicit On
Option Strict On

Imports TalneRix.SubMain
Imports TalneRix.RTBox_TextChanged
Imports TalneRix.frmPgmEdit_RTB
Imports TalneRix.SubCommon
Imports TalneRix.PgmEdit_Globals_h
Imports TalneRix.PE_Get_word
Imports System.Text.RegularExpressions

Module Trim_Whitespace
    ''' <summary>
    ''' Module-level state that each call to Trim_Trailing_Spaces overwrites before use.
    ''' </summary>
    Dim search_item As String = ""
    Dim rtb_text As String = ""

    Friend Sub Trim_Trailing_Spaces()
        With frmPgmEditWindow
            Dim start_pos, end_pos, start_line, end_line As Integer
            Dim line_start_pos, line_end_pos As Integer
            Dim temp_line_start, length As Integer
            Dim text_line, End_Phrase, search_text, replace_text As String
            Dim original_text_length As Integer
            Dim fold_size As Integer

            search_item = "[ \t]+$"
            rtb_text = .Current_rtb.Text

            original_text_length = .Current_rtb.TextLength
            Dim current_positions As String
            current_positions = Get_Current_Positions(.Current_rtb)

            text_line = ""
            End_Phrase = ""
            search_text = ""
            replace_text = ""

            ' Multiline makes $ match at every line end, so the pattern matches each line's
            ' trailing run, not just the end of the text.
            Dim RegEx_Flags As RegexOptions = RegexOptions.IgnoreCase _
                          Or RegexOptions.Multiline

            Dim RegEx_Flags_RTL As RegexOptions = RegEx_Flags Or RegexOptions.RightToLeft

            Dim Find_Left_To_Right As New Regex(search_item, RegEx_Flags)

            Dim My_Match As Match = Find_Left_To_Right.Match(rtb_text, 0)
            start_pos = My_Match.Index

            ' RightToLeft returns the last match in the text, which fixes the final line that
            ' needs trimming.
            My_Match = Regex.Match(rtb_text, search_item, RegEx_Flags_RTL)
            end_pos = My_Match.Index

            start_line = .Current_rtb.GetLineFromCharIndex(start_pos)
            line_start_pos = .Current_rtb.GetFirstCharIndexFromLine(start_line)

            end_line = .Current_rtb.GetLineFromCharIndex(end_pos)
            line_end_pos = .Current_rtb.GetFirstCharIndexFromLine(end_line)
            temp_line_start = line_end_pos + 1
            End_Phrase = PE_Get_word.Get_Next_Line_New(rtb_text, temp_line_start, temp_line_start)

            ' The end of the replaced span is taken from temp_line_start as it stands after the
            ' Get_Next_Line_New call.
            length = temp_line_start - 2
            ' Counts the characters from line_start_pos through length inclusive, so the replaced
            ' region runs from the start of the first affected line to length.
            fold_size = length - line_start_pos + 1
            ' Mid is 1-based, hence the +1: with line_start_pos 10 and start_pos 14 this keeps the
            ' four characters at 0-based positions 10 to 13, the part of the first line before its
            ' trailing run.
            text_line = Mid(rtb_text, line_start_pos + 1, start_pos - line_start_pos)
            search_text = Mid(rtb_text, start_pos + 1, length - start_pos + 1)

            replace_text = ""

            Dim result_text As String = Find_Left_To_Right.Replace(search_text, replace_text)

            text_line += result_text


            ' All three branches replace the same fold_size characters starting at line_start_pos
            ' with the cleaned text.
            If Add_Color_to_Rtf Then
                Process_Color(text_line, line_start_pos, fold_size)
            Else
                If Highlight_Active(tab_num_sel) Then
                    Process_Mono_HL(text_line, line_start_pos, fold_size)
                Else
                    .Current_rtb.SelectionStart = line_start_pos
                    .Current_rtb.SelectionLength = fold_size
                    .Current_rtb.SelectedText = text_line
                End If
            End If

            Restore_Selection_and_ScrollPosition(.Current_rtb, current_positions, True)

            ' Measures the removed characters as the drop in text length, not as a count of regex
            ' matches.
            Dim purged_text As Integer = original_text_length - .Current_rtb.TextLength
            .StatusBar_Count.Text = "Trimmed " & _
                    FormatNumber2(purged_text) & " ""trailing-whitespace"" char" & s_null(purged_text)

        End With
    End Sub

End Module
