''' <summary>
''' Number formats, the character tables of the hex view and Insert Character, the version check,
''' the Tidy report reader, and the help and web pages opened with the system's opener.
''' </summary>
Module SubCommon

    Friend Const PE_Version As String = "5.1.2"
    Private Const Web_Site As String = "https://www.editor-home.example"
    Private Const Web_Updates As String = "https://www.editor-updates.example"
    Private Const Web_RE_Reference As String = "https://learn.microsoft.com/dotnet/standard/base-types/regular-expression-language-quick-reference"

    ''' <summary>
    ''' Example: 1234 gives "1,234".
    ''' </summary>
    Friend Function FormatNumber2(ByVal n As Long) As String
        Return FormatNumber(n, 0)
    End Function

    ''' <summary>
    ''' The plural ending: "" for 1, "s" otherwise, as in " time" &amp; s_null(n).
    ''' </summary>
    Friend Function s_null(ByVal n As Long) As String
        If n = 1 Then Return ""
        Return "s"
    End Function

    ''' <summary>
    ''' Two upper-case hex digits, as the hex view lays them out and Hex2Dec reads them. Example:
    ''' 10 gives "0A".
    ''' </summary>
    Friend Function Dec2Hex(ByVal n As Integer) As String
        Return Right("0" & Hex(n), 2)
    End Function

    ''' <summary>
    ''' Status bar and Insert Character names of codes 0 to 127. 38 is "&amp;&amp;", which a label
    ''' shows as one ampersand.
    ''' </summary>
    Friend Char_Names_0_127() As String = Build_Char_Names_0_127()

    ''' <summary>
    ''' The hex view's character column: one character per byte, "." for control codes.
    ''' </summary>
    Friend HexView_Char_Names_0_255() As String = Build_HexView_Char_Names_0_255()

    ''' <summary>
    ''' Column of the first hex digit of byte k (0 to 31) in a hex view line: three columns per
    ''' byte and one more after every eight. Example: byte 8 starts at column 26.
    ''' </summary>
    Friend HexView_HexStart_Col() As Integer = Build_HexView_HexStart_Col()

    ''' <summary>
    ''' The code last selected in Insert Character.
    ''' </summary>
    Friend Last_InsertChar As Integer = 32

    Private Function Build_Char_Names_0_127() As String()
        Dim names(127) As String
        Dim control_names() As String = Split("NUL SOH STX ETX EOT ENQ ACK BEL BS HT LF VT FF CR SO SI " & _
                                              "DLE DC1 DC2 DC3 DC4 NAK SYN ETB CAN EM SUB ESC FS GS RS US", " ")
        For i As Integer = 0 To 127
            If i < 32 Then
                names(i) = control_names(i)
            ElseIf i = 32 Then
                names(i) = "SP"
            ElseIf i = 38 Then
                names(i) = "&&"
            ElseIf i = 127 Then
                names(i) = "DEL"
            Else
                names(i) = ChrW(i)
            End If
        Next
        Return names
    End Function

    Private Function Build_HexView_Char_Names_0_255() As String()
        Dim names(255) As String
        For i As Integer = 0 To 255
            If i < 32 OrElse (i >= 127 AndAlso i < 160) Then
                names(i) = "."
            Else
                names(i) = ChrW(i)
            End If
        Next
        Return names
    End Function

    Private Function Build_HexView_HexStart_Col() As Integer()
        Dim cols(31) As Integer
        For k As Integer = 0 To 31
            cols(k) = 1 + 3 * k + k \ 8
        Next
        Return cols
    End Function

    ''' <summary>
    ''' Whether the update site offers a newer version. Nothing is checked when the session skips
    ''' it (-s or a file on the command line) or Options turn the check off; offline the ping to
    ''' the update site fails, and so does the check.
    ''' </summary>
    Friend Function New_Version_Available() As Boolean
        If Skip_Version_Check OrElse Not CBool(Str_Config(72)) Then Return False
        If Not frmPgmEditWindow.Ping_OK() Then Return False
        Try
            Using client As New Net.WebClient()
                Dim latest As String = Trim(client.DownloadString(Web_Updates & "/version.txt"))
                Return New Version(latest) > New Version(PE_Version)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the lines of a report file to arr(cnt + 1), arr(cnt + 2) ..., leaving cnt on the
    ''' last line written. The last two entries of arr are left for the caller.
    ''' </summary>
    Friend Sub ReadFile(ByVal file_path As String, ByRef cnt As Integer, ByVal arr() As String)
        For Each line As String In File.ReadAllLines(file_path)
            If cnt + 1 > UBound(arr) - 2 Then Exit For
            cnt += 1
            arr(cnt) = line
        Next
    End Sub

    ''' <summary>
    ''' Hands a file or web address to the system's opener (browser).
    ''' </summary>
    Friend Sub Open_with_System(ByVal target As String)
        Try
            Process.Start(New ProcessStartInfo(target) With {.UseShellExecute = True})
        Catch ex As Exception
            ' Mono hands neither files nor web addresses to the desktop's opener: call it directly.
            Try
                Process.Start("xdg-open", """" & target & """")
            Catch
                MsgBox("Cannot open """ & target & """" & vbCrLf & ex.Message)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Opens a help page: from the Help folder beside the program, or from the web site when
    ''' Options choose web help (Str_Config(71) = "1").
    ''' </summary>
    Friend Sub Open_Help(ByVal help_file As String)
        If Str_Config(71) = "1" Then
            Open_with_System(Web_Site & "/help/" & help_file)
            Exit Sub
        End If
        Dim help_path As String = Path.Combine(App_root, "Help", help_file)
        If Not File.Exists(help_path) Then
            MsgBox("Help file """ & help_path & """ not found")
            Exit Sub
        End If
        Open_with_System(help_path)
    End Sub

    Friend Sub Open_FindReplace_Help()
        Open_Help("Help_FindReplace.html")
    End Sub

    Friend Sub Open_RE_Special_Chars_Help()
        Open_Help("Help_RE_Special_Chars.html")
    End Sub

    Friend Sub Open_Bookmark_Help()
        Open_Help("Help_Bookmarks.html")
    End Sub

    Friend Sub Open_SpellCheck_Help()
        Open_Help("Help_SpellCheck.html")
    End Sub

    Friend Sub Open_Options_Help()
        Open_Help("Help_Options.html")
    End Sub

    Friend Sub Open_Sort_Help()
        Open_Help("Help_Sort.html")
    End Sub

    Friend Sub Open_Tidy_Help()
        Open_Help("Help_Tidy.html")
    End Sub

    Friend Sub Open_Macros_Help()
        Open_Help("Help_Macros.html")
    End Sub

    Friend Sub Open_CustomizeShortcuts_Help()
        Open_Help("Help_Shortcuts.html")
    End Sub

    Friend Sub Open_Credits()
        Open_Help("Credits.html")
    End Sub

    ''' <summary>
    ''' The .NET regular expression language reference.
    ''' </summary>
    Friend Sub Open_RE_Help()
        Open_with_System(Web_RE_Reference)
    End Sub

    Friend Sub Open_Web_Home()
        Open_with_System(Web_Site & "/")
    End Sub

    Friend Sub Open_Web_Download()
        Open_with_System(Web_Site & "/download.html")
    End Sub

    Friend Sub Tech_support()
        Open_with_System(Web_Site & "/support.html")
    End Sub

    ''' <summary>
    ''' Shows codes 0 to 127 and 128 to 255 side by side (decimal, hex, character) in a new tab.
    ''' </summary>
    Friend Sub Open_ASCII_Table()
        Dim table As New System.Text.StringBuilder("", 8000)
        table.Append("Dec Hex Char      Dec Hex Char" & vbLf)
        For i As Integer = 0 To 127
            table.Append(CStr(i).PadLeft(3) & "  " & Dec2Hex(i) & "  " & Replace(Char_Names_0_127(i), "&&", "&").PadRight(8))
            table.Append(CStr(i + 128).PadLeft(3) & "  " & Dec2Hex(i + 128) & "  " & HexView_Char_Names_0_255(i + 128) & vbLf)
        Next
        With frmPgmEditWindow
            .Create_New()
            .TextChanged_Inhibit = True
            .Current_rtb.Text = table.ToString
            .TextChanged_Inhibit = False
        End With
    End Sub

End Module
