' Runs the Find dialog for the editor's current rich text box, with plain, regular-expression and
' "all words on one line" modes, optionally limited to the selected text. The first Find click
' checks the query, snapshots the text into rtb_text, places the caret at a first hit and locks
' the inputs. That click and every later one then call Find_Next_Occurrence, which selects the
' next hit from search_sel_start, wraps to the top in whole-text mode and counts hits in
' find_count. Find All hands the work to frmFindAll, and closing saves the query history and the
' dialog position.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions


Friend Class frmFind
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captured once at load and used by Find All, so a selection changed while the dialog is open
    ''' is not seen.
    ''' </summary>
    Dim selected_text As String = ""
    ''' <summary>
    ''' Set on the first Find click and reused by every later Find_Next_Occurrence call.
    ''' </summary>
    Dim compare_method As CompareMethod
    Dim REoptions As RegexOptions
    Dim r As Regex
    Dim m As Match
    Dim search_item As String = ""
    ''' <summary>
    ''' One-based position where the next search starts, so it can be passed straight to InStr;
    ''' regex calls subtract one.
    ''' </summary>
    Dim search_sel_start As Integer = 1

    ''' <summary>
    ''' Snapshot of the text searched after the first click. In selected-text mode it is cut off at
    ''' the end of the selection, which bounds later searches on the right.
    ''' </summary>
    Dim rtb_text As String = ""

    ''' <summary>
    ''' Reset to zero whenever a search wraps back to the top, so after a wrap the status bar count
    ''' restarts at 1.
    ''' </summary>
    Friend find_count As Integer = 0

    Private Sub frmFind_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Top = SearchDialogTop
        Me.Left = SearchDialogLeft
        Combo_Box_Load(txtSearch, True)
        ' The checkbox can only be used while a selection exists; without one it keeps its
        ' designer state.
        cbSelectedText.Enabled = (frmPgmEditWindow.Current_rtb.SelectionLength > 0)
        If cbSelectedText.Enabled Then
            cbSelectedText.Checked = SelText_Checked_FIND
        End If

        selected_text = frmPgmEditWindow.Current_rtb.SelectedText

        ' Str_Config holds these options as the strings written by CStr in the CheckedChanged
        ' handlers, and they are converted back implicitly because Option Strict is Off.
        cbMatchCase.Checked = Str_Config(15)
        cbAllWords.Checked = Str_Config(18)
        cbRegEx.Checked = Str_Config(16)
    End Sub

    Private Sub frmFind_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Adds the query to the dropdown history only if it is non-empty and differs from the
        ' newest entry, which avoids back-to-back duplicates.
        If txtSearch.Text <> Text_DropDownArray(0) And txtSearch.Text <> "" Then Array_Add(txtSearch.Text, Text_DropDownArray)

        SearchDialogTop = Me.Top
        SearchDialogLeft = Me.Left

        MyBase.Dispose()
    End Sub

    Private Sub frmFind_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Open_FindReplace_Help()
    End Sub

    Private Sub frmFind_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then Open_FindReplace_Help()
    End Sub

    Private Sub cbSelectedText_CheckedChanged(sender As Object, e As System.EventArgs) Handles cbSelectedText.CheckedChanged
        If cbSelectedText.Checked Then
            SelText_Checked_FIND = True
            ToolTip1.SetToolTip(ButtonFind, "Find next occurrence of ""Text to find"" in the Selected text")
            ToolTip1.SetToolTip(ButtonAll, "Find All occurrences of ""Text to find"" in the Selected text")
        Else
            SelText_Checked_FIND = False
            ToolTip1.SetToolTip(ButtonFind, "Find next occurrence of ""Text to find""")
            ToolTip1.SetToolTip(ButtonAll, "Find All occurrences of ""Text to find""")
        End If
    End Sub

    Private Sub cbMatchCase_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbMatchCase.CheckedChanged
        Option_MatchCase = cbMatchCase.Checked
        Str_Config(15) = CStr(cbMatchCase.Checked)
    End Sub

    Private Sub cbAllWords_CheckedChanged(sender As Object, e As System.EventArgs) Handles cbAllWords.CheckedChanged
        If cbAllWords.Checked Then
            ' All Words and RegEx exclude each other; unchecking the other box raises its own
            ' handler, which updates its shared flag and config entry too.
            If cbRegEx.Checked Then cbRegEx.Checked = False
        End If
        Option_AllWords = cbAllWords.Checked
        Str_Config(18) = CStr(cbAllWords.Checked)
    End Sub

    Private Sub cbRegEx_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbRegEx.CheckedChanged
        If cbRegEx.Checked Then
            If cbAllWords.Checked Then
                cbAllWords.Checked = False
            End If
        End If
        Option_RegEx = cbRegEx.Checked
        Str_Config(16) = CStr(cbRegEx.Checked)
    End Sub


    Friend Sub Update_AllWords_Array_and_Longest_word(ByVal text_to_find As String)
        Dim tmp1 As String

        ' Trimming first keeps a leading or trailing space from producing an empty element; Split
        ' of an empty string gives one empty element, so Longest_word becomes "" and
        ' ButtonFind_Click reports empty input.
        tmp1 = Single_Space(Trim(text_to_find))

        All_Words_Array = Split(tmp1, " ")

        Longest_word = ""
        ' Only a strictly longer word replaces the current one, so ties keep the first, e.g. "get
        ' the value" gives "value".
        For i = 0 To UBound(All_Words_Array)
            If Len(All_Words_Array(i)) > Len(Longest_word) Then
                Longest_word = All_Words_Array(i)
            End If
        Next i

    End Sub

    Private Sub ButtonFind_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonFind.Click

        Dim search_posn As Integer

        ' Any runtime error, including an invalid regex pattern, jumps to L0 and is reported in a
        ' message box.
        On Error GoTo L0

        frmPgmEditWindow.StatusBar_Count.Text = ""

        ' With the All Words option search for the longest word,
        '   then test the line for containing all words
        If Option_AllWords Then
            Update_AllWords_Array_and_Longest_word(txtSearch.Text)
            search_item = Longest_word
        Else
            search_item = txtSearch.Text
        End If

        If search_item = "" Then
            MsgBox("""Text to find"" is empty, please enter text")
            txtSearch.Focus()
            Exit Sub
        End If

        With frmPgmEditWindow

            ' An enabled txtSearch means no search has started yet, so setup runs only on the
            ' first click after the dialog opens.
            If (txtSearch.Enabled) Then

                If cbSelectedText.Checked Then
                    Dim pos As Integer
                    ' End of the selection, so the snapshot holds everything up to it, including
                    ' the text before the selection.
                    pos = .Current_rtb.SelectionStart + .Current_rtb.SelectionLength
                    rtb_text = VB.Left(.Current_rtb.Text, pos)
                Else
                    rtb_text = .Current_rtb.Text
                End If


                compare_method = Get_CompareMethod()

                ' Multiline lets ^ and $ match at each line break; case-insensitive matching is
                ' the default and is dropped only when Match Case is on.
                REoptions = RegexOptions.IgnoreCase Or _
                            RegexOptions.Multiline

                If (Option_MatchCase) Then
                    REoptions = RegexOptions.Multiline
                End If

                Dim text_to_find As String = ""

                If cbSelectedText.Checked Then
                    text_to_find = .Current_rtb.SelectedText
                Else
                    text_to_find = rtb_text
                End If

                If Option_RegEx Then
                    ' Checks first that the pattern occurs somewhere in the text to search, so a
                    ' miss gives the not-found message without moving the caret.
                    If Regex.IsMatch(text_to_find, search_item, REoptions) Then
                        r = New Regex(search_item, REoptions)

                        If cbSelectedText.Checked Then
                            m = r.Match(rtb_text, 0)
                        Else
                            ' Searches from the caret first and retries from offset 0, so a match
                            ' above the caret is still found.
                            m = r.Match(rtb_text, .Current_rtb.SelectionStart)
                            If Not m.Success Then m = r.Match(rtb_text, 0)
                        End If


                        ' A zero-length match would select nothing, so such patterns are rejected
                        ' here.
                        If m.ToString = "" Then
                            MsgBox(RE_empty_String_msg)
                            txtSearch.Focus()
                            Exit Sub
                        End If

                        ' In selected-text mode the caret is left where it is, so search_sel_start
                        ' below becomes the start of the selection.
                        If Not cbSelectedText.Checked Then
                            .Current_rtb.SelectionStart = m.Index
                            .Current_rtb.SelectionLength = 0
                        End If

                    Else
                        Msg_NotFound(search_item, cbSelectedText.Checked, False)
                        txtSearch.Focus()
                        Exit Sub
                    End If

                Else

                    If Option_AllWords Then

                        If cbSelectedText.Checked Then
                            ' Positions are relative to the selected text here, and passing True
                            ' makes the line check add SelectionStart to map them into the whole
                            ' text.
                            search_posn = Find_Next_AllWords_posn(1, text_to_find, search_item, compare_method, True)
                        Else
                            search_posn = Find_Next_AllWords_posn(.Current_rtb.SelectionStart + 1, text_to_find, search_item, compare_method, True)
                            If search_posn < 1 Then search_posn = Find_Next_AllWords_posn(1, text_to_find, search_item, compare_method, True)
                        End If

                        If search_posn >= 1 Then

                            If Not cbSelectedText.Checked Then
                                ' InStr positions are one-based and SelectionStart is zero-based,
                                ' hence the minus one.
                                .Current_rtb.SelectionStart = search_posn - 1
                                .Current_rtb.SelectionLength = 0
                            End If

                        Else

                            Msg_NotFound("All words in """ & txtSearch.Text, cbSelectedText.Checked, True)
                            txtSearch.Focus()
                            Exit Sub
                        End If

                    Else


                        If cbSelectedText.Checked Then
                            search_posn = InStr(1, text_to_find, search_item, compare_method)
                        Else
                            search_posn = InStr(.Current_rtb.SelectionStart + 1, text_to_find, search_item, compare_method)
                            If search_posn < 1 Then search_posn = InStr(1, text_to_find, search_item, compare_method)
                        End If

                        If search_posn >= 1 Then
                            If Not cbSelectedText.Checked Then
                                .Current_rtb.SelectionStart = search_posn - 1
                                .Current_rtb.SelectionLength = 0
                            End If


                        Else
                            Msg_NotFound(search_item, cbSelectedText.Checked, False)
                            txtSearch.Focus()
                            Exit Sub
                        End If

                    End If  'option_allwords

                End If


                ' Locking these controls marks the search as started, so later clicks skip setup
                ' and reuse the same query, options and snapshot.
                txtSearch.Enabled = False
                cbSelectedText.Enabled = False
                cbMatchCase.Enabled = False
                If search_item <> Text_DropDownArray(0) Then Array_Add(search_item, Text_DropDownArray)
                ' Converts the caret back to the one-based start used by Find_Next_Occurrence,
                ' e.g. caret 0 gives 1.
                search_sel_start = .Current_rtb.SelectionStart + 1

            End If

            'Updates search_sel_start - and the fact that text was found
            Find_Next_Occurrence("find")

        End With

        Exit Sub
L0:
        MsgBox("Find ""Text to find"" Error: " & Err.Description)

    End Sub

    Private Sub Find_Next_Occurrence(ByVal f_r As String)

        With frmPgmEditWindow

            On Error GoTo L0

            Dim search_posn As Integer
            Dim find_replace_str As String

            If Option_RegEx Then
                ' False once the previous hit left search_sel_start past the end of the snapshot.
                Dim test_bool As Boolean = search_sel_start <= Len(rtb_text)

                'with selected_text option - start at Beginning
                If Not test_bool AndAlso Not cbSelectedText.Checked Then
                    search_sel_start = 1
                    find_count = 0
                    test_bool = search_sel_start <= Len(rtb_text)
                End If


                If test_bool Then

                    r = New Regex(search_item, REoptions)

                    ' Regex.Match takes a zero-based start, so one is subtracted from the
                    ' one-based search_sel_start.
                    m = r.Match(rtb_text, search_sel_start - 1)
                    RE_Match_str = m.ToString

                    ' The wrap is skipped when already searching from position 1, because a second
                    ' try from the same place could not succeed.
                    If Not m.Success And Not cbSelectedText.Checked And search_sel_start > 1 Then

                        search_sel_start = 1
                        find_count = 0

                        m = r.Match(rtb_text, search_sel_start - 1)
                        RE_Match_str = m.ToString

                    End If
                End If


                ' test_bool is checked first because m may still hold an older match when no new
                ' search ran.
                If test_bool AndAlso m.Success Then

                    .Current_rtb.SelectionStart = m.Index
                    .Current_rtb.SelectionLength = Len(RE_Match_str)

                    find_count += 1
                    ' Resumes one character after the start of this match, not after its end, so
                    ' overlapping matches are found: a match at index 4 gives start 6, which is
                    ' zero-based 5.
                    search_sel_start = m.Index + 2
                Else

                    If cbSelectedText.Checked Then
                        MsgBox("No more occurrences of """ & search_item & """ in the Selected text")
                    Else
                        MsgBox("No more occurrences of """ & search_item & """")
                    End If

                    ' Ends the search by setting the dialog result, which a modal dialog treats as
                    ' a close.
                    Me.DialogResult = Windows.Forms.DialogResult.OK

                    Exit Sub
                End If

            Else   ' Not RE options

                If Option_AllWords Then

                    ' No offset flag here, because rtb_text and search_sel_start share one
                    ' position scale, which includes the text before any selection.
                    search_posn = Find_Next_AllWords_posn(search_sel_start, rtb_text, search_item, compare_method)

                    If search_posn < 1 AndAlso Not cbSelectedText.Checked Then
                        search_posn = Find_Next_AllWords_posn(1, rtb_text, search_item, compare_method)

                        ' As in the regex path, a wrap restarts the count, so the hit found by the
                        ' wrap is counted as 1.
                        find_count = 0
                    End If

                    RE_Match_str = txtSearch.Text

                    If search_posn < 1 Then

                        If cbSelectedText.Checked Then
                            MsgBox("No more occurrences of """ & txtSearch.Text & """ in the Selected text")
                        Else
                            MsgBox("No more occurrences of """ & txtSearch.Text & """")
                        End If

                        Me.DialogResult = Windows.Forms.DialogResult.OK

                        Exit Sub
                    End If

                    If search_posn >= 1 Then

                        .Current_rtb.SelectionStart = search_posn - 1
                        ' Only the longest word is highlighted, not the whole line that holds all
                        ' the words.
                        .Current_rtb.SelectionLength = Len(search_item)


                        find_count += 1
                        search_sel_start = search_posn + 1


                    End If

                Else

                    search_posn = InStr(search_sel_start, rtb_text, search_item, compare_method)
                    If search_posn < 1 AndAlso Not cbSelectedText.Checked Then
                        search_posn = InStr(1, rtb_text, search_item, compare_method)
                        find_count = 0
                    End If

                    RE_Match_str = txtSearch.Text
                    If search_posn < 1 Then

                        If cbSelectedText.Checked Then
                            MsgBox("No more occurrences of """ & search_item & """ in the Selected text")
                        Else
                            MsgBox("No more occurrences of """ & search_item & """")
                        End If


                        Me.DialogResult = Windows.Forms.DialogResult.OK

                        Exit Sub
                    End If

                    If search_posn >= 1 Then

                        .Current_rtb.SelectionStart = search_posn - 1
                        .Current_rtb.SelectionLength = Len(search_item)

                        find_count += 1
                        search_sel_start = search_posn + 1

                    End If

                End If

            End If


            find_replace_str = ""
            If Option_AllWords Then
                find_replace_str = "All Words in "
            End If

            ' The label uses txtSearch.Text and not search_item, so in All Words mode it shows the
            ' full phrase rather than the longest word.
            .StatusBar_Count.Text = "Found " & find_replace_str & """" & txtSearch.Text & """ " _
                                   & FormatNumber2(find_count) & " time" & s_null(find_count)

        End With

        Exit Sub
L0:
        MsgBox("""Find_Next_Occurrence"" Error: " & Err.Description)

    End Sub


    ''' <summary>
    ''' Returns the one-based position in text_to_search of the next hit of search_item at or after
    ''' start_pos whose line holds every word in All_Words_Array, or 0 if none remains. Each
    ''' rejected hit moves the search on by one character.
    ''' </summary>
    Friend Function Find_Next_AllWords_posn(ByVal start_pos As Integer, ByVal text_to_search As String, _
                                            ByVal search_item As String, ByVal compare_method As VB.CompareMethod, _
                                            Optional ByVal add_text_pos_offset As Boolean = False) As Integer
        Dim found_pos As Integer
        Dim text_pos_found As Integer
        Dim abs_pos As Integer
        Dim text_pos As Integer

        With frmPgmEditWindow

            text_pos = start_pos

            Find_Next_AllWords_posn = 0

            ' With the offset added, the hit's line is looked up in the whole text, read once here.
            Dim lines_text As String = If(cbSelectedText.Checked AndAlso add_text_pos_offset, .Current_rtb.Text, text_to_search)

            ' Always ends: each pass either exits or moves text_pos past the last hit, and InStr
            ' returns 0 once no hit remains or the start passes the end.
            Do
                found_pos = InStr(text_pos, text_to_search, search_item, compare_method)

                If found_pos >= 1 Then

                    text_pos_found = found_pos

                    ' Check first for Selected_text option add offset of selected_text
                    abs_pos = text_pos_found
                    ' Selection hits are relative to the selected text; adding the zero-based
                    ' SelectionStart gives the one-based position in the whole text, e.g.
                    ' selection start 100 and hit 5 give 105.
                    If (cbSelectedText.Checked AndAlso add_text_pos_offset) Then abs_pos += .Current_rtb.SelectionStart


                    ' With a single word the hit is the answer, and the line check is skipped.
                    If UBound(All_Words_Array) = 0 OrElse AllWords_found(abs_pos, lines_text, compare_method) Then

                        Find_Next_AllWords_posn = found_pos

                        Exit Do
                    Else
                        text_pos = found_pos + 1
                    End If
                Else
                    Find_Next_AllWords_posn = found_pos
                    Exit Do
                End If

            Loop

        End With

    End Function


    Private Function AllWords_found(ByVal text_pos As Integer, _
                                    ByVal text_to_search As String, _
                                    ByVal compare_method As VB.CompareMethod) As Boolean
        Dim next_line As String = ""
        Dim fResult As Boolean = False
        Dim i As Integer

        With frmPgmEditWindow
            fResult = True

            next_line = Get_Next_Line_from_Text_Posn(text_pos, text_to_search)

            For i = 0 To UBound(All_Words_Array)
                ' Each word only has to appear somewhere on the line, in any order, and a word can
                ' also match inside a longer word.
                If InStr(next_line, All_Words_Array(i), compare_method) < 1 Then
                    fResult = False
                    Exit For
                End If
            Next i

        End With

        AllWords_found = fResult

    End Function

    Private Function Get_Next_Line_from_Text_Posn(ByVal text_pos As Integer, ByVal text_to_search As String) As String
        Dim start_pos As Integer
        Dim end_pos As Integer
        Dim found_line As String

        ' Starting at 1 is handled separately because InStrRev with a start of 0 would raise an
        ' error.
        If text_pos = 1 Then
            start_pos = 1
        Else
            ' Looks back from the character before text_pos for the previous line feed, so a hit
            ' at the start of a line still gets its own line. The slice includes that line feed.
            start_pos = InStrRev(text_to_search, vbLf, text_pos - 1)
        End If

        If start_pos = 0 Then start_pos = 1

        end_pos = InStr(text_pos, text_to_search, vbLf)
        If end_pos = 0 Then end_pos = Len(text_to_search)

        ' Worked case: in "ab", LF, "cd x", LF, "ef" with text_pos 5, start_pos is 3 and end_pos
        ' is 8, giving LF, "cd x", LF; the extra line feeds do not affect the word checks.
        found_line = Mid(text_to_search, start_pos, end_pos - start_pos + 1)

        Get_Next_Line_from_Text_Posn = found_line

    End Function

    Private Sub ButtonAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonAll.Click

        Dim found_count As Integer
        Dim fResult As Boolean

        frmPgmEditWindow.StatusBar_Count.Text = ""

        fResult = False

        ' fResult is passed in as False; it must come back True for the count to be shown and the
        ' dialog closed.
        frmFindAll.Find_FindAll(txtSearch.Text, selected_text, fResult)

        If fResult Then

            ' When more than one word is searched in All Words mode, no count is written to the
            ' status bar here.
            If Option_AllWords AndAlso UBound(All_Words_Array) > 0 Then

            Else ' single word  OR not option_allwords

                If cbSelectedText.Checked Then
                    ' Counts within the selection captured at load, or within the whole current
                    ' text.
                    found_count = frmFindAll.Count_search_items(selected_text, txtSearch.Text)
                Else
                    found_count = frmFindAll.Count_search_items(frmPgmEditWindow.Current_rtb.Text, txtSearch.Text)
                End If

                frmPgmEditWindow.StatusBar_Count.Text = "Found """ & txtSearch.Text & """ " _
                                        & FormatNumber2(found_count) & " time" & s_null(found_count)

            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            ' When Find All fails, the buttons are re-enabled so the user can try again.
            ButtonFind.Enabled = True
            ButtonAll.Enabled = True
            ButtonClose.Enabled = True
        End If

    End Sub

    Private Sub ButtonReHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonReHelp.Click
        Open_RE_Help()
    End Sub

    Private Sub ButtonSpecial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonSpecial.Click
        Open_RE_Special_Chars_Help()

    End Sub

End Class
