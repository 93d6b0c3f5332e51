' Collects text to find and search options, checks that at least one match exists in the current
' editor text or its selection, then highlights every occurrence through Highlight_Current_rtb.
' Reset calls the same routine with a different flag to remove the highlighting from the current
' tab. The option checkboxes write their state both to globals and to Str_Config slots 15, 16 and
' 18, so the next dialog starts with the same settings. The TextChanged_Inhibit flag is set before
' each highlight run and cleared after it. The dialog position is saved on close and restored on
' load.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text.RegularExpressions

Friend Class frmHighlight
	Inherits System.Windows.Forms.Form

    Private Sub frmHighlight_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Restores the position stored by FormClosing, so the dialog reopens where it was last
        ' left.
        Top = SearchDialogTop
        Left = SearchDialogLeft

        Combo_Box_Load(txtSearch, False)

        Selected_text_Mode = False

        ' The remembered SelText_Checked_HL choice is applied only when the editor has a selection
        ' to search.
        cbSelectedText.Enabled = (frmPgmEditWindow.Current_rtb.SelectionLength > 0)

        If cbSelectedText.Enabled = True Then
            cbSelectedText.Checked = SelText_Checked_HL
        End If

        ' Str_Config holds strings that CBool converts. A change of Checked here fires the
        ' CheckedChanged handlers, which write the same values back.
        cbMatchCase.Checked = CBool(Str_Config(15))  ' Option_MatchCase
        cbAllWords.Checked = CBool(Str_Config(18))  '  Option_AllWords
        cbRegEx.Checked = CBool(Str_Config(16))      '  Option_RegEx

    End Sub

    Private Sub frmHighlight_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Adds the typed text to the history unless it is empty or already equal to the first
        ' entry.
        If txtSearch.Text <> Text_DropDownArray(0) And txtSearch.Text <> "" Then
            Array_Add(txtSearch.Text, Text_DropDownArray)
        End If
        SearchDialogTop = Me.Top
        SearchDialogLeft = Me.Left

        ' The form is disposed on every close, so each use creates a fresh instance and Load runs
        ' again.
        Me.Dispose()

    End Sub

    Private Sub frmHighlight_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Open_FindReplace_Help()    ' find/replace
    End Sub

    Private Sub frmHighlight_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            Open_FindReplace_Help()   ' find/replace
        End If

    End Sub

    ''' <summary>
    ''' Only the tooltip and the remembered choice change here; the search scope itself is read from
    ''' cbSelectedText when OK is clicked.
    ''' </summary>
    Private Sub cbSelectedText_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSelectedText.CheckedChanged
        If cbSelectedText.Checked Then
            SelText_Checked_HL = True
            ToolTip1.SetToolTip(ButtonOK, "Highlight All occurrences of ""Text to find"" in the Selected text")
        Else
            SelText_Checked_HL = False
            ToolTip1.SetToolTip(ButtonOK, "Highlight All occurrences of ""Text to find""")
        End If

    End Sub

    Private Sub cbMatchCase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMatchCase.CheckedChanged
        Option_MatchCase = cbMatchCase.Checked
        Str_Config(15) = CStr(cbMatchCase.Checked)
    End Sub

    Private Sub cbAllWords_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAllWords.CheckedChanged
        ' All words and RegEx exclude each other. Unchecking the other box fires its handler,
        ' which updates its own global and config slot.
        If cbAllWords.Checked = True Then
            If cbRegEx.Checked = True Then
                cbRegEx.Checked = False
            End If
        End If
        Option_AllWords = cbAllWords.Checked
        Str_Config(18) = CStr(cbAllWords.Checked)
    End Sub

    Private Sub cbRegEx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRegEx.CheckedChanged
        If cbRegEx.Checked = True Then
            If cbAllWords.Checked = True Then
                cbAllWords.Checked = False
            End If
        End If
        Option_RegEx = cbRegEx.Checked
        Str_Config(16) = CStr(cbRegEx.Checked)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonOK.Click

        On Error GoTo ErrHandler

        frmPgmEditWindow.StatusBar_Count.Text = ""

        Dim SearchText As String = ""
        Dim RegExText As String = ""

        ' In All words mode, Longest_word is used only for the empty-text check below; the pattern
        ' itself is built from txtSearch.
        If Option_AllWords Then
            Call frmFind.Update_AllWords_Array_and_Longest_word(txtSearch.Text)
            RegExText = Longest_word
        Else
            RegExText = txtSearch.Text
        End If

        ' For example, All words with "   " trims to "", so the user is asked for text.
        If RegExText = "" OrElse (Option_AllWords AndAlso Trim(RegExText) = "") Then
            MsgBox("""Text to find"" is empty, please enter text")
            txtSearch.Focus()
            Exit Sub
        End If
        '=======================================================================
        If Option_AllWords = True Then

            ' build action regular expression text for all words in text to Find

            SearchText = Single_Space(VB.Trim(txtSearch.Text))

            ' Keeps the single-spaced text before escaping. The pattern built next differs from
            ' it.
            HighLight_Text_to_Find_Initial = SearchText

            ' put backslashes in front of the special chars
            Dim SPECIALCHARS As String = "\.^${[(|)*+?"
            Dim SpecialChar As String = ""

            ' first put backslashes in front of the special chars in the Text to Find
            For i As Integer = 1 To Len(SPECIALCHARS)
                ' Backslash is first in the list, so backslashes added for later characters are
                ' not escaped again. For example, "a.b" becomes "a\.b"; if "\" came after ".", it
                ' would turn into "a\\.b".
                SpecialChar = Mid(SPECIALCHARS, i, 1)
                SearchText = Replace(SearchText, SpecialChar, "\" & SpecialChar)
            Next

            ' The words are joined as regex alternatives, so "foo bar" becomes "foo|bar" and any
            ' word matches. Single_Space prevents empty alternatives from repeated spaces.
            Dim objArray() As String = VB.Split(SearchText, " ")

            SearchText = ""

            For i As Integer = 0 To UBound(objArray)
                SearchText = SearchText & objArray(i)
                If i < UBound(objArray) Then
                    SearchText = SearchText & "|"
                End If
            Next i
            RegExText = SearchText

        End If

        ' ==============================================================

        With frmPgmEditWindow

            Dim Text_to_Search As String = ""

            If cbSelectedText.Checked Then
                ' SelectionStart is 0-based and Mid is 1-based, hence the +1.
                Text_to_Search = Mid(.Current_rtb.Text, .Current_rtb.SelectionStart + 1, .Current_rtb.SelectionLength)
            Else
                Text_to_Search = .Current_rtb.Text
            End If

            ' Used only by the InStr search in the plain-text branch.
            Dim MY_STRING_COMPARE As CompareMethod = Get_CompareMethod()

            Dim My_RegexOptions As System.Text.RegularExpressions.RegexOptions = _
                System.Text.RegularExpressions.RegexOptions.Multiline Or _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase

            ' Match case drops IgnoreCase but keeps Multiline, so ^ and $ still match at each line
            ' boundary.
            If Option_MatchCase = True Then
                My_RegexOptions = System.Text.RegularExpressions.RegexOptions.Multiline
            End If

            If Option_RegEx = True OrElse Option_AllWords = True Then

                If Regex.IsMatch(Text_to_Search, RegExText, My_RegexOptions) Then

                    Dim RE_SearchTextMatch As Regex = New Regex(RegExText, My_RegexOptions)

                    Dim MatchText As Match = RE_SearchTextMatch.Match(Text_to_Search, 0)

                    ' Only the first match is checked. For example, "a*" against "bcd" matches an
                    ' empty string at position 0 and is rejected, because it would highlight
                    ' nothing.
                    If Not MatchText.ToString <> "" Then  ' got an empty String
                        ' this can happen when REGEx search text can match an empty string
                        MsgBox(RE_empty_String_msg)
                        txtSearch.Focus()
                        Exit Sub
                    End If

                    ' Stored per tab. In All words mode this is the escaped alternation, not the
                    ' typed text.
                    Text_DropDownArray_HL(tab_num_sel) = RegExText

                    If RegExText <> Text_DropDownArray(0) Then
                        Array_Add(RegExText, Text_DropDownArray)
                    End If

                    Selected_text_Mode = cbSelectedText.Checked

                    ' The selection bounds are recorded as 1-based, inclusive positions only when
                    ' this tab already has highlighting. For example, SelectionStart 10 and length
                    ' 5 give First 11 and Last 15.
                    If Selected_text_Mode = True Then
                        If Highlight_Active(tab_num_sel) = True Then
                            Selected_text_First_pos = .Current_rtb.SelectionStart + 1
                            Selected_text_Last_pos = .Current_rtb.SelectionStart + .Current_rtb.SelectionLength
                        End If
                    End If

                Else   ' did not Find a match

                    Msg_NotFound(RegExText, cbSelectedText.Checked, False)
                    txtSearch.Focus()
                    Exit Sub
                End If

            Else

                ' InStr returns the 1-based position of the first occurrence, or 0 when there is
                ' none.
                Dim MyInStr As Integer = InStr(1, Text_to_Search, RegExText, MY_STRING_COMPARE)

                If MyInStr >= 1 Then   ' did Find a match

                    Text_DropDownArray_HL(tab_num_sel) = RegExText

                    If RegExText <> Text_DropDownArray(0) Then
                        Array_Add(RegExText, Text_DropDownArray)
                    End If

                    Selected_text_Mode = cbSelectedText.Checked

                    If Selected_text_Mode = True Then
                        If Highlight_Active(tab_num_sel) = True Then
                            Selected_text_First_pos = .Current_rtb.SelectionStart + 1
                            Selected_text_Last_pos = .Current_rtb.SelectionStart + .Current_rtb.SelectionLength
                        End If
                    End If

                Else  ' did NOT find a match

                    Msg_NotFound(RegExText, cbSelectedText.Checked, False)
                    txtSearch.Focus()
                    Exit Sub
                End If

            End If

            ' The buttons are disabled to block a second click while highlighting runs, and
            ' DoEvents lets that state paint before the long call.
            ButtonCancel.Enabled = False
            ButtonOK.Enabled = False
            ButtonReset.Enabled = False
            My.Application.DoEvents()

            ' remove pgmRTB1 text changed event

            .TextChanged_Inhibit = True

            ' This flag tells Highlight_Current_rtb to apply highlighting; Reset sets
            ' Highlight_Reset_InProcess instead.
            Highlight_InProcess = True

            Highlight_Current_rtb()

            Highlight_InProcess = False

            ' Marks the tab as highlighted, which later enables Reset and the selection bounds
            ' recorded above.
            Highlight_Active(tab_num_sel) = True

            .TextChanged_Inhibit = False

            ' Clears any selection left by the highlighting so the text is not shown as selected.
            .Current_rtb.SelectionLength = 0

            '===============================
            If Hex_View_rtb(tab_num_sel) = True Then
                ' In hex view the stored text is refreshed so that it matches the editor after
                ' highlighting.
                Spec_Text_after_Load_or_Save(tab_num_sel) = .Current_rtb.Text
            End If
            '=================================

        End With

        ' When the form is shown with ShowDialog, setting DialogResult closes it and reports OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Exit Sub

ErrHandler:
        MsgBox("Highlight OK Error: " & Err.Description)
        Exit Sub

    End Sub

    Private Sub ButtonReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReset.Click

        ButtonCancel.Enabled = False
        ButtonOK.Enabled = False
        ButtonReset.Enabled = False

        frmPgmEditWindow.StatusBar_Count.Text = ""

        With frmPgmEditWindow

            My.Application.DoEvents()

            ' Reset does work only when this tab is highlighted; otherwise it just returns Abort.
            If Highlight_Active(tab_num_sel) = True Then

                ' remove pgmRTB1 text changed event
                .TextChanged_Inhibit = True

                ' Set only for the duration of the call, so Highlight_Current_rtb removes
                ' highlighting instead of applying it.
                Highlight_Reset_InProcess = True

                Highlight_Current_rtb()

                Highlight_Reset_InProcess = False

                Highlight_Active(tab_num_sel) = False

                .TextChanged_Inhibit = False
                '===============================
                If Hex_View_rtb(tab_num_sel) = True Then
                    Spec_Text_after_Load_or_Save(tab_num_sel) = .Current_rtb.Text
                End If
                '=================================
            Else
            End If

        End With

        ' Abort lets the caller tell a reset apart from a successful highlight.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort

    End Sub

    Private Sub ButtonReHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonReHelp.Click
        Open_RE_Help()
    End Sub
    Private Sub ButtonSpecial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSpecial.Click
        Open_RE_Special_Chars_Help()
    End Sub
End Class
