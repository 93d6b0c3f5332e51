' Drives a find-then-replace session on the editor's current rich text box. ButtonFind checks the
' search text and copies the box text into rtb_text: the whole text, or only up to the selection
' end when "Selected text" is on. It then confirms a match exists, locks the inputs and calls
' Find_Next_Occurrence, which selects the next match and works out its replacement. ButtonReplace
' lets RTBox_TextChanged apply that replacement, then patches rtb_text the same way so it still
' mirrors the box, and moves on. ButtonReplaceAll rewrites the block of lines from the first match
' to the last in one edit.
Imports System.Text.RegularExpressions
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmReplace

    ''' <summary>
    ''' Binary or Text comparison taken from HighLight.Get_CompareMethod on the first Find; every
    ''' InStr and Replace call in literal mode uses it.
    ''' </summary>
    Private compare_method As CompareMethod

    ''' <summary>
    ''' Case-insensitive multiline unless Option_MatchCase; set on the first Find and reused
    ''' whenever Find_Next_Occurrence rebuilds r.
    ''' </summary>
    Private REoptions As RegexOptions
    Private r As Regex
    ''' <summary>
    ''' Last match; its Index positions the box selection and later searches.
    ''' </summary>
    Private m As Match

    ''' <summary>
    ''' Captured on the first Find; later steps use this copy, because txtSearch is then disabled.
    ''' </summary>
    Dim search_item As String = ""

    ''' <summary>
    ''' 1-based position where the next search starts; Regex.Match receives it minus 1 because its
    ''' start index is 0-based.
    ''' </summary>
    Dim search_sel_start As Integer = 1

    ''' <summary>
    ''' Cleared after the first warning, so the replace hazard message appears at most once per
    ''' dialog instance.
    ''' </summary>
    Dim check_replace_hazard As Boolean = True

    ''' <summary>
    ''' Working copy of the box text; offsets in it equal box offsets because it always starts at
    ''' character 0.
    ''' </summary>
    Dim rtb_text As String = ""
    ''' <summary>
    ''' Running total over single Replace clicks and Replace All, shown in the status bar.
    ''' </summary>
    Dim replace_count As Integer = 0

    Private Sub frmReplace_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Top = Search_Common.SearchDialogTop
        Me.Left = Search_Common.SearchDialogLeft

        ' The first entry of each history list becomes the default text of its combo box.
        Search_Common.Combo_Box_Load(txtSearch, True)
        txtReplace.Items.AddRange(Search_Common.Replace_DropDownArray)
        txtReplace.Text = Search_Common.Replace_DropDownArray(0)

        ' "Selected text" is available, and on by default, only when the box has a non-empty
        ' selection.
        cbSelectedText.Enabled = (frmPgmEditWindow.Current_rtb.SelectionLength > 0)
        cbSelectedText.Checked = (frmPgmEditWindow.Current_rtb.SelectionLength > 0)

        ' Config slots 15 and 16 hold "True"/"False" strings written by CStr in the checkbox
        ' handlers, so CBool reads them back.
        cbMatchCase.Checked = CBool(Str_Config(15))
        cbRegEx.Checked = CBool(Str_Config(16))

        ' Both replace buttons need the state that a successful Find sets up, so they stay
        ' disabled until then.
        ButtonReplace.Enabled = False
        ButtonReplaceAll.Enabled = False

        frmPgmEditWindow.StatusBar_Count.Text = ""
    End Sub
    '=========================================================================

    Private Sub frmReplace_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Non-empty search text is added to the history unless it already equals the top entry,
        ' which avoids a duplicate at the head.
        If txtSearch.Text <> Search_Common.Text_DropDownArray(0) And txtSearch.Text <> "" Then
            Search_Common.Array_Add(txtSearch.Text, Search_Common.Text_DropDownArray)
        End If

        Search_Common.SearchDialogTop = Me.Top
        Search_Common.SearchDialogLeft = Me.Left

        Me.Dispose()
    End Sub

    Private Sub frmReplace_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Call Open_FindReplace_Help()
    End Sub

    Private Sub frmReplace_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.F1
                Call Open_FindReplace_Help()
        End Select
    End Sub

    Private Sub cbSelectedText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSelectedText.CheckedChanged
        If cbSelectedText.Checked Then
            ToolTip1.SetToolTip(ButtonFind, "Find next occurrence of ""Text to find"" in the Selected text")
            ToolTip1.SetToolTip(ButtonReplaceAll, "Replace all occurrences of ""Text to find"" in the Selected text")
        Else
            ToolTip1.SetToolTip(ButtonFind, "Replace next occurrence of ""Text to find""")
            ToolTip1.SetToolTip(ButtonReplaceAll, "Replace all occurrences of ""Text to find""")
        End If
    End Sub

    Private Sub cbMatchCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMatchCase.CheckedChanged
        Option_MatchCase = cbMatchCase.Checked
        Str_Config(15) = CStr(cbMatchCase.Checked)
    End Sub
    Private Sub cbRegEx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRegEx.CheckedChanged
        Option_RegEx = cbRegEx.Checked
        Str_Config(16) = CStr(cbRegEx.Checked)
        ' Turning regex on also forces the all-words option off, both the runtime flag and config
        ' slot 18.
        If cbRegEx.Checked Then
            Option_AllWords = False
            Str_Config(18) = "False"
        End If

    End Sub
    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click

        ' Any runtime error, such as the ArgumentException Regex raises for an invalid pattern,
        ' ends at the message under ErrorHandler.
        On Error GoTo ErrorHandler

        search_item = txtSearch.Text

        If search_item = "" Then
            MsgBox("""Text to find"" is empty, please enter text")
            txtSearch.Focus()
            Exit Sub
        End If

        With frmPgmEditWindow
            ' txtSearch is enabled only until the first successful Find; later clicks skip this
            ' setup and just move to the next occurrence.
            If txtSearch.Enabled = True Then

                If cbSelectedText.Checked Then
                    ' For example, a selection starting at 10 with length 5 gives sel_end 15, so
                    ' rtb_text becomes the first 15 characters and nothing past the selection can
                    ' match.
                    Dim sel_end As Integer = .Current_rtb.SelectionStart + .Current_rtb.SelectionLength
                    rtb_text = VB.Left(.Current_rtb.Text, sel_end)
                Else
                    rtb_text = .Current_rtb.Text
                End If

                compare_method = HighLight.Get_CompareMethod

                REoptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
                If Option_MatchCase Then
                    REoptions = RegexOptions.Multiline
                End If

                Dim search_str As String
                ' Existence is tested on the selected text alone, or on the whole text.
                If cbSelectedText.Checked Then
                    search_str = .Current_rtb.SelectedText
                Else
                    search_str = rtb_text
                End If

                If Option_RegEx Then
                    If Regex.IsMatch(search_str, search_item, REoptions) Then
                        r = New Regex(search_item, REoptions)
                        If cbSelectedText.Checked Then
                            ' With "Selected text" on, m only serves the empty-match check below;
                            ' the caret is not moved.
                            m = r.Match(rtb_text, 0)
                        Else
                            ' Searches forward from the caret and wraps to the start if nothing
                            ' follows.
                            m = r.Match(rtb_text, .Current_rtb.SelectionStart)
                            If Not m.Success Then
                                m = r.Match(rtb_text, 0)
                            End If
                        End If

                        ' A zero-length match, such as "a*" at a position without an "a", cannot
                        ' be selected or replaced, so the pattern is rejected.
                        If m.ToString = "" Then
                            MsgBox(RE_empty_String_msg)
                            txtSearch.Focus()
                            Exit Sub
                        End If

                        If Not cbSelectedText.Checked Then
                            ' The caret is collapsed onto the match so that the search set up
                            ' below starts exactly there.
                            .Current_rtb.SelectionStart = m.Index
                            .Current_rtb.SelectionLength = 0
                        End If
                    Else

                        Msg_NotFound(search_item, cbSelectedText.Checked, False)
                        txtSearch.Focus()
                        Exit Sub

                    End If

                Else
                    Dim p As Integer
                    If cbSelectedText.Checked Then
                        p = InStr(1, search_str, search_item, compare_method)
                    Else
                        ' SelectionStart is 0-based and InStr is 1-based, hence the +1; the second
                        ' call wraps to the beginning.
                        p = InStr(.Current_rtb.SelectionStart + 1, search_str, search_item, compare_method)
                        If p < 1 Then
                            p = InStr(1, search_str, search_item, compare_method)
                        End If

                    End If
                    If p >= 1 Then
                        If Not cbSelectedText.Checked Then
                            .Current_rtb.SelectionStart = p - 1
                            .Current_rtb.SelectionLength = 0
                        End If

                    Else
                        Msg_NotFound(search_item, cbSelectedText.Checked, False)

                        txtSearch.Focus()
                        Exit Sub

                    End If

                End If

                ' Search text, options and scope are locked because rtb_text, REoptions and
                ' compare_method now depend on them.
                txtSearch.Enabled = False
                txtReplace.Enabled = False
                ButtonReplace.Enabled = True
                ButtonReplaceAll.Enabled = True
                cbSelectedText.Enabled = False

                cbMatchCase.Enabled = False
                cbRegEx.Enabled = False
                If search_item <> Search_Common.Text_DropDownArray(0) Then
                    Array_Add(search_item, Search_Common.Text_DropDownArray)
                End If
                If txtReplace.Text <> Search_Common.Replace_DropDownArray(0) Then
                    Array_Add(txtReplace.Text, Search_Common.Replace_DropDownArray)
                End If

                ' With the caret at 0 this gives 1, so Find_Next_Occurrence selects the match
                ' located above; in selected-text mode it is the selection start.
                search_sel_start = .Current_rtb.SelectionStart + 1

            End If

            Find_Next_Occurrence("find")

            Exit Sub
        End With
ErrorHandler:
        MsgBox("Replace ""Text to find"" Error: " & Err.Description)
    End Sub

    ''' <summary>
    ''' f_r is "find" or "replace". On "replace", the previous edit is first mirrored into rtb_text.
    ''' Then the next match is found from search_sel_start, wrapping to the start unless limited to
    ''' the selection, and selected, and RE_Replace_str gets its replacement.
    ''' </summary>
    Private Sub Find_Next_Occurrence(ByVal f_r As String)
        With frmPgmEditWindow
            Dim p As Integer
            Dim match_search_sel As Boolean
            On Error GoTo ErrorHandler

            If Option_RegEx Then

                If f_r = "replace" Then

                    ' Resumes just past the inserted text so it is not searched again: a match at
                    ' selection start 4 replaced by "dog!" gives 4+1+4 = 9, which is 0-based index
                    ' 8.
                    search_sel_start = .Current_rtb.SelectionStart + 1 + Len(RE_Replace_str)

                    ' For "the cat sat" with start 4, match "cat" and replacement "dog!": Left
                    ' gives "the ", Mid from 8 gives " sat", so the result is "the dog! sat".
                    rtb_text = VB.Left(rtb_text, .Current_rtb.SelectionStart) & RE_Replace_str _
                            & Mid(rtb_text, .Current_rtb.SelectionStart + 1 + Len(RE_Match_str))
                End If

                ' Once the start passes the end of the text, whole-text mode wraps to 1, while
                ' selected-text mode has nothing left to search.
                match_search_sel = (search_sel_start <= Len(rtb_text))

                If Not match_search_sel Then
                    If Not cbSelectedText.Checked Then
                        search_sel_start = 1
                        match_search_sel = (search_sel_start <= Len(rtb_text))
                    End If
                End If

                If match_search_sel Then
                    r = New Regex(search_item, REoptions)
                    m = r.Match(rtb_text, search_sel_start - 1)
                    RE_Match_str = m.ToString
                    ' In whole-text mode, no match after the start triggers one more try from the
                    ' beginning, which gives wrap-around.
                    If Not m.Success And Not cbSelectedText.Checked Then
                        If search_sel_start > 1 Then
                            search_sel_start = 1
                            m = r.Match(rtb_text, search_sel_start - 1)
                            RE_Match_str = m.ToString
                        End If
                    End If

                End If

                If match_search_sel Then
                    If m.Success Then


                        Dim r_txt As String = txtReplace.Text
                        If r_txt <> "" Then
                            ' A typed "\n" becomes a real line feed in the replacement.
                            r_txt = VB.Replace(r_txt, "\n", ControlChars.Lf)
                        End If

                        ' Running r.Replace on only the matched text expands groups like $1 for
                        ' this match; the result is kept for the next splice.
                        RE_Replace_str = r.Replace(RE_Match_str, r_txt)

                        .Current_rtb.SelectionStart = m.Index
                        .Current_rtb.SelectionLength = Len(RE_Match_str)

                        ' One past the match start, in 1-based terms (Index 4 gives 6, so startat
                        ' 5), so a repeated Find moves past an unreplaced match.
                        search_sel_start = m.Index + 2
                    Else

                        If cbSelectedText.Checked Then
                            MsgBox("No more occurrences of """ & search_item & """ in the Selected text")
                        Else
                            MsgBox("No more occurrences of """ & search_item & """")
                        End If
                        ' No further match ends the session by setting the dialog result.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Exit Sub

                    End If
                Else
                    If cbSelectedText.Checked Then
                        MsgBox("No more occurrences of """ & search_item & """ in the Selected text")
                    Else
                        MsgBox("No more occurrences of """ & search_item & """")
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
            Else

                If f_r = "replace" Then
                    search_sel_start = .Current_rtb.SelectionStart + 1 + Len(txtReplace.Text)

                    ' In literal mode, RE_Replace_str holds txtReplace.Text, set below on the
                    ' previous call.
                    rtb_text = VB.Left(rtb_text, .Current_rtb.SelectionStart) & RE_Replace_str _
                            & Mid(rtb_text, .Current_rtb.SelectionStart + 1 + Len(search_item))
                End If

                ' InStr returns 0 when the start lies past the end, which leads to the wrap to 1
                ' below.
                p = InStr(search_sel_start, rtb_text, search_item, compare_method)
                If Not cbSelectedText.Checked Then
                    If p < 1 Then
                        p = InStr(1, rtb_text, search_item, compare_method)
                    End If
                End If

                ' In literal mode these hold the raw box texts; the next "replace" splice reads
                ' RE_Replace_str.
                RE_Match_str = txtSearch.Text
                RE_Replace_str = txtReplace.Text

                If p < 1 Then
                    If cbSelectedText.Checked Then
                        MsgBox("No more occurrences of """ & search_item & """ in the Selected text")
                    Else
                        MsgBox("No more occurrences of """ & search_item & """")
                    End If
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If

                If p >= 1 Then
                    .Current_rtb.SelectionStart = p - 1
                    .Current_rtb.SelectionLength = Len(search_item)

                    ' One past the match start, so the next search skips this occurrence.
                    search_sel_start = p + 1

                End If
            End If

            ' If the replacement contains the search text, repeated Replace clicks can reach their
            ' own output, hence the warning.
            Dim n As Integer = frmFindAll.Count_search_items(RE_Replace_str, search_item)
            If check_replace_hazard And n > 0 Then
                MsgBox("The ""Replace with"" text includes the ""Text to Find"" text." & ControlChars.NewLine & _
                       "This may result in recursive Replace operations if :" & ControlChars.NewLine & _
                       "1) One or more ""Replace"" clicks are followed by ""Replace All""  or" & ControlChars.NewLine & _
                       "2) ""Replace"" is clicked enough times to return to the starting point." & ControlChars.NewLine & _
                       """Replace All"" by itself (no ""Replace"" clicks) is always Safe.", MsgBoxStyle.Exclamation, _
                            "Replace WARNING !")
                check_replace_hazard = False
            End If

        End With

        Exit Sub
ErrorHandler:
        MsgBox("Replace Next ""Replace with"" Error: " & Err.Description)
    End Sub

    Private Sub ButtonReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplace.Click

        ' The caret, which sits on the selected match, is recorded for RTBox_TextChanged before it
        ' performs the Replace_text action.
        RTBox_TextChanged.Sel_Start_init_Replace = frmPgmEditWindow.Current_rtb.SelectionStart

        ActionName = Action.Replace_text

        Call RTBox_TextChanged.Process_ActionName()

        replace_count += 1
        frmPgmEditWindow.StatusBar_Count.Text = "Replaced """ & search_item & """ " & _
                     FormatNumber2(replace_count) & " time" & s_null(replace_count)

        ' This must follow the edit, because the splice into rtb_text uses the current
        ' SelectionStart and RE_Match_str.
        Find_Next_Occurrence("replace")

    End Sub

    ''' <summary>
    ''' Finds the first and last matches, widens the span to whole lines, rebuilds that block with
    ''' every match replaced, and hands the new text with its start and length to the color or
    ''' highlight processor, or writes it directly.
    ''' </summary>
    Private Sub ButtonReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplaceAll.Click


        With frmPgmEditWindow


            Dim sel_start As Integer
            Dim sel_end As Integer
            Dim line_start As Integer
            Dim line_end As Integer
            Dim first_pos As Integer
            Dim last_pos As Integer
            Dim lin_nxt As Integer
            Dim last_pos_len As Integer

            Dim first_line As String = ""
            Dim first_part As String = ""
            Dim search_part As String = ""
            Dim replace_part As String = ""

            If Option_RegEx Then

                Dim REoptions1 As RegexOptions
                REoptions1 = RegexOptions.IgnoreCase Or RegexOptions.Multiline
                If Option_MatchCase Then
                    REoptions1 = RegexOptions.Multiline
                End If
                Dim REoptions2 As RegexOptions
                ' RightToLeft makes Regex.Match scan from the end, so its first result is the last
                ' match in rtb_text.
                REoptions2 = REoptions1 Or RegexOptions.RightToLeft

                Dim r1 As Regex = New Regex(search_item, REoptions1)

                Dim m1 As Match
                If cbSelectedText.Checked Then
                    m1 = r1.Match(rtb_text, .Current_rtb.SelectionStart)
                Else
                    m1 = r1.Match(rtb_text, 0)
                End If
                ' In selected-text mode the first match is searched from the selection start.
                sel_start = m1.Index 'first match pos

                m1 = Regex.Match(rtb_text, search_item, REoptions2)
                sel_end = m1.Index 'last match pos

                line_start = .Current_rtb.GetLineFromCharIndex(sel_start)

                first_pos = .Current_rtb.GetFirstCharIndexFromLine(line_start)

                line_end = .Current_rtb.GetLineFromCharIndex(sel_end)
                last_pos = .Current_rtb.GetFirstCharIndexFromLine(line_end)
                lin_nxt = last_pos + 1
                ' Get_Next_Line_New moves lin_nxt past the last match's line; lin_nxt - 2 is then
                ' treated as the 0-based index of that line's final character.
                first_line = Get_Next_Line_New(rtb_text, lin_nxt, lin_nxt)
                last_pos = lin_nxt - 2

                ' An inclusive span: first_pos 10 and last_pos 29 give 20 characters.
                last_pos_len = last_pos - first_pos + 1

                ' The unchanged text between the line start and the first match; with first_pos 10
                ' and sel_start 14 it is the 4 characters at indexes 10 to 13.
                first_part = Mid(rtb_text, first_pos + 1, sel_start - first_pos)

                ' From the first match to the end of the last match's line; every match replaced
                ' below lies in this part.
                search_part = Mid(rtb_text, sel_start + 1, last_pos - sel_start + 1)

                Dim r_txt As String = txtReplace.Text
                If r_txt <> "" Then
                    r_txt = VB.Replace(r_txt, "\n", ControlChars.Lf)
                End If

                replace_part = r1.Replace(search_part, r_txt)

                ' first_part now holds the whole replacement block for [first_pos, first_pos +
                ' last_pos_len).
                first_part = first_part & replace_part

            Else
                If cbSelectedText.Checked Then
                    ' Literal mode uses the same scheme, with InStr and InStrRev converted to
                    ' 0-based offsets by subtracting 1.
                    sel_start = InStr(.Current_rtb.SelectionStart + 1 _
                                         , rtb_text, search_item, compare_method) - 1
                Else
                    sel_start = InStr(1, rtb_text, search_item, compare_method) - 1
                End If
                sel_end = InStrRev(rtb_text, search_item, , compare_method) - 1

                line_start = .Current_rtb.GetLineFromCharIndex(sel_start)

                first_pos = .Current_rtb.GetFirstCharIndexFromLine(line_start)

                line_end = .Current_rtb.GetLineFromCharIndex(sel_end)
                last_pos = .Current_rtb.GetFirstCharIndexFromLine(line_end)
                lin_nxt = last_pos + 1
                first_line = Get_Next_Line_New(rtb_text, lin_nxt, lin_nxt)
                last_pos = lin_nxt - 2

                last_pos_len = last_pos - first_pos + 1

                first_part = Mid(rtb_text, first_pos + 1, sel_start - first_pos)

                search_part = Mid(rtb_text, sel_start + 1, last_pos - sel_start + 1)

                ' An empty search_part leaves replace_part empty.
                If search_part <> "" Then

                    replace_part = Replace(search_part, search_item, RE_Replace_str, , , compare_method)

                End If
                first_part = first_part & replace_part
            End If

            ' Occurrences are counted in search_part before replacement, so the total reflects
            ' what was replaced.
            replace_count += frmFindAll.Count_search_items(search_part, search_item)
            .StatusBar_Count.Text = "Replaced """ & search_item & """ " & _
                         FormatNumber2(replace_count) & " time" & s_null(replace_count)

            RTBox_TextChanged.Sel_Start_init_Replace = sel_start
            ActionName = Action.Replace_text_All

            ' Coloring, mono highlighting and plain text each take the new block with the same
            ' start and length; plain text just overwrites the selection.
            If Add_Color_to_Rtf Then
                Call RTBox_TextChanged.Process_Color(first_part, first_pos, last_pos_len)
            ElseIf frmPgmEdit_RTB.Highlight_Active(frmPgmEdit_RTB.tab_num_sel) Then
                Call RTBox_TextChanged.Process_Mono_HL(first_part, first_pos, last_pos_len)
            Else
                .Current_rtb.SelectionStart = first_pos
                .Current_rtb.SelectionLength = last_pos_len
                .Current_rtb.SelectedText = first_part

            End If

        End With

        ' Replace All is a single step, so the dialog result is set right after the edit.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub ButtonReHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReHelp.Click
        Call Open_RE_Help()
    End Sub

    Private Sub ButtonSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSpecial.Click
        Call Open_RE_Special_Chars_Help()
    End Sub

End Class
