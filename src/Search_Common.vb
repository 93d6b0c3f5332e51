''' <summary>
''' State and helpers shared by the search dialogs: Find, Replace, Find All, File Find, File
''' Replace, Highlight and Tidy, and the Find Next button.
''' </summary>
Module Search_Common

    ''' <summary>
    ''' Drop-down histories, newest first. Each keeps at least one entry, because the dialogs read
    ''' entry 0 unchecked and AddRange refuses Nothing. The file filters start with the dialogs'
    ''' own examples.
    ''' </summary>
    Friend Text_DropDownArray() As String = {""}
    Friend Replace_DropDownArray() As String = {""}
    Friend File_DropDownArray() As String = {"*.*"}
    Friend Path_DropDownArray() As String = {""}
    Friend Tidy_Filter_DropDownArray() As String = {"*.html"}
    Friend Tidy_Folder_DropDownArray() As String = {""}
    Private Const DropDown_max As Integer = 20

    ''' <summary>
    ''' One position for every search dialog and Tidy, kept from the last one closed.
    ''' </summary>
    Friend SearchDialogTop As Integer = 100
    Friend SearchDialogLeft As Integer = 100

    Friend Option_MatchCase As Boolean
    Friend Option_RegEx As Boolean
    Friend Option_AllWords As Boolean

    ''' <summary>
    ''' The current match and its replacement, with regex groups such as $1 expanded.
    ''' </summary>
    Friend RE_Match_str As String = ""
    Friend RE_Replace_str As String = ""

    ''' <summary>
    ''' Above this many files the file searches and Tidy ask before they go on.
    ''' </summary>
    Friend Search_file_Warning_Count As Integer = 500

    ''' <summary>
    ''' Find All and File Find results. Entry 0 is the summary, then per file a blank entry, a
    ''' header "N lines - file name" and, when lines are listed, one entry per line, starting with
    ''' a space and the line number.
    ''' </summary>
    Friend Search_Result_array() As String = {""}
    Friend Search_Result_inx As Integer
    Friend Search_cnt_total As Integer
    Friend Find_lines_max As Integer = 5000

    ''' <summary>
    ''' The term and options of the last Find All, which the results window uses to select the hit
    ''' on the line clicked.
    ''' </summary>
    Friend Search_Text_Last_FindAll As String = ""
    Friend Search_All_CompareMethod As CompareMethod
    Friend Search_All_REoptions As RegexOptions

    ''' <summary>
    ''' All words mode: the words of "Text to find" and the longest of them, which is searched
    ''' first.
    ''' </summary>
    Friend All_Words_Array() As String = {""}
    Friend Longest_word As String = ""

    ''' <summary>
    ''' The "Selected text only" boxes of Find and Highlight, kept between openings.
    ''' </summary>
    Friend SelText_Checked_FIND As Boolean
    Friend SelText_Checked_HL As Boolean

    ''' <summary>
    ''' Highlight in the selected text only: hits must start from First_pos to Last_pos (1-based,
    ''' both included).
    ''' </summary>
    Friend Selected_text_Mode As Boolean
    Friend Selected_text_First_pos As Integer
    Friend Selected_text_Last_pos As Integer

    ''' <summary>
    ''' The Tidy report shown by frmTidyResults.
    ''' </summary>
    Friend Tidy_Result_array() As String = {""}

    ''' <summary>
    ''' Puts item first in a history, drops its older copy and empty entries, and keeps the newest
    ''' DropDown_max entries.
    ''' </summary>
    Friend Sub Array_Add(ByVal item As String, ByRef arr() As String)
        Dim new_list As New List(Of String)
        new_list.Add(item)
        For Each old_item As String In arr
            If new_list.Count = DropDown_max Then Exit For
            If old_item <> "" AndAlso old_item <> item Then new_list.Add(old_item)
        Next
        arr = new_list.ToArray()
    End Sub

    ''' <summary>
    ''' Fills a "Text to find" box with the history and shows the newest entry.
    ''' </summary>
    Friend Sub Combo_Box_Load(ByVal cb As ComboBox, ByVal flag As Boolean)
        cb.Items.Clear()
        cb.Items.AddRange(Text_DropDownArray)
        cb.Text = Text_DropDownArray(0)
    End Sub

    ''' <summary>
    ''' Example: "ab   cd  e" gives "ab cd e".
    ''' </summary>
    Friend Function Single_Space(ByVal text As String) As String
        Do While InStr(text, "  ") > 0
            text = Replace(text, "  ", " ")
        Loop
        Return text
    End Function

    ''' <summary>
    ''' In All words mode text already holds the opening quote, as in "All words in ""abc".
    ''' </summary>
    Friend Sub Msg_NotFound(ByVal text As String, ByVal selected As Boolean, ByVal all_words As Boolean)
        Dim msg As String
        If all_words Then
            msg = text & """ not found"
        Else
            msg = """" & text & """ not found"
        End If
        If selected Then msg = msg & " in the Selected text"
        MsgBox(msg)
    End Sub

    ''' <summary>
    ''' Adds the lines of text that hold the term to Search_Result_array, with the file's header
    ''' at the index Search_Result_inx had on entry and a blank entry just before it. The term is
    ''' Text_DropDownArray(0), where both callers put it. mode "Find" always lists the lines;
    ''' "FileFind" lists them only with "List lines" (Str_Config(14)), otherwise only the header
    ''' is written and Search_Result_inx stays put. Search_cnt_total counts the lines found and
    ''' stops at Find_lines_max.
    ''' </summary>
    Friend Sub Find_All_Matches(ByVal text As String, ByVal file_name As String, ByVal mode As String)
        Dim search_item As String = Text_DropDownArray(0)
        Dim compare_method As CompareMethod = HighLight.Get_CompareMethod()
        Dim REoptions As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
        If Option_MatchCase Then REoptions = RegexOptions.Multiline

        Search_Text_Last_FindAll = search_item
        Search_All_CompareMethod = compare_method
        Search_All_REoptions = REoptions

        Dim list_lines As Boolean = (mode = "Find") OrElse CBool(Str_Config(14))

        ' Find All in the selected text gets only the selection; its line numbers are counted
        ' from the selection's first line, so that a click goes to the right editor line.
        Dim line_offset As Integer = 0
        If mode = "Find" AndAlso frmFind.cbSelectedText.Checked Then
            With frmPgmEditWindow.Current_rtb
                Dim sel_start As Integer = .SelectionStart
                If .SelectedText <> text Then sel_start = InStr(.Text, text) - 1
                If sel_start > 0 Then line_offset = .GetLineFromCharIndex(sel_start)
            End With
        End If

        Dim r As Regex = Nothing
        If Option_RegEx Then r = New Regex(search_item, REoptions)

        Dim header_inx As Integer = Search_Result_inx
        Dim lines() As String = Split(text, vbLf)
        Dim lines_found As Integer = 0
        Dim line_found As Boolean

        For i As Integer = 0 To UBound(lines)
            If Option_RegEx Then
                line_found = r.IsMatch(lines(i))
            ElseIf Option_AllWords Then
                line_found = True
                For Each word As String In All_Words_Array
                    If InStr(lines(i), word, compare_method) < 1 Then
                        line_found = False
                        Exit For
                    End If
                Next
            Else
                line_found = InStr(1, lines(i), search_item, compare_method) >= 1
            End If

            If line_found Then
                If Search_cnt_total = Find_lines_max Then Exit For
                Search_cnt_total += 1
                lines_found += 1
                If list_lines Then
                    Search_Result_inx += 1
                    Search_Result_array(Search_Result_inx) = " " & CStr(i + 1 + line_offset).PadLeft(6) & "  " & lines(i)
                End If
            End If
        Next i

        Search_Result_array(header_inx - 1) = ""
        Search_Result_array(header_inx) = FormatNumber2(lines_found) & " line" & s_null(lines_found) & " - " & file_name
    End Sub

    ''' <summary>
    ''' Find Next: selects the next occurrence of the last "Text to find" after the selection,
    ''' going on from the top when none follows. With no text yet it opens Find.
    ''' </summary>
    Friend Sub FindNext()
        Dim search_item As String = Text_DropDownArray(0)
        If search_item = "" Then
            frmFind.ShowDialog()
            Exit Sub
        End If

        On Error GoTo L0

        With frmPgmEditWindow.Current_rtb
            Dim start_pos As Integer = .SelectionStart + .SelectionLength
            Dim found_pos As Integer = -1
            Dim found_len As Integer = 0

            If Option_RegEx Then
                Dim REoptions As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
                If Option_MatchCase Then REoptions = RegexOptions.Multiline
                Dim r As New Regex(search_item, REoptions)
                Dim m As Match = r.Match(.Text, start_pos)
                If Not m.Success Then m = r.Match(.Text, 0)
                If m.Success Then
                    found_pos = m.Index
                    found_len = m.Length
                End If
            Else
                Dim p As Integer = InStr(start_pos + 1, .Text, search_item, HighLight.Get_CompareMethod())
                If p < 1 Then p = InStr(1, .Text, search_item, HighLight.Get_CompareMethod())
                If p >= 1 Then
                    found_pos = p - 1
                    found_len = Len(search_item)
                End If
            End If

            If found_pos < 0 Then
                Msg_NotFound(search_item, False, False)
                Exit Sub
            End If
            If found_len = 0 Then
                MsgBox(RE_empty_String_msg)
                Exit Sub
            End If

            .SelectionStart = found_pos
            .SelectionLength = found_len
            .ScrollToCaret()
        End With
        Exit Sub
L0:
        MsgBox("Find Next Error: " & Err.Description)
    End Sub

End Module
