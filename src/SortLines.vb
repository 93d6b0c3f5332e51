' Sorts the lines of the current editor text box, either the whole text or only the lines touched
' by the selection, using the options on the sort form. Select_Whole_Lines first widens the
' selection to complete lines, including the closing LF. Sort_lines then reads that text and drops
' blank lines. It builds a key for each line from a start column and a width, sorts alphabetically
' or numerically, and optionally reverses the result. It writes the joined text back through one
' of three replacement routes and then reselects it. Both methods work on
' frmPgmEditWindow.Current_rtb, and SelectionStart_initial holds the widened start between the
' read and the write.
Option Strict On

Module SortLines

    ''' <summary>
    ''' Widens the selection so it starts at the first character of its first line and ends at the
    ''' LF that closes its last line, or at the end of the text if that line has no LF. Example:
    ''' with text "ab" LF "cd" and the caret inside "ab", the new selection has start 0 and length
    ''' 3, so the LF is included.
    ''' </summary>
    Friend Sub Select_Whole_Lines()

        With frmPgmEditWindow

            Dim line_index As Integer
            Dim line_start_index As Integer
            Dim Beg_line_begin_index As Integer

            Dim line_end_index As Integer
            Dim line_end_begin_index As Integer
            Dim Beg_next_line_index As Integer
            Dim End_line_last_index As Integer

            line_index = .Current_rtb.GetLineFromCharIndex(.Current_rtb.SelectionStart)

            line_start_index = .Current_rtb.GetFirstCharIndexFromLine(line_index)
            Beg_line_begin_index = line_start_index

            ' The minus one stops a selection that ends just after an LF from pulling in the next
            ' line. (The length is that of SelectedText: Mono's SelectionLength counts each LF twice.)
            line_end_index = .Current_rtb.GetLineFromCharIndex(.Current_rtb.SelectionStart + _
                                                                            Len(.Current_rtb.SelectedText) - 1)
            line_end_begin_index = .Current_rtb.GetFirstCharIndexFromLine(line_end_index)

            ' InStr is 1-based, so adding one turns the 0-based line start into a 1-based search
            ' start. The position it returns, minus one, is then the 0-based index of the LF
            ' itself.
            Beg_next_line_index = InStr(line_end_begin_index + 1, _
                        .Current_rtb.Text, vbLf)

            If Beg_next_line_index >= 1 Then
                End_line_last_index = Beg_next_line_index - 1
            Else
                End_line_last_index = .Current_rtb.TextLength - 1
            End If

            .Current_rtb.SelectionStart = Beg_line_begin_index
            ' The plus one makes the length include the LF, or the last character when there is no
            ' LF.
            .Current_rtb.SelectionLength = End_line_last_index - _
                        Beg_line_begin_index + 1

        End With

    End Sub

    ''' <summary>
    ''' Checks the key fields, sorts the chosen lines by key, order and case options, and replaces
    ''' them in place. Any validation failure shows a message and leaves the text unchanged.
    ''' </summary>
    Friend Sub Sort_lines()

        Dim line As String
        Dim char_index As Integer = 1
        Dim org_string As String = ""
        Dim num_lines As Integer
        Dim lines() As String
        Dim lines_sort_col() As String
        Dim nums() As Single
        Dim last_entry As Integer
        Dim ends_lf As Boolean = False
        Dim text As String
        Dim ln As Integer
        Dim sb As System.Text.StringBuilder
        Dim new_string As String
        Dim start_in As Integer
        Dim length_in As Integer

        On Error GoTo _Err

        With frmSortLines
            If Not IsNumeric(.txtKeyStart.Text) Then
                MsgBox("Sort key: Starting column must be a Positive number")
                Exit Sub
            ElseIf Not IsNumeric(.txtKeyWidth.Text) Then
                MsgBox("Sort key: Number of characters must be a number")
                Exit Sub
            End If
        End With

        Dim key_start_col As Integer
        Dim key_num_chars As Integer

        With frmSortLines
            ' CInt rounds, so a decimal entry that IsNumeric accepts, such as 2.5, becomes a whole
            ' column number.
            key_start_col = CInt(.txtKeyStart.Text)
            key_num_chars = CInt(.txtKeyWidth.Text)
        End With

        If key_start_col < 1 Then
            MsgBox("Sort key: Starting column must be >= 1")
            Exit Sub
        ElseIf key_num_chars < 0 Then
            MsgBox("Sort key: Number of characters must be >= 0")
            Exit Sub
        End If


        With frmPgmEditWindow
            If frmSortLines.cbSelectedText.Checked Then
                ' Widening first means org_string holds complete lines, normally ending with the
                ' LF of the last one. It also means SelectionStart_initial below is the start of
                ' the first whole line.
                Call Select_Whole_Lines()
                org_string = .Current_rtb.SelectedText
            Else
                org_string = .Current_rtb.Text
            End If

            SelectionStart_initial = .Current_rtb.SelectionStart
        End With

        ' There is one more line than there are LFs. The arrays are sized for every line, blank
        ' ones included, and are trimmed after the loop to the entries kept.
        num_lines = frmFindAll.Count_Items(org_string, vbLf) + 1

        ' change to number of lines 
        ReDim lines(num_lines - 1)
        ReDim lines_sort_col(UBound(lines))
        ReDim nums(UBound(lines))

        last_entry = -1
        ends_lf = False
        For ln = 0 To num_lines - 1
            line = Get_Next_Line_New(org_string, char_index, char_index)
            ' check for vbLf    

            If Right(line, 1) = vbLf Then
                line = Left(line, Len(line) - 1)
                ' Whitespace-only lines are dropped from the output. ends_lf records whether the
                ' last kept line had an LF, which later decides whether a trailing LF is restored.
                If Trim(line) <> "" Then
                    ends_lf = True
                    last_entry = last_entry + 1
                    lines(last_entry) = line
                    ' With column 1 and width 0 the whole line is the key, so lines_sort_col stays
                    ' unfilled and the whole-line branches below are used.
                    If key_start_col = 1 And key_num_chars = 0 Then
                        ' do nothing is sort key is ent entire line
                    ElseIf key_num_chars = 0 Then
                        ' Width 0 means the key runs to the end of the line. Mid returns an empty
                        ' string when the start column is past the end of the line, so short lines
                        ' get an empty key, which fails the numeric check. Example: "abcdefgh"
                        ' with start 3 and width 4 gives "cdef".
                        lines_sort_col(last_entry) = Mid(line, key_start_col)
                    Else
                        lines_sort_col(last_entry) = Mid(line, key_start_col, key_num_chars)
                    End If
                End If
            Else
                If Trim(line) <> "" Then
                    ends_lf = False
                    last_entry = last_entry + 1
                    lines(last_entry) = line
                    If key_start_col = 1 And key_num_chars = 0 Then
                        ' do nothing is sort key is entire line
                    ElseIf key_num_chars = 0 Then
                        lines_sort_col(last_entry) = Mid(line, key_start_col)
                    Else
                        lines_sort_col(last_entry) = Mid(line, key_start_col, key_num_chars)
                    End If
                End If
            End If

            If frmSortLines.rbNumeric.Checked Then
                If Trim(line) <> "" Then
                    If key_start_col = 1 And key_num_chars = 0 Then
                        text = line
                    Else
                        text = lines_sort_col(last_entry)
                    End If
                    If Not IsNumeric(text) Then
                        ln = ln + 1 + _
                            If(frmSortLines.cbSelectedText.Checked, _
                            frmPgmEditWindow.Current_rtb.GetLineFromCharIndex( _
                                frmPgmEditWindow.Current_rtb.SelectionStart), 0)

                        MsgBox("Line " & CStr(ln) & " Error :" & "  """ & Trim(text) & _
                            """  is not a number", MsgBoxStyle.Exclamation, "Sort Lines Numeric")
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' Shrinks the arrays to the kept entries so the sorts see no empty slots.
        ReDim Preserve lines(last_entry)
        ReDim Preserve lines_sort_col(last_entry)
        ReDim Preserve nums(last_entry)

        If frmSortLines.rbAlpha.Checked Then
            If key_start_col = 1 And key_num_chars = 0 Then
                If Not frmSortLines.cbCaseSensitive.Checked Then
                    ' sorting entire lines
                    Array.Sort(lines, StringComparer.CurrentCultureIgnoreCase)
                Else
                    Array.Sort(lines, StringComparer.Ordinal)
                End If
            Else
                If Not frmSortLines.cbCaseSensitive.Checked Then
                    ' The two-array Array.Sort reorders the lines together with their keys.
                    ' Array.Sort is not stable, so lines with equal keys may change their relative
                    ' order.
                    Array.Sort(lines_sort_col, lines, StringComparer.CurrentCultureIgnoreCase)
                Else
                    Array.Sort(lines_sort_col, lines, StringComparer.Ordinal)
                End If
            End If
        ElseIf frmSortLines.rbNumeric.Checked Then
            If key_start_col = 1 And key_num_chars = 0 Then
                For ln = 0 To UBound(lines)
                    ' Every non-blank whole line already passed IsNumeric in the loop, so this
                    ' conversion works on values checked there.
                    nums(ln) = CSng(lines(ln))
                Next
            Else
                For ln = 0 To UBound(lines)
                    nums(ln) = CSng(lines_sort_col(ln))
                Next
            End If
            Array.Sort(nums, lines)
        End If

        If frmSortLines.rbZ_A.Checked Then
            ' Descending order is made by reversing the ascending result, so lines with equal keys
            ' also come out reversed.
            Array.Reverse(lines)
        End If

        ' put the sorted elements back into a large string 

        sb = New System.Text.StringBuilder("", 2000)

        ' Lines are joined with LF and no trailing LF. In selection mode one is added back when
        ' the last kept line had it, matching the LF that Select_Whole_Lines included. A
        ' whole-text sort drops any trailing LF.
        For ln = 0 To UBound(lines) - 1
            sb.Append(lines(ln) & vbLf)
        Next
        sb.Append(lines(UBound(lines)))
        If frmSortLines.cbSelectedText.Checked Then
            If ends_lf Then
                sb.Append(vbLf)
            End If
        End If
        new_string = sb.ToString

        ' now change text in the selected area
        length_in = Len(org_string)
        If frmSortLines.cbSelectedText.Checked Then
            start_in = SelectionStart_initial
        Else
            start_in = 0
        End If

        ' Each route gets the new text plus the start and length of the span to replace. Only the
        ' last route writes it directly through the selection.
        If Add_Color_to_Rtf Then
            Call Process_Color(new_string, start_in, length_in)
        ElseIf frmPgmEdit_RTB.Highlight_Active(frmPgmEdit_RTB.tab_num_sel) Then
            Call Process_Mono_HL(new_string, start_in, length_in)
        Else
            frmPgmEditWindow.Current_rtb.SelectionStart = start_in
            frmPgmEditWindow.Current_rtb.SelectionLength = length_in
            frmPgmEditWindow.Current_rtb.SelectedText = new_string
        End If

        If frmSortLines.cbSelectedText.Checked Then
            ' restore selected text (Select with length 0 first: after the replacement Mono keeps
            ' a selection state that a new selection ending at the caret collapses into.)
            frmPgmEditWindow.Current_rtb.Select(start_in, 0)
            ' Reselects exactly the sorted text, which stays highlighted.
            frmPgmEditWindow.Current_rtb.SelectionLength = Len(new_string)
        End If

        Exit Sub
_Err:
        ' Runtime errors from the conversions, the sorting or the replacement all end here, with
        ' their description shown.
        MsgBox("Sort Lines error: " & Err.Description)
    End Sub
End Module
