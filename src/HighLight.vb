Imports System.Text.RegularExpressions

Module HighLight
    Friend HighLight_Text_to_Find_Initial As String = ""
    Friend RE_empty_String_msg As String = "The Regular Expression " & Chr(34) & "Text-to-Find" & Chr(34) & " evaluates to an empty String (" & Chr(34) & Chr(34) & ") which is the same as having a blank line"
    ''' <summary>
    ''' Cap on matches scanned per call of Add_HL_code_to_Array; the loop stops there even if more
    ''' matches remain.
    ''' </summary>
    Friend HighLight_max As Integer = 50000

    Friend Sub Highlight_Current_rtb()
        With frmPgmEditWindow
            ' Caret and scroll position are saved before the box is re-rendered and restored
            ' after, since rewriting its contents moves them.
            Dim saveSelectInfo As String = Get_Current_Positions(.Current_rtb)
            ' Add_Color_to_Rtf selects full syntax coloring through Process_Color. Otherwise
            ' Process_Mono_HL renders plain text with only the search highlights.
            If Add_Color_to_Rtf Then
                ' Highlight syntax of the selected source file
                Process_Color(.Current_rtb.Text, 0, Len(.Current_rtb.Text))
                Restore_Selection_and_ScrollPosition(.Current_rtb, saveSelectInfo, True)
            Else
                Process_Mono_HL(.Current_rtb.Text, 0, Len(.Current_rtb.Text))
                Restore_Selection_and_ScrollPosition(.Current_rtb, saveSelectInfo, True)
            End If
            If Not First_Paste_Full_SelectedRtf(tab_num_sel) Then
                First_Paste_Full_SelectedRtf(tab_num_sel) = True
            End If
        End With
    End Sub

    Friend Function Get_CompareMethod() As CompareMethod
        ' returns CompareMethod
        If Option_MatchCase Then
            Return CompareMethod.Binary
        Else
            Return CompareMethod.Text
        End If
    End Function

    ''' <summary>
    ''' HL_array is passed ByVal, but an array is a reference type, so the codes written into it are
    ''' seen by the caller. Positions are 1-based string positions, matching HighLight_Mono's array,
    ''' where index 0 is unused.
    ''' </summary>
    Friend Sub Add_HL_code_to_Array(ByVal HL_array() As Integer, ByVal string_to_search As String)
        ' fills HL_array with highlight code using str_order entries 
        Dim compare_meth As CompareMethod = Get_CompareMethod()
        Dim opts As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
        ' Matching case only drops IgnoreCase; Multiline stays so ^ and $ match at every line.
        If Option_MatchCase Then opts = RegexOptions.Multiline
        Dim RE_expr As String = Text_DropDownArray_HL(tab_num_sel)
        Dim len_find As Integer
        Dim start_pos As Integer = 1  ' start of string_to_search
        Dim from_match_pos As Integer = 1
        Highlight_cnt = 0
        ' The placeholder pattern only keeps the variable assigned; it is replaced whenever the
        ' regex path is taken.
        Dim RE_HL_reg_expr_pattern As New Regex("0", opts) ' dummy value
        If Option_RegEx OrElse Option_AllWords Then
            RE_HL_reg_expr_pattern = New Regex(RE_expr, opts)
        End If
        Dim Match As Match
        For i As Integer = 1 To HighLight_max
            If Option_RegEx OrElse Option_AllWords Then
                ' Regex indexes are 0-based, so from_match_pos - 1 converts the 1-based position
                ' in, and Match.Index + 1 converts it back.
                Match = RE_HL_reg_expr_pattern.Match(string_to_search, from_match_pos - 1)
                If Match.Success Then
                    len_find = Len(Match.ToString)
                    start_pos = Match.Index + 1
                    ' In selected-text mode, a match counts only if it starts between
                    ' Selected_text_First_pos and Selected_text_Last_pos; its end may run past the
                    ' selection.
                    If len_find > 0 AndAlso (Not Selected_text_Mode OrElse ((start_pos >= Selected_text_First_pos) And (start_pos <= Selected_text_Last_pos))) Then
                        For j = start_pos To start_pos + len_find - 1 ' highlight matched text in HL_array()
                            HL_array(j) = 5   ' line/search
                        Next
                        Highlight_cnt += 1
                    End If
                    ' The next search starts right after the match, so matches never overlap: "aa"
                    ' in "aaaa" marks positions 1-2 and 3-4 as two matches.
                    from_match_pos = start_pos + len_find
                    If len_find = 0 Then
                        If start_pos > Len(string_to_search) Then Exit For
                        from_match_pos += 1
                    End If
                Else
                    Exit For  ' quit (finished) => no patterns found on line
                End If
            Else  ' normal search (case insensitive)
                ' The plain search takes the dropdown text literally and uses InStr with the case
                ' mode from Get_CompareMethod.
                start_pos = InStr(from_match_pos, string_to_search, RE_expr, compare_meth)
                If start_pos < 1 Then Exit For  ' quit (finished) => no patterns found on line
                len_find = Len(RE_expr)
                If Not Selected_text_Mode OrElse ((start_pos >= Selected_text_First_pos) And (start_pos <= Selected_text_Last_pos)) Then
                    For j = start_pos To start_pos + len_find - 1 ' highlight matched text in HL_array()
                        HL_array(j) = 5   ' line/search
                    Next
                    Highlight_cnt += 1
                End If
                from_match_pos = start_pos + len_find
            End If
        Next
    End Sub

    Friend Function HighLight_Mono(ByVal string_to_search As String) As String
        ' called by RTBox_TextChanged.Process_Mono_HL
        ' Resets box to mono w/Escape characters (for > \, and < \).
        ' At the end of the List each line will end with \par  
        If Highlight_Reset_InProcess Then
            Dim reset_data As String = Add_Escape_chars(string_to_search)
            If reset_data <> "" Then reset_data = Replace(reset_data, vbLf, "\par" & vbCrLf)
            Return reset_data
        End If
        ' Highlights searched data
        Dim count_chars As Integer = Len(string_to_search)
        ' Sized count_chars + 1 so indexes 1 to count_chars line up with Mid positions; element 0
        ' stays 0.
        Dim hl_array(count_chars) As Integer ' defaults to 0 
        Add_HL_code_to_Array(hl_array, string_to_search)
        Dim capacity_char_list As Integer = 2000
        capacity_char_list = Math.Max(capacity_char_list, count_chars * 2) ' 2000 set as minimum capacity
        Dim char_List As New System.Text.StringBuilder("", capacity_char_list)
        Dim prev_hl_code As Integer = 0
        Dim curr_hl_code As Integer    ' accessing RTF_color(10 * prev_language + curr_language) for change
        Dim curr_char As String
        Dim change_str As String
        For i As Integer = 1 To UBound(hl_array)
            curr_hl_code = hl_array(i)
            ' RTF_color is keyed by the previous code times ten plus the current code. Moving from
            ' plain (0) to a search match (5) looks up entry 5, and leaving it looks up 50. An
            ' empty entry emits no format change.
            change_str = RTF_color(prev_hl_code * 10 + curr_hl_code)
            If change_str <> "" Then char_List.Append(change_str)
            curr_char = Mid(string_to_search, i, 1)
            ' Each character is escaped on its own, so text characters are never read as RTF
            ' markup.
            char_List.Append(Add_Escape_chars(curr_char))
            prev_hl_code = curr_hl_code
        Next

        ' return final data
        Dim Data As String = char_List.ToString
        ' Each line feed becomes an RTF paragraph mark followed by CrLf, as in the reset branch.
        If Data <> "" Then Data = Replace(Data, vbLf, "\par" & vbCrLf)
        Return Data
    End Function ' HighLight

End Module
