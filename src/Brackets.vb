''' <summary>
''' Finds and selects the partner of a bracket or comment delimiter at the caret. Valid_Bracket_Item
''' checks which entry of bracket_pairs starts exactly at the caret, Get_Matching_Bracket_posn
''' counts nested openers and closers forwards or backwards to find the partner, and MatchBrackets
''' turns the result into a selection. Positions passed between them are 1-based, as used by Mid and
''' InStr, while the text box uses 0-based offsets.
''' </summary>
Module Brackets

    ''' <summary>
    ''' Openers sit at even indexes and their closers at the next odd index; the multi-character
    ''' delimiters come first, so at "&lt;!--" the comment opener wins over a plain "&lt;".
    ''' </summary>
    Friend bracket_pairs() As String = New String() {"<!--", "-->", "/*", "*/", _
                                                    "(", ")", "{", "}", "[", "]", "<", ">"}

    Private find_dirn_forward As Boolean

    ''' <summary>
    ''' Sets string_to_find to the partner and return_posn to the partner's 1-based start;
    ''' return_posn equals first_char_posn when no partner is found.
    ''' </summary>
    Friend Sub Get_Matching_Bracket_posn(ByVal first_char_posn As Integer, _
                                         ByVal string_to_match As String, _
                                         ByRef string_to_find As String, _
                                         ByRef return_posn As Integer)

        Dim i As Integer
        ' Limit on open nesting depth: once unmatched items outnumber partners by more than 50,
        ' the search gives up.
        Dim Max_Num_Chars As Integer = 50
        With frmPgmEditWindow

            ' The item at the caret counts as the first one, so a match is found when the partner
            ' count catches up.
            Dim num_begin As Integer = 1
            Dim num_end As Integer = 0

            For i = 0 To UBound(bracket_pairs)
                If string_to_match = bracket_pairs(i) Then
                    ' An odd index is a closer, so the search runs backwards for its opener; an
                    ' even index runs forwards for its closer.
                    If i Mod 2 <> 0 Then
                        string_to_find = bracket_pairs(i - 1)
                        find_dirn_forward = False
                    Else
                        string_to_find = bracket_pairs(i + 1)
                        find_dirn_forward = True
                    End If
                End If
            Next

            Dim char_posn As Integer

            If find_dirn_forward Then
                char_posn = first_char_posn + 1
            Else
                char_posn = first_char_posn - 1
            End If

            Dim posn_1, posn_2 As Integer
            ' The text is read once: reading it from the box on each step makes a long search slow.
            Dim rtb_text As String = .Current_rtb.Text

            Do

                If find_dirn_forward Then
                    posn_1 = InStr(char_posn, rtb_text, string_to_match)
                    posn_2 = InStr(char_posn, rtb_text, string_to_find)
                    ' The nearer of the next same-kind item and the next partner is counted.
                    ' Example: in "(a(b)c)" from the "(" at 1, the steps find "(" at 3, ")" at 5
                    ' and ")" at 7, where the counts reach 2 and 2, giving 7.
                    If posn_1 >= 1 And posn_2 >= 1 Then
                        If posn_1 < posn_2 Then
                            num_begin = num_begin + 1
                            char_posn = posn_1 + 1
                        Else
                            num_end = num_end + 1
                            char_posn = posn_2 + 1
                        End If
                    ElseIf posn_1 >= 1 Then
                        num_begin = num_begin + 1
                        char_posn = posn_1 + 1
                    ElseIf posn_2 >= 1 Then
                        num_end = num_end + 1
                        char_posn = posn_2 + 1
                    Else
                        return_posn = first_char_posn
                        Exit Do
                    End If
                    If num_begin = num_end Then
                        ' char_posn is one past the found partner, so subtracting 1 gives its
                        ' start.
                        return_posn = char_posn - 1
                        Exit Do
                    ElseIf num_begin - num_end > Max_Num_Chars Then
                        return_posn = first_char_posn
                        Exit Do
                    End If
                ElseIf char_posn < 1 Then
                    return_posn = first_char_posn
                    Exit Do
                Else
                    ' InStrRev with char_posn as its start only finds items that begin at or
                    ' before that position.
                    posn_1 = InStrRev(rtb_text, string_to_match, char_posn)
                    posn_2 = InStrRev(rtb_text, string_to_find, char_posn)
                    If posn_1 >= 1 And posn_2 >= 1 Then
                        If posn_1 > posn_2 Then
                            num_begin = num_begin + 1
                            char_posn = posn_1 - 1
                        Else
                            num_end = num_end + 1
                            char_posn = posn_2 - 1
                        End If
                    ElseIf posn_1 >= 1 Then
                        num_begin = num_begin + 1
                        char_posn = posn_1 - 1
                    ElseIf posn_2 >= 1 Then
                        num_end = num_end + 1
                        char_posn = posn_2 - 1
                    Else
                        return_posn = first_char_posn
                        Exit Do
                    End If
                    If num_begin = num_end Then
                        ' char_posn is one before the found opener, so adding 1 gives its start.
                        return_posn = char_posn + 1
                        Exit Do
                    ElseIf num_begin - num_end > Max_Num_Chars Then
                        return_posn = first_char_posn
                        Exit Do
                    End If
                End If

            Loop

        End With

    End Sub

    Friend Sub MatchBrackets()
        With frmPgmEditWindow

            ' Converts the 0-based caret offset to the 1-based position used by Mid and InStr.
            Dim first_char_posn As Integer = .Current_rtb.SelectionStart + 1
            Dim first_char As String = Mid(.Current_rtb.Text, first_char_posn, 1)
            ' At the very end of the text there is no character under the caret.
            If first_char = "" Then
                Exit Sub
            End If

            Dim string_to_match As String = ""
            Dim string_to_find As String = ""

            Dim return_posn As Integer = 1

            If Valid_Bracket_Item(first_char_posn, string_to_match) Then
                Get_Matching_Bracket_posn(first_char_posn, string_to_match, string_to_find, return_posn)
                ' Forward match: the selection keeps its start and runs to the end of the closer.
                ' Example: "(a(b)c)" with the caret before the first "(" gives 6 + 1 = 7
                ' characters.
                If return_posn > first_char_posn Then
                    'select characters from first_char to string_to_find'
                    .Current_rtb.SelectionLength = (return_posn - first_char_posn) + Len(string_to_find)
                ElseIf return_posn < first_char_posn Then
                    'select characters from string_to_match to first_char'
                    .Current_rtb.SelectionStart = return_posn - 1
                    ' Backward match: return_posn - 1 converts back to a 0-based start, and the
                    ' length runs through the closer at the caret.
                    .Current_rtb.SelectionLength = (first_char_posn - return_posn) + Len(string_to_match)
                Else
                    ' No partner found: only the character under the caret is selected.
                    .Current_rtb.SelectionLength = 1
                End If
            End If

        End With
    End Sub

    Friend Function Valid_Bracket_Item(ByVal first_char_posn As Integer, ByRef string_to_match As String) As Boolean
        ' Quick reject: a caret character that cannot begin any entry of bracket_pairs ends the
        ' check before the list is scanned.
        Dim legal_start_chars As String = "-/*(){}[]<>"
        Dim string_is_within_legal_char_distance As Integer
        With frmPgmEditWindow

            Valid_Bracket_Item = False

            Dim first_char As String = Mid(.Current_rtb.Text, .Current_rtb.SelectionStart + 1, 1)
            If InStr(legal_start_chars, first_char) < 1 Then
                Exit Function
            End If
            Dim bracket_string As String = ""
            Dim n, i As Integer
            For i = 0 To UBound(bracket_pairs)
                bracket_string = bracket_pairs(i)
                n = Len(bracket_string)
                string_is_within_legal_char_distance = InStr(Mid$(.Current_rtb.Text, first_char_posn, n), bracket_string)
                If string_is_within_legal_char_distance >= 1 Then
                    string_to_match = bracket_string
                    Valid_Bracket_Item = True
                    Exit Function
                End If
            Next

        End With
    End Function
End Module
