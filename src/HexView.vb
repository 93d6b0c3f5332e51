Module HexView
    Dim hex_chars As String = "123456789ABCDEF"
    ''' <summary>
    ''' Returns the 1-based position of hex_char in hex_chars, which equals its hex value: "A" gives
    ''' 10 and "F" gives 15. "0" gives 0, and so does any character not in the list, including
    ''' lowercase letters under the binary compare.
    ''' </summary>
    Friend Function Hex2Dec(ByVal hex_char As String) As Integer
        Return InStr(hex_chars, hex_char, CompareMethod.Binary)
    End Function

    Friend Function Load_Hex(ByVal file_path As String) As String
        Dim hex As String = "" ' tempory hex string
        Dim hex_line As New System.Text.StringBuilder("", 2000)
        Dim char_line As New System.Text.StringBuilder("", 100)
        Dim file_bytes() As Byte
        Dim i As Integer
        file_bytes = My.Computer.FileSystem.ReadAllBytes(file_path)
        Dim bytes_per_line As Integer = 32
        Dim num_Groups_per_Line As Integer = 4
        ' Byte 0 is written before the loop so the loop can put a separator in front of every
        ' later byte. At indexes 32, 64 and so on, that separator is the end of the previous row
        ' instead.
        hex = Dec2Hex(file_bytes(0))
        hex_line.Append(hex)
        char_line.Append(HexView_Char_Names_0_255(file_bytes(0)))
        ' At 32 bytes per row, 320,000 bytes make 10,000 rows.
        Dim preview_max As Integer = 320000 ' 10,000 lines
        Dim hex_max As Integer = UBound(file_bytes)
        If Str_Config(23) Then ' limit preview size to 320,000 Bytes
            If UBound(file_bytes) > preview_max - 1 Then hex_max = preview_max - 1
        End If
        ' display hex_max or less bytes
        For i = 1 To hex_max
            ' When i is a multiple of 32, the previous 32 bytes are complete, so their character
            ' column is appended and the row ends. Multiples of 8 get a double space between the
            ' four groups.
            If i Mod bytes_per_line = 0 Then   ' end of line
                hex_line.Append("  " + char_line.ToString + ControlChars.Lf)
                char_line.Remove(0, char_line.Length) ' prepare for next line
            ElseIf i Mod 8 = 0 Then
                hex_line.Append("  ")
            Else
                hex_line.Append(" ")
            End If
            hex = Dec2Hex(file_bytes(i))
            hex_line.Append(hex)
            char_line.Append(HexView_Char_Names_0_255(file_bytes(i)))
        Next
        If char_line.ToString <> "" Then ' partial hex view line remains
            Dim char_line_len As Integer = Len(char_line.ToString)
            Dim num_groups_partial As Integer = (char_line_len - 1) \ 8
            ' Pads a short last row so its character column lines up with full rows, at three
            ' columns per missing byte plus the missing group gaps. Example with 5 bytes left:
            ' (32-5)*3 + (4-0-1) + 2 = 86 spaces.
            Dim num_pad_chars As Integer = ((bytes_per_line - char_line_len) * 3) + (num_Groups_per_Line - num_groups_partial - 1) + 2
            hex_line.Append(Space(num_pad_chars) + char_line.ToString)
        End If
        hex_line.Append(ControlChars.Lf)
        If Str_Config(23) Then ' limit preview size to 320,000 Bytes
            If UBound(file_bytes) > preview_max - 1 Then
                hex_line.Append(ControlChars.Lf + "Tools/Options/Preview Mode: Limit to 10,000 lines" + ControlChars.Lf)
            End If
        End If
        Return hex_line.ToString
    End Function

End Module
