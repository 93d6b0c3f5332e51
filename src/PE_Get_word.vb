''' <summary>
''' Reads a text line by line and a line word by word. Positions are 1-based, as for Mid and InStr.
''' </summary>
Module PE_Get_word

    ''' <summary>
    ''' Returns the line starting at start_pos with its line feed (the last line runs to the end of
    ''' the text), and sets next_pos to the start of the next line. Example: in "ab" &amp; vbLf
    ''' &amp; "cd", start_pos 1 gives "ab" &amp; vbLf and next_pos 4; start_pos 4 gives "cd" and
    ''' next_pos 6. A start past the end gives "" and next_pos = start_pos.
    ''' </summary>
    Friend Function Get_Next_Line_New(ByVal text As String, ByVal start_pos As Integer, ByRef next_pos As Integer) As String
        Dim line As String = ""
        If start_pos < 1 Then start_pos = 1
        If start_pos <= Len(text) Then
            Dim lf_pos As Integer = InStr(start_pos, text, vbLf)
            If lf_pos = 0 Then
                line = Mid(text, start_pos)
            Else
                line = Mid(text, start_pos, lf_pos - start_pos + 1)
            End If
        End If
        next_pos = start_pos + Len(line)
        Return line
    End Function

    ''' <summary>
    ''' From start, skips the characters of delims and returns the next run of other characters,
    ''' setting start one past it. Example: "foo bar" with start 4 gives "bar" and start 8.
    ''' Returns vbLf when no word is left. at_end is set when the word ends the line.
    ''' </summary>
    Friend Function Get_Next_Word_New(ByVal line As String, ByRef start As Integer, ByRef at_end As Boolean, ByVal delims As String) As String
        Dim pos As Integer = start
        If pos < 1 Then pos = 1
        Do While pos <= Len(line) AndAlso InStr(delims, Mid(line, pos, 1)) > 0
            pos += 1
        Loop
        If pos > Len(line) Then
            start = pos
            at_end = True
            Return vbLf
        End If
        Dim word_start As Integer = pos
        Do While pos <= Len(line) AndAlso InStr(delims, Mid(line, pos, 1)) = 0
            pos += 1
        Loop
        start = pos
        at_end = (pos > Len(line) OrElse Mid(line, pos, 1) = vbLf)
        Return Mid(line, word_start, pos - word_start)
    End Function

End Module
