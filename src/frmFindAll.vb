' Runs a "Find All" search over the active editor text, or over only the selected text, and sends
' the hits to the search results window. Find_FindAll first confirms that at least one match
' exists, using plain InStr, all-words matching or a regular expression. Build_Search_Result_array
' then resets the results list and records the search in the dropdown history. It calls
' Find_All_Matches to fill Search_Result_array and stores a summary line ahead of the results
' before showing the list. Count_search_items and Count_Items are standalone counters that count
' overlapping matches. Behaviour depends on the shared flags Option_RegEx, Option_MatchCase and
' Option_AllWords.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System

Module frmFindAll
	
    ''' <summary>
    ''' DialogOK becomes True only when a match exists and the results were built; on every early
    ''' exit it keeps its incoming value. An invalid regular expression pattern makes Regex throw,
    ''' and that error lands in Err_proc, which shows it in a message box.
    ''' </summary>
    Friend Sub Find_FindAll(ByVal txtSearchText As String, ByVal selected_text As String, ByRef DialogOK As Boolean)
        On Error GoTo Err_proc
        Dim search_item As String = ""
        ' In all-words mode only the longest word is checked for emptiness and passed on, so
        ' Update_AllWords_Array_and_Longest_word must run first to make Longest_word match the
        ' current text.
        If Option_AllWords Then
            frmFind.Update_AllWords_Array_and_Longest_word(txtSearchText)
            search_item = Longest_word
        Else
            search_item = txtSearchText
        End If

        If search_item = "" Then
            MsgBox("""Text to find"" is empty, please enter text")
            frmFind.txtSearch.Focus()
            Exit Sub
        End If
        With frmPgmEditWindow
            Dim text_to_search As String = ""
            If frmFind.cbSelectedText.Checked Then
                text_to_search = selected_text
            Else
                text_to_search = .Current_rtb.Text
            End If

            Dim compare_option As Microsoft.VisualBasic.CompareMethod = HighLight.Get_CompareMethod()
            ' Multiline makes ^ and $ match at each line break of the editor text; IgnoreCase is
            ' dropped when Match Case is on.
            Dim RegEx_options As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline
            If Option_MatchCase Then
                RegEx_options = System.Text.RegularExpressions.RegexOptions.Multiline
            End If

            Dim find_pos As Integer
            If Option_RegEx Then
                If System.Text.RegularExpressions.Regex.IsMatch(text_to_search, search_item, RegEx_options) Then
                    Dim r As New System.Text.RegularExpressions.Regex(search_item, RegEx_options)
                    Dim m As System.Text.RegularExpressions.Match = r.Match(text_to_search, 0)
                    ' A pattern whose first match is empty is rejected before any results are
                    ' built, for example "x*" against "abc", which matches zero characters at
                    ' index 0.
                    If m.ToString = "" Then
                        MsgBox(RE_empty_String_msg)
                        frmFind.txtSearch.Focus()
                        Exit Sub
                    Else
                        ' The buttons are disabled and DoEvents lets the dialog repaint before the
                        ' possibly long results build runs on the UI thread.
                        frmFind.ButtonFind.Enabled = False
                        frmFind.ButtonAll.Enabled = False
                        frmFind.ButtonClose.Enabled = False
                        My.Application.DoEvents()
                        Build_Search_Result_array(text_to_search, search_item)
                        DialogOK = True
                    End If
                Else
                    Msg_NotFound(search_item, frmFind.cbSelectedText.Checked, False)
                    frmFind.txtSearch.Focus()
                    Exit Sub
                End If
            Else
                If Option_AllWords Then
                    ' This position check only proves there is at least one hit; the full list is
                    ' produced in Build_Search_Result_array.
                    Find_pos = frmFind.Find_Next_AllWords_posn(1, text_to_search, search_item, compare_option, True)
                    If Find_pos >= 1 Then
                        frmFind.ButtonFind.Enabled = False
                        frmFind.ButtonAll.Enabled = False
                        frmFind.ButtonClose.Enabled = False
                        My.Application.DoEvents()
                        Build_Search_Result_array(text_to_search, search_item)
                        DialogOK = True
                    Else
                        ' The message uses the whole search box text rather than the longest word,
                        ' so the user sees every word they typed.
                        Msg_NotFound("All words in """ & frmFind.txtSearch.Text, frmFind.cbSelectedText.Checked, True)
                        frmFind.txtSearch.Focus()
                        .Focus()
                        Exit Sub
                    End If
                Else
                    Find_pos = InStr(1, text_to_search, search_item, compare_option)
                    If Find_pos >= 1 Then
                        frmFind.ButtonFind.Enabled = False
                        frmFind.ButtonAll.Enabled = False
                        frmFind.ButtonClose.Enabled = False
                        My.Application.DoEvents()
                        Build_Search_Result_array(text_to_search, search_item)
                        DialogOK = True
                    Else
                        Msg_NotFound(search_item, frmFind.cbSelectedText.Checked, False)
                        frmFind.txtSearch.Focus()
                        .Focus()
                        Exit Sub
                    End If
                End If
            End If
        End With
        Exit Sub
Err_proc:
        MsgBox("FindAll Error: " & Err.Description)

    End Sub

    Private Sub Build_Search_Result_array(ByVal text_to_search As String, ByVal search_item As String)

        frmSearchResults.StatusStrip1.Items(0).Text = ""
        frmSearchResults.SearchListBox.Items.Clear()
        My.Application.DoEvents()

        ' Only the first dropdown entry is compared, so repeating the most recent search does not
        ' add a duplicate at the top.
        If search_item <> Text_DropDownArray(0) Then
            Array_Add(search_item, Text_DropDownArray)
        End If

        ' Slots 0 and 1 lie below the starting Search_Result_inx of 2, and the array is sized for
        ' up to Find_lines_max result lines.
        ReDim Search_Result_array(Find_lines_max + 2)
        Search_Result_inx = 2
        Search_cnt_total = 0

        Find_All_Matches(text_to_search, frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name, "Find")
        ' Reaching exactly Find_lines_max counts as hitting the cap, so the user is warned that
        ' the list may be cut short.
        If Search_cnt_total = Find_lines_max Then
            MsgBox("Stop at Line limit of " & Find_lines_max)
        End If
        Dim str_search_lines As String = FormatNumber2(Search_cnt_total)
        Dim selected_count As String = ""
        If frmFind.cbSelectedText.Checked Then selected_count = " of Selected text "
        Dim Matchcase_status As String = ""
        If Option_MatchCase Then
            Matchcase_status = " - Match Case"
        End If
        If Option_RegEx Then Matchcase_status = Matchcase_status & " - RegEx"

        Dim temp_search_item As String = search_item
        ' In all-words mode the summary quotes the full search box contents, not the longest word
        ' that was actually searched for.
        If Option_AllWords Then temp_search_item = frmFind.txtSearch.Text

        Dim all_words As String = ""
        If Option_AllWords Then all_words = "All Words in "
        Dim count_str As String = "Found " & all_words & """" & temp_search_item & """ in " & str_search_lines & " line" & s_null(Search_cnt_total)
        If Option_AllWords Then
            ' The editor status bar only gets the count when All_Words_Array has an upper bound
            ' above 0, that is, more than one element.
            If UBound(All_Words_Array) > 0 Then
                frmPgmEditWindow.StatusBar_Count.Text = count_str
            End If
        End If

        Dim msg As String = count_str & selected_count & Matchcase_status

        ' The summary slot is Search_Result_inx - Search_cnt_total - 2. If the index advanced once
        ' per counted line, 5 lines give 7 - 5 - 2 = 0.
        Search_Result_array(Search_Result_inx - Search_cnt_total - 2) = msg
        frmSearchResults.StatusStrip1.Items(0).Text = msg
        ' Trims the array to the entries in use, dropping the unused slots up to Find_lines_max +
        ' 2.
        ReDim Preserve Search_Result_array(Search_cnt_total + 2)

        frmSearchResults.Update_and_Show_Search_ListBox()
    End Sub

    ''' <summary>
    ''' Counts occurrences of text_to_find and honours Option_RegEx and Option_MatchCase. Each
    ''' search restarts one character after the previous hit's start, so overlaps count: "aa" in
    ''' "aaa" gives 2. The loop is capped at the text length, so empty text returns 0.
    ''' </summary>
    Friend Function Count_search_items(ByVal text_to_search As String, ByVal text_to_find As String) As Integer

        Dim Int_count As Integer = 0 'Prevent compiler error message
        Dim compare_option As Microsoft.VisualBasic.CompareMethod = HighLight.Get_CompareMethod()

        Dim RegEx_options As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnoreCase Or System.Text.RegularExpressions.RegexOptions.Multiline
        If Option_MatchCase Then
            RegEx_options = System.Text.RegularExpressions.RegexOptions.Multiline
        End If

        Dim search_item As String = text_to_find

        Dim find_pos As Integer
        Dim Find_leng As Integer
        Dim find_pos2 As Integer = 1
        Dim find_pos3 As Integer = 1
        ' r is replaced with the user's pattern only when Option_RegEx is set; otherwise the loop
        ' never uses it.
        Dim r As New System.Text.RegularExpressions.Regex("0", RegEx_options)
        If Option_RegEx Then
            r = New System.Text.RegularExpressions.Regex(search_item, RegEx_options)
        End If
        Dim m As System.Text.RegularExpressions.Match
        Dim j As Integer
        For j = 1 To VB.Len(text_to_search)
            If Option_RegEx Then
                ' find_pos3 is 1-based while Regex.Match takes a 0-based start index, hence the
                ' minus one; m.Index + 1 converts back.
                m = r.Match(text_to_search, find_pos3 - 1)
                If m.Success Then
                    Find_leng = VB.Len(m.ToString)
                    find_pos = m.Index + 1
                    Int_count = Int_count + 1
                    find_pos3 = find_pos + 1
                Else
                    Exit For
                End If
            Else
                find_pos = VB.InStr(find_pos2, text_to_search, search_item, compare_option)
                If find_pos >= 1 Then
                    Find_leng = VB.Len(search_item)
                    Int_count = Int_count + 1
                    find_pos2 = find_pos + 1
                Else
                    Exit For
                End If
            End If
        Next j
        Count_search_items = Int_count
    End Function

    ''' <summary>
    ''' Uses the same overlapping count as Count_search_items, but always as plain, case-insensitive
    ''' text via CompareMethod.Text, whatever the Match Case and RegEx options are: "AB" in "abab"
    ''' gives 2.
    ''' </summary>
    Friend Function Count_Items(ByVal text_to_search As String, ByVal text_to_find As String) As Integer
        Dim Int_count As Integer = 0 'Prevent compiler error message
        Dim search_item As String = text_to_find
        Dim Find_pos As Integer
        Dim Find_leng As Integer
        Dim find_pos2 As Integer = 1
        Dim j As Integer
        For j = 1 To VB.Len(text_to_search)
            Find_pos = VB.InStr(find_pos2, text_to_search, search_item, CompareMethod.Text)
            If Find_pos >= 1 Then
                Find_leng = VB.Len(search_item)
                Int_count = Int_count + 1
                find_pos2 = Find_pos + 1
            Else
                Exit For
            End If
        Next j
        Count_Items = Int_count
    End Function

End Module
