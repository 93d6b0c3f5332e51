Module FileSubs

    ''' <summary>
    ''' Returns "True" for a text file, "False" for a binary file, or the error message when the
    ''' file cannot be read. A UTF-8 or UTF-16 byte order mark means text; otherwise a NUL byte means
    ''' binary. Only the first 1 MB is read, since the View menu calls this each time it opens. The
    ''' result is also stored for the selected tab: File_UTF (0 ANSI, 1 UTF-8, 2 UTF-16 LE, 3 UTF-16
    ''' BE, 4 binary) and File_Format (0 Windows, 1 Unix, 2 Mac, 3 Mixed, 4 binary), the indexes of
    ''' File_UTF_Str and File_Format_Str.
    ''' </summary>
    Friend Function File_is_ASCII(ByVal file_path As String) As String
        Dim buf() As Byte
        Dim cnt As Integer
        Dim truncated As Boolean
        Try
            Using fs As New FileStream(file_path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                ReDim buf(CInt(Math.Min(fs.Length, 1048576)) - 1)
                Do While cnt < buf.Length
                    Dim n As Integer = fs.Read(buf, cnt, buf.Length - cnt)
                    If n = 0 Then Exit Do
                    cnt += n
                Loop
                truncated = fs.Length > cnt
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try

        Dim utf As Integer = 0
        Dim bom_len As Integer = 0
        Dim enc As Encoding = Encoding.Default
        If cnt >= 3 AndAlso buf(0) = &HEF AndAlso buf(1) = &HBB AndAlso buf(2) = &HBF Then
            utf = 1 : bom_len = 3 : enc = Encoding.UTF8
        ElseIf cnt >= 2 AndAlso buf(0) = &HFF AndAlso buf(1) = &HFE Then
            utf = 2 : bom_len = 2 : enc = Encoding.Unicode
        ElseIf cnt >= 2 AndAlso buf(0) = &HFE AndAlso buf(1) = &HFF Then
            utf = 3 : bom_len = 2 : enc = Encoding.BigEndianUnicode
        ElseIf Array.IndexOf(buf, CByte(0), 0, cnt) >= 0 Then
            File_UTF(tab_num_sel) = 4
            File_Format(tab_num_sel) = 4
            Return "False"
        End If

        ' CR CR LF counts as CR LF, as load_file reads it. A CR that ends a cut-off read may be
        ' the first half of a CR LF, so it is not counted.
        Dim s As String = enc.GetString(buf, bom_len, cnt - bom_len)
        s = Replace(s, vbCr & vbCr & vbLf, vbCrLf)
        If truncated AndAlso s.EndsWith(vbCr) Then s = s.Substring(0, s.Length - 1)
        Dim num_crlf As Integer = (Len(s) - Len(Replace(s, vbCrLf, ""))) \ 2
        s = Replace(s, vbCrLf, "")
        Dim num_lf As Integer = Len(s) - Len(Replace(s, vbLf, ""))
        Dim num_cr As Integer = Len(s) - Len(Replace(s, vbCr, ""))

        Dim fmt As Integer = 0
        If (num_crlf > 0 AndAlso num_lf > 0) OrElse (num_crlf > 0 AndAlso num_cr > 0) OrElse (num_lf > 0 AndAlso num_cr > 0) Then
            fmt = 3
        ElseIf num_lf > 0 Then
            fmt = 1
        ElseIf num_cr > 0 Then
            fmt = 2
        End If
        File_UTF(tab_num_sel) = utf
        File_Format(tab_num_sel) = fmt
        Return "True"
    End Function

    ''' <summary>
    ''' True when the file has the ReadOnly attribute; False when it has not or does not exist.
    ''' </summary>
    Friend Function Rd_only(ByVal file_path As String) As Boolean
        If Not File.Exists(file_path) Then Return False
        Return (File.GetAttributes(file_path) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly
    End Function

    ''' <summary>
    ''' True when the file has the Hidden attribute; False when it has not or does not exist.
    ''' </summary>
    Friend Function File_Hidden(ByVal file_path As String) As Boolean
        If Not File.Exists(file_path) Then Return False
        Return (File.GetAttributes(file_path) And FileAttributes.Hidden) = FileAttributes.Hidden
    End Function

    ''' <summary>
    ''' Puts doc_name first in the ten slots Str_Config(first) to Str_Config(first + 9): 101 for
    ''' recent files, 161 for recent macros. An entry with the same name (case ignored) is taken
    ''' out, else the first empty slot is filled, else the oldest entry in the last slot drops off;
    ''' the entries before it move down one.
    ''' </summary>
    Friend Sub Add_Recent_Doc(ByVal doc_name As String, ByVal first As Integer)
        Dim free_slot As Integer = first + 9
        Dim i As Integer
        For i = first To first + 9
            If StrComp(Str_Config(i), doc_name, CompareMethod.Text) = 0 Then
                free_slot = i
                Exit For
            End If
        Next
        If i > first + 9 Then
            For i = first To first + 9
                If Str_Config(i) = "" Then
                    free_slot = i
                    Exit For
                End If
            Next
        End If
        For i = free_slot To first + 1 Step -1
            Str_Config(i) = Str_Config(i - 1)
        Next
        Str_Config(first) = doc_name
    End Sub

    ''' <summary>
    ''' Moves the non-empty entries of Str_Config(first) to Str_Config(first + 9) to the front,
    ''' keeping their order, and blanks the rest, so the menu numbers them without gaps.
    ''' </summary>
    Friend Sub Flush_Empty_Docs(ByVal first As Integer)
        Dim j As Integer = first
        For i As Integer = first To first + 9
            If Str_Config(i) <> "" Then
                Str_Config(j) = Str_Config(i)
                j += 1
            End If
        Next
        For i As Integer = j To first + 9
            Str_Config(i) = ""
        Next
    End Sub

End Module
