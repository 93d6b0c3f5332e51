Module LanguageRecordModule
    ' Language information types dimension 18 is built-in language info and others are .setting files
    Friend Lang_Info_Array() As LanguageRecord
    ''' <summary>
    ''' Delimiter set shared by every built-in language and by settings-file languages. HTML, XML
    ''' and settings files whose block comments are "&lt;!--" and "--&gt;" also add "&gt;".
    ''' </summary>
    Private std_delimeters As String = " ()""'.,:;#\{}[]" & ControlChars.Lf & ControlChars.Cr & ControlChars.Tab
    Friend delim_list_dbl_ck_prog As String = " ~`!@#$%^&*()-+=|\{}[]:;""'<,>.?/" & ControlChars.Lf & ControlChars.Cr & ControlChars.Tab
    Friend delim_list_dbl_ck_html As String = " ~`!@#$%^&*()+={[}]|\:;""'<,>.?/" & ControlChars.Lf & ControlChars.Cr & ControlChars.Tab
    ''' <summary>
    ''' One language's syntax rules. Index 0 of Lang_Info_Array is "none", 1 to Languages_Built_In
    ''' are built-in languages, and higher indexes come from .settings files.
    ''' </summary>
    Friend Structure LanguageRecord
        Dim Lname As String
        Dim Delim_list As String
        Dim Delim_first_char As String ' for Next Word/Prev word to start of code not leading comment
        ''' <summary>
        ''' Extensions are stored without dots, separated by spaces, with a leading and trailing
        ''' space so that a lookup for " c " cannot match inside " cc ".
        ''' </summary>
        Dim Extensions As String
        Dim EolComment1 As String
        Dim EolComment2 As String
        Dim BlockCommentStart As String
        Dim BlockCommentEnd As String
        Dim CaseSensitive As Boolean
        Dim StringDelimiter As String
        Dim Literal As String
    End Structure

    ''' <summary>
    ''' Also the boundary between built-in and settings-file entries, used by
    ''' GetLanguageInx_from_Lname and the ReDim calls below. ReDim to 18 gives 19 slots, 0 to 18.
    ''' </summary>
    Friend Languages_Built_In As Integer = 18 ' current value
    Friend Sub InitializeLanguage_Info_Array()
        ' Lang_Info_Array:    Name      delimeter_chars      first char      extensions                  EOLComm1  EOLComm2       BlockComm1  BlockComm2  case             Data
        ReDim Lang_Info_Array(Languages_Built_In)
        Dim inx As Integer = 0
        ' Omitted optional arguments fall back to empty strings and False, so "none" has no
        ' extensions, comments or string delimiter.
        is_Assign_LR(Lang_Info_Array(inx), "none", std_delimeters, "", "")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Ada", std_delimeters, "-", " ada a adb ads ", "--", , , , False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Batch", std_delimeters, , " bat cmd ", "Rem", , , , False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "C", std_delimeters, "/*", " c cc cpp c++ h hpp ", "//", , "/*", "*/", True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "C#", std_delimeters, "/*", " cs ", "//", , "/*", "*/", True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "CSS", std_delimeters, "/*", " css ", , , "/*", "*/", False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "HTML", std_delimeters & ">", "<-", " html htm shtml ", , , "<!--", "-->", False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Java", std_delimeters, "/*", " java jav ", "//", , "/*", "*/", True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "JavaScript", std_delimeters, "/*", " js jse ", "//", , "/*", "*/", True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Perl", std_delimeters, , " pl pm ", "#", , , , True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "PHP", std_delimeters, "/*", " php phtml php3 php4 php5 phps ", "//", "#", "/*", "*/", False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Python", std_delimeters, , " py pyw ", "#", , , , True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Ruby", std_delimeters, , " rb rbw rbx erb ", "#", , , , True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "SQL", std_delimeters, "/*", " sql ", "--", , "/*", "*/", False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "VB", std_delimeters, , " vb bas frm ", "'", "Rem", , , False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "VBScript", std_delimeters, , " vbs ", "'", "Rem", , , False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "Verilog", std_delimeters, "/*", " v vmd ", "//", , "/*", "*/", True, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "VHDL", std_delimeters, "-", " vhd vho ", "--", , , , False, Chr(34), "\")
        inx += 1
        is_Assign_LR(Lang_Info_Array(inx), "XML", std_delimeters & ">", "<-", " xml ", , , "<!--", "-->", True, Chr(34), "\")
        inx += 1
        ' check for any additional language.settings files and add them to Lang_Info_Array
        Dim SearchOption = FileIO.SearchOption.SearchTopLevelOnly
        ' After the built-ins, inx is Languages_Built_In + 1, so settings-file entries follow
        ' directly with no gap.
        Dim num_added As Integer = 0
        ' From here, any error jumps to the message box and leaves the sub. That includes a
        ' missing LangSet folder, an unreadable file, or a lines(6) that CBool cannot convert. The
        ' array keeps the size it had at that moment.
        On Error GoTo Exception_Add_lang_setting_files
        Dim col_lang_settings As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = _
                My.Computer.FileSystem.GetFiles(App_root & "\LangSet", SearchOption, "*.settings")
        Dim num_lang_settings As Integer = col_lang_settings.Count
        If num_lang_settings > 0 Then
            ' Grows by one slot per settings file up front. Slots for files that fail the
            ' line-count check are trimmed off after the loop.
            ReDim Preserve Lang_Info_Array(Languages_Built_In + num_lang_settings)
            Dim file_text, line_str As String
            Dim start_char, other_delims As String
            start_char = ""
            other_delims = ""
            For Each file_path As String In col_lang_settings
                file_text = My.Computer.FileSystem.ReadAllText(file_path, System.Text.Encoding.Default)
                Dim lines() As String = Split(file_text, ControlChars.CrLf)
                ' A file is used only if it splits into exactly seven CrLf-separated lines:
                ' lines(1) extensions, lines(2) and lines(3) block comment start and end, lines(4)
                ' and lines(5) end-of-line comments, lines(6) case sensitivity. lines(0) is not
                ' read.
                If UBound(lines) = 6 Then
                    line_str = System.IO.Path.GetFileName(file_path)
                    line_str = Microsoft.VisualBasic.Left(line_str, Len(line_str) - 9) ' trim ".settings"
                    '   default first delimeter for Next Word/ Prev Word  (BlockCommentStart, BlockCommentEnd, EolComment1, EolComment2, Literal, e.g. '
                    start_char = ""
                    Dim test_char As String = ""
                    If lines(2) <> "" And lines(3) <> "" Then
                        test_char = Left(lines(2), 1)
                        If Not Is_AtoZ(test_char) AndAlso InStr(std_delimeters, test_char) = 0 Then start_char = Left(lines(2), 1)
                        test_char = Left(lines(3), 1)
                        If Not Is_AtoZ(test_char) AndAlso InStr(std_delimeters, test_char) = 0 Then start_char = start_char & Left(lines(3), 1) ' try block comments first
                    End If
                    ' With no usable block comment characters, the first character of lines(4),
                    ' which is stored as EolComment1, is tried instead: "--" gives "-", as for Ada
                    ' and VHDL.
                    If start_char = "" AndAlso lines(4) <> "" Then
                        test_char = Left(lines(4), 1)
                        If Not Is_AtoZ(test_char) AndAlso InStr(std_delimeters, test_char) = 0 Then start_char = Left(lines(4), 1) ' then try literal
                    End If
                    other_delims = std_delimeters
                    If lines(2) = "<!--" AndAlso lines(3) = "-->" Then other_delims = other_delims & Chr(62) ' and Chr(62) = ">"
                    ' The slot index inx + num_added counts only accepted files, so skipped files
                    ' leave no gaps. StringDelimiter and Literal are always the double quote and
                    ' backslash, as for the built-ins.
                    is_Assign_LR(Lang_Info_Array(inx + num_added), line_str, other_delims, start_char, lines(1), lines(4), lines(5), lines(2), lines(3), CBool(lines(6)), Chr(34), "\")
                    num_added += 1
                End If
            Next
            If num_added < num_lang_settings Then ReDim Preserve Lang_Info_Array(Languages_Built_In + num_added)
        End If
        Exit Sub
Exception_Add_lang_setting_files:
        MsgBox("LanguageRecord GetFiles error: " & Err.Description)
    End Sub
    Private Function Is_AtoZ(ByVal char_in As String) As Boolean
        ' Lowercasing first maps "A" to "Z" and "a" to "z" onto 97 to 122. Only the first
        ' character is tested, and callers here always pass a non-empty one-character string.
        Dim char_num As Integer = Asc(LCase(char_in))
        Return char_num >= 97 And char_num <= 122
    End Function
    ''' <summary>
    ''' Fills every field of A in one call. Because A is ByRef, the array element passed in is
    ''' changed itself.
    ''' </summary>
    Private Sub is_Assign_LR(ByRef A As LanguageRecord, _
                             Optional ByVal Lname As String = "", _
                             Optional ByVal Delim_list As String = "", _
                             Optional ByVal Delim_first_char As String = "", _
                             Optional ByVal Extensions As String = "", _
                             Optional ByVal EolComment1 As String = "", _
                             Optional ByVal EolComment2 As String = "", _
                             Optional ByVal BlockCommentStart As String = "", _
                             Optional ByVal BlockCommentEnd As String = "", _
                             Optional ByVal CaseSensitive As Boolean = False, _
                             Optional ByVal StringDelimiter As String = "", _
                             Optional ByVal Literal As String = "")
        A.Lname = Lname
        A.Delim_list = Delim_list
        A.Delim_first_char = Delim_first_char
        A.Extensions = Extensions
        A.EolComment1 = EolComment1
        A.EolComment2 = EolComment2
        A.BlockCommentStart = BlockCommentStart
        A.BlockCommentEnd = BlockCommentEnd
        A.CaseSensitive = CaseSensitive
        A.StringDelimiter = StringDelimiter
        A.Literal = Literal
    End Sub

    Friend Function GetLanguageInx_from_ext(ByVal extn As String) As Integer
        ' Searches from the highest index down, so a settings-file language that claims an
        ' extension wins over a built-in one. extn carries its leading dot, which Mid(extn, 2)
        ' strips: ".h" looks for " h " and finds C unless a later entry also lists it.
        For i As Integer = UBound(Lang_Info_Array) To 1 Step -1
            If InStr(Lang_Info_Array(i).Extensions, " " & Mid(extn, 2) & " ") >= 1 Then Return i
        Next
        Return 0 ' no match
    End Function

    Friend Function GetLanguageInx_from_Lname(ByVal Lname As String, ByVal Language_Built_in As Boolean) As Integer
        ' for built-in or .setting files
        If Language_Built_in Then
            For i As Integer = 1 To Languages_Built_In
                ' Names compare trimmed and case-insensitively, so " vb" matches "VB". Only the
                ' chosen half of the array is searched, so a settings file named like a built-in
                ' language is found only with Language_Built_in False.
                If StrComp(Trim(Lang_Info_Array(i).Lname), Trim(Lname), CompareMethod.Text) = 0 Then Return i
            Next
        Else
            For i As Integer = Languages_Built_In + 1 To UBound(Lang_Info_Array)
                If StrComp(Trim(Lang_Info_Array(i).Lname), Trim(Lname), CompareMethod.Text) = 0 Then Return i
            Next
        End If
        Return 0 ' no match
    End Function

    Friend Function GetExt_with_KeyWord_file(ByVal extn As String) As String
        ' returns Extensions with KeyWord file or empty String
        Dim kywd_file_path As String = KeyWordsPath & "\KeyWords" & extn
        Dim kywd_ext_str As String = ""
        ' A keyword file named after the exact extension, such as KeyWords.cpp, takes priority.
        If System.IO.File.Exists(kywd_file_path) Then Return extn  ' extn has kywds file
        Dim ext, extrec As String
        Dim inx As Integer
        For i As Integer = UBound(Lang_Info_Array) To 1 Step -1
            extrec = Lang_Info_Array(i).Extensions
            inx = InStr(extrec, " " & Mid(extn, 2) & " ")
            If inx >= 1 Then   ' found extn in extrec
                ' Otherwise the first extension listed for the language is tried. For ".cpp", the
                ' C record " c cc cpp c++ h hpp " gives "c", so KeyWords.c is checked and ".c"
                ' returned. If that file is missing, lower-indexed languages listing the same
                ' extension are tried next.
                Dim c() As String = Split(Trim(extrec))
                ext = c(0)
                kywd_file_path = KeyWordsPath & "\KeyWords." & ext
                If System.IO.File.Exists(kywd_file_path) Then
                    kywd_ext_str = ext
                    Return "." & kywd_ext_str
                End If
            End If
        Next
        Return ""
    End Function

End Module
