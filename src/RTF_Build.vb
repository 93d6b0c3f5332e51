Option Strict On
Option Explicit On

''' <summary>
''' Builds the RTF that shows a tab's text coloured per language: keywords from the
''' KeyWords.&lt;ext&gt; file, comments and strings per Lang_Info_Array(CL_inx), and the search
''' highlight (code 5) while Highlight is active.
''' </summary>
Module RTF_Build
    ''' <summary>
    ''' True when the current tab's extension has a keyword file: the text is then written through
    ''' Process_Color / Text_to_RTF, otherwise as plain or mono-highlighted text.
    ''' </summary>
    Friend Add_Color_to_Rtf As Boolean = False
    ''' <summary>
    ''' Index of the current tab's language in Lang_Info_Array; 0 is "none".
    ''' </summary>
    Friend CL_inx As Integer = 0
    Friend Current_Language_Name As String = "none"
    ''' <summary>
    ''' Compared with "HTML" to choose the double-click delimiters; same value as
    ''' Current_Language_Name.
    ''' </summary>
    Friend Current_Language_Type_per_Extension As String = "none"
    ''' <summary>
    ''' The open start of an RTF document (font, colour table, tab stops, font size), ending with a
    ''' space. Callers append a body and RTF_end.
    ''' </summary>
    Friend RTF_header As String = ""
    ''' <summary>
    ''' Closes a whole document. RichEdit takes a final \par as the end of the document; Mono's
    ''' RichTextBox makes it one more line feed, so there the document just closes.
    ''' </summary>
    Friend ReadOnly RTF_end As String = If(Type.GetType("Mono.Runtime") Is Nothing, "\par" & vbCrLf & "}", "}")
    ''' <summary>
    ''' RTF_header plus a body, left open; written by Generate_Minimal_RTF and Text_to_RTF.
    ''' </summary>
    Friend RTF_string As String = ""
    ''' <summary>
    ''' RTF_color(prev * 10 + curr) holds the control words emitted where the colour code changes
    ''' from prev to curr: 0 plain, 1 keyword, 2 comment, 3 string, 5 search highlight. An empty
    ''' entry emits nothing.
    ''' </summary>
    Friend RTF_color(99) As String

    ' {\colortbl ;keyword;comment;string;highlight;} built by Initialize_RTF_colors
    Private RTF_color_table As String = ""
    ' keywords of the current language, compared with its case sensitivity
    Private KeyWord_Set As New HashSet(Of String)

    ''' <summary>
    ''' Reads the colour settings (Str_Config 35-37 keyword, comment and string colour as ARGB
    ''' text, "0" = not coloured; 39 the search highlight colour), fills RTF_color and rebuilds
    ''' RTF_header. Runs once at Load, after SS_Main: colour changes apply at restart.
    ''' </summary>
    Friend Sub Initialize_RTF_colors()
        Dim set_str(9) As String
        set_str(0) = "\cf0\highlight0 "
        Dim table As New StringBuilder("{\colortbl ;")
        For code As Integer = 1 To 3
            Dim cfg As String = Str_Config(34 + code)
            If CBool(cfg) Then
                set_str(code) = "\cf" & CStr(code) & "\highlight0 "
            Else
                set_str(code) = set_str(0) ' kind switched off
            End If
            table.Append(RTF_Color_Entry(Color.FromArgb(CInt(cfg))))
        Next
        table.Append(RTF_Color_Entry(Color.FromArgb(CInt(Str_Config(39))))).Append("}")
        RTF_color_table = table.ToString
        ' Mono's RichTextBox draws no back colour (it drops \highlight): there a hit takes the
        ' highlight colour as its text colour.
        set_str(5) = If(Type.GetType("Mono.Runtime") Is Nothing, "\cf0", "\cf4") & "\highlight4 "
        For prev As Integer = 0 To 9
            For curr As Integer = 0 To 9
                If prev = curr Then RTF_color(prev * 10 + curr) = "" Else RTF_color(prev * 10 + curr) = set_str(curr)
            Next
        Next
        Assign_RTF_header(Font_Name_SessionFixed, Font_Size_SessionFixed)
    End Sub

    Private Function RTF_Color_Entry(ByVal c As Color) As String
        Return "\red" & CStr(c.R) & "\green" & CStr(c.G) & "\blue" & CStr(c.B) & ";"
    End Function

    ''' <summary>
    ''' font_size is in half-points (the \fs value). Tab stops are set every TabSize character
    ''' cells, as column edit counts them; RichEdit keeps 32 stops. The program is not DPI aware,
    ''' so Windows gives it 96 DPI: 15 twips per pixel.
    ''' </summary>
    Friend Sub Assign_RTF_header(ByVal font_name As String, ByVal font_size As Integer)
        Dim tab_twips As Integer = TabSize * Font_Width_SessionFixed * 15
        Dim tab_stops As New StringBuilder
        For k As Integer = 1 To 32
            tab_stops.Append("\tx" & CStr(k * tab_twips))
        Next
        RTF_header = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fmodern\fprq1\fcharset0 " & _
            font_name & ";}}" & vbCrLf & RTF_color_table & vbCrLf & _
            "\viewkind4\uc1\pard" & tab_stops.ToString & "\f0\fs" & CStr(font_size) & " "
    End Sub

    ''' <summary>
    ''' Sets CL_inx, the language names and Add_Color_to_Rtf for file_name's extension and loads its
    ''' keyword file. No extension, or a hex view, gives "none" without colour.
    ''' </summary>
    Friend Sub Set_Language_and_Color(ByVal file_name As String)
        Dim ext As String = LCase(Path.GetExtension(file_name))
        If ext = "" OrElse Hex_View_rtb(tab_num_sel) Then
            Current_Language_Name = "none"
            Current_Language_Type_per_Extension = "none"
            CL_inx = 0
            Add_Color_to_Rtf = False
            Exit Sub
        End If
        CL_inx = GetLanguageInx_from_ext(ext)
        Current_Language_Name = Lang_Info_Array(CL_inx).Lname
        Current_Language_Type_per_Extension = Current_Language_Name
        Dim kw As String = GetExt_with_KeyWord_file(ext)
        Add_Color_to_Rtf = (kw <> "")
        If Add_Color_to_Rtf Then
            Dim words() As String = File.ReadAllText(KeyWordsPath & "\KeyWords" & kw, Encoding.Default).Split( _
                New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If Lang_Info_Array(CL_inx).CaseSensitive Then
                KeyWord_Set = New HashSet(Of String)(words, StringComparer.Ordinal)
            Else
                KeyWord_Set = New HashSet(Of String)(words, StringComparer.OrdinalIgnoreCase)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns text safe for an RTF body: \ { } escaped, tab as \tab, characters above 127 as \uN?.
    ''' Line feeds stay; callers turn them into \par.
    ''' </summary>
    Friend Function Add_Escape_chars(ByVal text As String) As String
        Dim sb As New StringBuilder(Len(text) + 16)
        For Each ch As Char In text
            Append_Escaped(sb, ch)
        Next
        Return sb.ToString
    End Function

    Private Sub Append_Escaped(ByVal sb As StringBuilder, ByVal ch As Char)
        Select Case ch
            Case "\"c, "{"c, "}"c
                sb.Append("\"c).Append(ch)
            Case ControlChars.Tab
                sb.Append("\tab ")
            Case Else
                Dim code As Integer = AscW(ch)
                If code > 127 Then
                    If code > 32767 Then code -= 65536 ' \u takes a signed 16-bit number
                    sb.Append("\u").Append(code).Append("?"c)
                Else
                    sb.Append(ch)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' RTF_string = RTF_header plus text with no colour.
    ''' </summary>
    Friend Sub Generate_Minimal_RTF(ByVal text As String)
        RTF_string = RTF_header & Replace(Add_Escape_chars(text), vbLf, "\par" & vbCrLf)
    End Sub

    ''' <summary>
    ''' RTF_string = RTF_header plus text from the 1-based character start on, coloured, with the
    ''' search highlight while Highlight runs or is active on this tab. The body ends plain, so
    ''' text typed after a fragment stays plain.
    ''' </summary>
    Friend Sub Text_to_RTF(ByVal text As String, ByVal start As Integer)
        Dim codes() As Integer = Syntax_Codes(text)
        If (Highlight_InProcess Or Highlight_Active(tab_num_sel)) And Not Highlight_Reset_InProcess Then
            Add_HL_code_to_Array(codes, text)
        End If
        Dim sb As New StringBuilder(RTF_header, Math.Max(2000, Len(text) * 2))
        Dim prev As Integer = 0
        For i As Integer = start To Len(text)
            sb.Append(RTF_color(prev * 10 + codes(i)))
            prev = codes(i)
            If text(i - 1) = ControlChars.Lf Then
                sb.Append("\par" & vbCrLf)
            Else
                Append_Escaped(sb, text(i - 1))
            End If
        Next
        sb.Append(RTF_color(prev * 10))
        RTF_string = sb.ToString
    End Sub

    ''' <summary>
    ''' 1-based colour codes of text: 2 block and end-of-line comments, 3 strings, 1 words of the
    ''' keyword set between Delim_list characters, 0 the rest.
    ''' </summary>
    Private Function Syntax_Codes(ByVal text As String) As Integer()
        Dim n As Integer = Len(text)
        Dim codes(n) As Integer
        Dim lang As LanguageRecord = Lang_Info_Array(CL_inx)
        Dim cmp As StringComparison = StringComparison.OrdinalIgnoreCase
        If lang.CaseSensitive Then cmp = StringComparison.Ordinal
        Dim tag_delims As Boolean = lang.Delim_list.IndexOf(">"c) >= 0
        Dim p As Integer = 0 ' 0-based position in text
        Do While p < n
            Dim last As Integer ' 0-based last character of the comment, string or word at p
            Dim code As Integer = 2
            Dim comment_len As Integer = Comment_At(text, p, lang, cmp)
            If comment_len > 0 Then  ' block comment, up to its end
                Dim e As Integer = text.IndexOf(lang.BlockCommentEnd, p + comment_len, cmp)
                If e < 0 Then last = n - 1 Else last = e + Len(lang.BlockCommentEnd) - 1
            ElseIf comment_len < 0 Then  ' end-of-line comment, up to the LF
                Dim e As Integer = text.IndexOf(ControlChars.Lf, p)
                If e < 0 Then last = n - 1 Else last = e - 1
            ElseIf lang.StringDelimiter <> "" AndAlso text(p) = lang.StringDelimiter(0) Then
                code = 3
                last = p + 1
                Do While last < n AndAlso text(last) <> lang.StringDelimiter(0) AndAlso text(last) <> ControlChars.Lf
                    If lang.Literal <> "" AndAlso text(last) = lang.Literal(0) Then last += 1
                    last += 1
                Loop
                If last >= n Then
                    last = n - 1
                ElseIf text(last) = ControlChars.Lf Then
                    last -= 1
                End If
            ElseIf lang.Delim_list.IndexOf(text(p)) >= 0 Then
                p += 1
                Continue Do
            Else  ' a word ends at a delimiter or where a comment starts
                Dim e As Integer = p + 1
                Do While e < n AndAlso lang.Delim_list.IndexOf(text(e)) < 0 AndAlso Comment_At(text, e, lang, cmp) = 0
                    ' where ">" is a delimiter (HTML, XML) a tag such as "</b" starts a new word
                    If text(e) = "<"c AndAlso tag_delims Then Exit Do
                    e += 1
                Loop
                last = e - 1
                code = 0
                If KeyWord_Set.Contains(text.Substring(p, e - p)) Then code = 1
            End If
            For k As Integer = p To last
                codes(k + 1) = code
            Next
            p = last + 1
        Loop
        Return codes
    End Function

    ''' <summary>
    ''' Length of the block comment start at p, minus the length of an end-of-line comment marker
    ''' at p, or 0.
    ''' </summary>
    Private Function Comment_At(ByVal text As String, ByVal p As Integer, ByVal lang As LanguageRecord, ByVal cmp As StringComparison) As Integer
        Dim marker As String = lang.BlockCommentStart
        If marker <> "" AndAlso String.Compare(text, p, marker, 0, marker.Length, cmp) = 0 Then Return marker.Length
        Dim eol_len As Integer = Eol_Marker_Len(text, p, lang.EolComment1, lang, cmp)
        If eol_len = 0 Then eol_len = Eol_Marker_Len(text, p, lang.EolComment2, lang, cmp)
        Return -eol_len
    End Function

    ' Alphabetic markers such as "Rem" count only as a whole word.
    Private Function Eol_Marker_Len(ByVal text As String, ByVal p As Integer, ByVal marker As String, ByVal lang As LanguageRecord, ByVal cmp As StringComparison) As Integer
        If marker = "" OrElse String.Compare(text, p, marker, 0, marker.Length, cmp) <> 0 Then Return 0
        If Not Char.IsLetter(marker(0)) Then Return marker.Length
        Dim after As Integer = p + marker.Length
        If (p = 0 OrElse lang.Delim_list.IndexOf(text(p - 1)) >= 0) AndAlso _
           (after >= text.Length OrElse lang.Delim_list.IndexOf(text(after)) >= 0) Then Return marker.Length
        Return 0
    End Function

    ''' <summary>
    ''' Colours the lines shown in Current_rtb in place, so a large file shows coloured before the
    ''' whole text is converted. Each line goes in on its own, without its line feed: Mono's
    ''' RichTextBox misplaces the lines of a fragment that holds line breaks.
    ''' </summary>
    Friend Sub Update_Visible_Text_Color()
        With frmPgmEditWindow
            Dim rtb As RichTextBox = .Current_rtb
            Dim first_line As Integer = rtb.GetLineFromCharIndex(rtb.GetCharIndexFromPosition(New Point(0, 0)))
            Dim last_line As Integer = rtb.GetLineFromCharIndex(rtb.GetCharIndexFromPosition(New Point(0, rtb.ClientSize.Height - 1)))
            .TextChanged_Inhibit = True
            For line As Integer = first_line To last_line
                Dim line_start As Integer = rtb.GetFirstCharIndexFromLine(line)
                Dim line_end As Integer = rtb.GetFirstCharIndexFromLine(line + 1) - 1
                If line_end < 0 Then line_end = rtb.TextLength
                If line_end > line_start Then
                    rtb.Select(line_start, line_end - line_start)
                    Text_to_RTF(rtb.SelectedText, 1)
                    rtb.SelectedRtf = RTF_string & "}"
                End If
            Next
            .TextChanged_Inhibit = False
            rtb.Update()
        End With
    End Sub

End Module
