' Runs a find-and-replace across many files. The first Find click checks the inputs, collects the
' matching file paths into one newline-joined list, and opens the first file that holds a match in
' an editor tab. Each later Find or Replace click selects the next occurrence and moves on to the
' next matching file when the current one runs out. Replace hands the current selection to the
' editor's text-change handling and then searches on from just past the inserted text. The clicks
' share file_list, file_count, dir_inx, search_sel_start and the last regex match. A zero
' find_click_count means the next Find rebuilds everything, and init_counts restores that state
' after any failure.
Option Strict On
Option Explicit On

Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Collections.ObjectModel

Friend Class frmFileReplace

    ''' <summary>
    ''' Taken from HighLight.Get_CompareMethod when the file list is built, and used by every InStr
    ''' in the plain-text path, both in the open tab and in files not yet loaded.
    ''' </summary>
    Private compare_method As CompareMethod
    ''' <summary>
    ''' Always includes Multiline, and adds IgnoreCase unless Match case is set; fixed when the file
    ''' list is built.
    ''' </summary>
    Private REoptions As RegexOptions
    ''' <summary>
    ''' Rebuilt from search_item on each regex step; m keeps the last match, whose Success decides
    ''' whether STEP 2 loads another file and whose Index places the selection.
    ''' </summary>
    Private r As Regex
    Private m As Match

    ''' <summary>
    ''' Captured from txtSearch on every Find click; the controls are disabled once a session
    ''' starts, so it stays the same until a failure re-enables them.
    ''' </summary>
    Dim search_item As String = ""
    ''' <summary>
    ''' 1-based position in the current editor text where the next search begins; reset to 1
    ''' whenever a new file is loaded, and passed to Regex.Match as search_sel_start - 1 because
    ''' Match counts from 0.
    ''' </summary>
    Dim search_sel_start As Integer = 1
    ''' <summary>
    ''' Zero means the next Find click must validate the inputs and build the file list; any other
    ''' value sends the click straight to the next occurrence.
    ''' </summary>
    Dim find_click_count As Integer = 0

    ''' <summary>
    ''' Holds the GetFiles result for one filter entry at a time and is overwritten for each entry.
    ''' </summary>
    Private dir_collection As ReadOnlyCollection(Of String)
    ''' <summary>
    ''' 0-based index into the split file_list of the file last loaded; -1 before the first load,
    ''' because Load_Next_Active_File increments before it reads.
    ''' </summary>
    Private dir_inx As Integer = 0
    ''' <summary>
    ''' Every found path joined by vbLf, with the trailing vbLf removed, so Split on vbLf gives
    ''' exactly file_count paths.
    ''' </summary>
    Private file_list As String = ""
    Private file_count As Integer
    ''' <summary>
    ''' Counts Replace clicks for the status bar; init_counts does not reset it, so it keeps growing
    ''' for as long as this form instance lives.
    ''' </summary>
    Private replace_cnt_total As Integer = 0

    ''' <summary>
    ''' Restores the dialog position and fills each combo box from its history array, with entry 0
    ''' as the current text. It then sets the checkboxes from Str_Config entries 15 to 17. Replace
    ''' stays disabled until a Find has selected something.
    ''' </summary>
    Private Sub frmFileReplace_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Top = Search_Common.SearchDialogTop
        Left = Search_Common.SearchDialogLeft

        Search_Common.Combo_Box_Load(txtSearch, False)
        txtReplace.Items.AddRange(Search_Common.Replace_DropDownArray)
        txtReplace.Text = Search_Common.Replace_DropDownArray(0)
        txtFileFilter.Items.AddRange(Search_Common.File_DropDownArray)
        txtFileFilter.Text = Search_Common.File_DropDownArray(0)
        txtPath.Items.AddRange(Search_Common.Path_DropDownArray)
        txtPath.Text = Search_Common.Path_DropDownArray(0)

        'Set checkboxes to last Find/Replace state
        cbMatchCase.Checked = CBool(SubMain.Str_Config(15))
        ' Setting Checked to a value that differs from the current one raises the CheckedChanged
        ' handlers below, which also copy the state into Search_Common.
        cbRegEx.Checked = CBool(SubMain.Str_Config(16))
        cbSubDirs.Checked = CBool(SubMain.Str_Config(17))

        ButtonReplace.Enabled = False
        frmPgmEditWindow.StatusBar_Count.Text = ""
    End Sub

    ''' <summary>
    ''' Saves only the search text into its history here; the replace, filter and folder histories
    ''' are updated only on the first successful Find.
    ''' </summary>
    Private Sub frmFileReplace_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Skips empty text and text that is already at the head of the history, so closing twice
        ' with the same text adds no duplicate.
        If txtSearch.Text <> Search_Common.Text_DropDownArray(0) And txtSearch.Text <> "" Then
            Search_Common.Array_Add(txtSearch.Text, Search_Common.Text_DropDownArray)
        End If

        Search_Common.SearchDialogTop = Top
        Search_Common.SearchDialogLeft = Left

        Dispose()
    End Sub

    Private Sub frmFileReplace_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        SubCommon.Open_FindReplace_Help()
    End Sub

    Private Sub frmFileReplace_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            SubCommon.Open_FindReplace_Help()
        End If
    End Sub

    Private Sub cbMatchCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMatchCase.CheckedChanged
        Search_Common.Option_MatchCase = cbMatchCase.Checked
        SubMain.Str_Config(15) = CStr(cbMatchCase.Checked)
    End Sub

    ''' <summary>
    ''' Besides mirroring the checkbox, this clears the whole-words option in both Search_Common and
    ''' Str_Config(18) whenever regex mode is switched on.
    ''' </summary>
    Private Sub cbRegEx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRegEx.CheckedChanged
        Search_Common.Option_RegEx = cbRegEx.Checked
        SubMain.Str_Config(16) = CStr(cbRegEx.Checked)
        'if RegEx CHECKED, uncheck Match_Words, both cannot co-exist
        If cbRegEx.Checked Then
            Search_Common.Option_AllWords = False
            SubMain.Str_Config(18) = "False"
        End If
    End Sub

    Private Sub cbSubDirs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSubDirs.CheckedChanged
        SubMain.Str_Config(17) = CStr(cbSubDirs.Checked)
    End Sub

    ''' <summary>
    ''' Returns to the set-up state so that the next Find click validates again and rebuilds the
    ''' list; file_list itself is left alone because set-up rebuilds it.
    ''' </summary>
    Private Sub init_counts()
        find_click_count = 0
        file_count = 0
    End Sub

    ''' <summary>
    ''' Set-up runs only while find_click_count is 0. Every click that gets past set-up then calls
    ''' FileReplace_Find_Next_Occurrence("find") to select the next hit. Each failed check shows a
    ''' message, focuses the offending box and calls init_counts.
    ''' </summary>
    Private Sub ButtonFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFind.Click
        Dim file_filter_ary() As String
        Dim exclude_txt_ary() As String
        Dim exclude_msg As String
        Dim file_filter As String = Trim(txtFileFilter.Text)
        Dim file_path As String = Trim(txtPath.Text)

        search_item = txtSearch.Text  'text to search for

        If find_click_count = 0 Then 'first time
            Dim msg As String = frmFileFind.RegEx_ErrorCheck(search_item)
            If msg <> "" Then
                MsgBox("Regular Expression Error: " & msg)
                txtSearch.Focus()
                init_counts()
                Exit Sub
            End If

            'Check for valid search_item, etc...
            If search_item = "" Then
                MsgBox("""Text to find"" is empty, please enter text")
                txtSearch.Focus()
                init_counts()
                Exit Sub
            End If
            Dim option_substr_text As Boolean = False

            'Scan file_filter for exclude-text items [if any]
            ' A drive colon, as in the full paths the file dialog writes, is not an exclude separator.
            If InStr(Replace(Replace(file_filter, ":\", ""), ":/", ""), ":") >= 1 AndAlso InStr(file_filter, " : ") < 1 Then
                exclude_msg = "File filter "":"" characters must be surrounded by spaces and followed by exclude-text items"
                MsgBox(exclude_msg)
                Exit Sub
            End If
            'Get file filter and exclude-text list
            If InStr(file_filter, " : ") >= 1 Then
                option_substr_text = True
                ' Element 0 is the file filter and the rest are exclude texts; "*.vb | *.txt : obj
                ' : test" gives the filter "*.vb | *.txt" and the excludes "obj" and "test".
                exclude_txt_ary = Split(file_filter, " : ")
                'Extract  file_filter from file_filter and exclude-text list
                file_filter = Trim(exclude_txt_ary(0))
            Else
                ' Gives the array a single empty element so it is never Nothing; the exclude loop
                ' is skipped anyway because option_substr_text stays False.
                ReDim exclude_txt_ary(0)
            End If
            'Strip out leading and trailing vertical bars
            If Strings.Left(file_filter, 1) = "|" Then file_filter = Mid(file_filter, 2)
            ' Together with the "||" replacement below, "|*.vb||*.txt|" becomes "*.vb|*.txt"
            ' before the split.
            If Strings.Right(file_filter, 1) = "|" Then file_filter = Mid(file_filter, 1, Len(file_filter) - 1)
            'Strip out multiple vertical bars
            file_filter = Replace(file_filter, "||", "|")
            'Split file_filter list into file_filter_ary array
            file_filter_ary = Split(file_filter, "|")
            'Check for valid file_filter
            If file_filter_ary(0) = "" Then
                MsgBox("""File filter"" is empty, please enter a filter, such as: * or *.* or *.cpp")
                txtFileFilter.Focus()
                init_counts()
                Exit Sub
            End If

            If file_path = "" Then
                MsgBox("""Folder"" is empty, please enter a path name")
                txtPath.Focus()
                init_counts()
                Exit Sub
            End If

            ' The folder must exist even when every filter entry carries its own full path.
            If Not My.Computer.FileSystem.DirectoryExists(file_path) Then
                MsgBox("Folder """ & file_path & """ does not exist")
                txtPath.Focus()
                init_counts()
                Exit Sub
            End If

            'Set search_option = subdirectories
            Dim search_option As FileIO.SearchOption
            ' Reads the stored setting rather than the checkbox; cbSubDirs_CheckedChanged keeps
            ' the two equal.
            If CBool(SubMain.Str_Config(17)) Then       ' cbSubDirs.Checked 
                search_option = Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories
            Else
                search_option = Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly
            End If

' From here to the end of the Sub, any runtime error, such as GetFiles failing on a bad pattern or
' a denied folder, jumps to GetFilesError, which resets the counts.
On Error GoTo GetFilesError
            Dim stb As New StringBuilder("", 2000)

            'Loop file_filter list and get file names, use dir_collection to hold results
            Dim inx_str_ary As Integer
            For inx_str_ary = 0 To UBound(file_filter_ary)
                ' An entry containing a folder path is searched in its own folder, ignoring
                ' txtPath. btnFileDialog writes full paths for files outside txtPath.
                ' Full paths written by the file dialog use "/" under Mono, and keep the spaces of " | ".
                Dim filter_item As String = Trim(file_filter_ary(inx_str_ary))
                ' "C:\other\x.vb" is split into the folder "C:\other" and the pattern "x.vb"; the
                ' subfolder option still applies to that folder.
                If InStr(filter_item, "\") >= 1 OrElse InStr(filter_item, "/") >= 1 Then
                    Dim search_dir_path As String = System.IO.Path.GetDirectoryName(filter_item)
                    Dim search_filename As String = System.IO.Path.GetFileName(filter_item)
                    dir_collection = My.Computer.FileSystem.GetFiles(search_dir_path, search_option, search_filename)
                Else
                    dir_collection = My.Computer.FileSystem.GetFiles(file_path, search_option, Trim(file_filter_ary(inx_str_ary)))
                End If

                For Each foundFile As String In dir_collection

                    'Remove files containing exclude-text
                    If option_substr_text Then
                        Dim skip_this_foundfile As Boolean = False

                        'Check if text in any of the exclude-text items is in foundFile
                        For inxExT = 1 To UBound(exclude_txt_ary)
                            ' The test is a case-insensitive substring match on the whole path, so
                            ' the exclude "obj" drops both "C:\p\obj\a.vb" and "C:\p\object.vb";
                            ' blank exclude items are ignored.
                            If Trim(exclude_txt_ary(inxExT)) <> "" AndAlso InStr(foundFile, Trim(exclude_txt_ary(inxExT)), CompareMethod.Text) >= 1 Then
                                skip_this_foundfile = True
                                Exit For
                            End If
                        Next
                        'Skip this file, if exclude text item exists
                        If skip_this_foundfile Then GoTo SkipFileName
                    End If

                    '"Join" file names into a single string, separated by a newline
                    file_count += 1
                    stb.Append(foundFile & vbLf)
SkipFileName:
                Next

                'Check if number of files exceed warning threshold
                If file_count > Search_Common.Search_file_Warning_Count Then
                    Dim total_files As String = SubCommon.FormatNumber2(file_count)
                    Dim result = MsgBox(" " & total_files & " files will be scanned" & vbNewLine & " Continue?", _
                                   MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "CAUTION")
                    If result = MsgBoxResult.Yes Then
                    ElseIf result = MsgBoxResult.No Then
                        txtFileFilter.Focus()
                        init_counts()
                        Exit Sub
                    Else
                        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Exit Sub
                    End If
                End If

            Next

            If file_count = 0 Then
                MsgBox("No """ & txtFileFilter.Text & """ files found")
                txtFileFilter.Focus()
                init_counts()
                Exit Sub
            End If
            ' Only reached when file_count is at least 1, so the list has at least one path and
            ' dropping its last character removes only the final vbLf.
            file_list = stb.ToString

            'Drop last vbLf
            file_list = Strings.Left(file_list, Len(file_list) - 1)  'Drop last vbLf "\n"

            ' The inputs stay disabled for the rest of the session, which keeps the search text,
            ' filter and options fixed while the files are stepped through.
            DisableControls()
            DisableButtons()

            ' Lets the disabled state paint before the possibly slow file scan.
            My.Application.DoEvents()


            compare_method = HighLight.Get_CompareMethod()

            REoptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
            If Search_Common.Option_MatchCase Then
                REoptions = RegexOptions.Multiline
            End If
            ' The first Load_Next_Active_File call therefore starts at index 0.
            dir_inx = -1 'set to not-loaded condition value

            ' "not_loaded" means no listed file matched, and "empty_string" means the regex's
            ' first match in a file had zero length. In both cases the session is torn down and
            ' the inputs are re-enabled. Any other result goes on to select the first hit.
            Dim ld_next_result As String = Load_Next_Active_File()
            If ld_next_result = "not_loaded" Then
                If file_count = 1 Then
                    ' With one file, file_list is just that path, so GetFileName gives its name.
                    MsgBox("File """ & System.IO.Path.GetFileName(file_list) & """ does not contain """ & search_item & """")
                Else
                    MsgBox("None of the " & file_count & " files scanned contain """ & search_item & """")
                End If
                EnableControls()
                EnableButtons()
                ' Set after EnableButtons because nothing is selected yet that could be replaced.
                ButtonReplace.Enabled = False
                My.Application.DoEvents()
                txtSearch.Focus()
                init_counts()
                Exit Sub
            ElseIf ld_next_result = "empty_string" Then
                MsgBox(HighLight.RE_empty_String_msg)
                EnableControls()
                EnableButtons()
                ButtonReplace.Enabled = False
                My.Application.DoEvents()
                txtSearch.Focus()
                init_counts()
                Exit Sub
            End If
        End If

        ' Once this is non-zero, later clicks skip set-up and go straight to the next occurrence.
        find_click_count += 1

        'Add to Drop_Down_Array
        If find_click_count = 1 Then
            If search_item <> Search_Common.Text_DropDownArray(0) Then
                Search_Common.Array_Add(search_item, Search_Common.Text_DropDownArray)
            End If
            If txtReplace.Text <> Search_Common.Replace_DropDownArray(0) Then
                Search_Common.Array_Add(txtReplace.Text, Search_Common.Replace_DropDownArray)
            End If
            If txtFileFilter.Text <> Search_Common.File_DropDownArray(0) Then
                Search_Common.Array_Add(txtFileFilter.Text, Search_Common.File_DropDownArray)
            End If
            If txtPath.Text <> Search_Common.Path_DropDownArray(0) Then
                Search_Common.Array_Add(txtPath.Text, Search_Common.Path_DropDownArray)
            End If
        End If

        ' Disables the buttons while a step runs so that a second click cannot start before it
        ' finishes; EnableButtons afterwards also turns Replace on.
        DisableButtons()
        FileReplace_Find_Next_Occurrence("find")
        EnableButtons()
        Exit Sub

GetFilesError:
        MsgBox("FileReplace GetFiles error: " & Err.Description)
        init_counts()
    End Sub

    '************Find & Replace within the active file*********
    Private Sub FileReplace_Find_Next_Occurrence(ByVal f_r As String)
        Dim current_frmPgmEditWindow As frmPgmEditWindow = frmPgmEditWindow
        Dim sel_start As Integer
On Error GoTo FindError
        If Search_Common.Option_RegEx Then
            If f_r = "replace" Then
                'Set .SelStart (+1 for CR)
                search_sel_start = (current_frmPgmEditWindow.Current_rtb.SelectionStart + 1) _
                    + Len(Search_Common.RE_Replace_str)  'new length
            End If

            Dim possible_replace As Boolean = False

            ' A start beyond the text cannot match, so this file is treated as exhausted and STEP
            ' 2 loads the next one.
            If search_sel_start <= current_frmPgmEditWindow.Current_rtb.TextLength Then
                possible_replace = True
            End If

            'STEP 1.
            If possible_replace = True Then
                'Get m.index and m.length of next find for later use
                r = New System.Text.RegularExpressions.Regex(search_item, REoptions)
                m = r.Match(current_frmPgmEditWindow.Current_rtb.Text, search_sel_start - 1)

                Search_Common.RE_Match_str = m.ToString

                'Get replacement text
                Dim replace_text As String = txtReplace.Text
                If replace_text <> "" Then
                    ' The two typed characters \n in the replacement become a line feed, and only
                    ' in regex mode.
                    replace_text = Replace(replace_text, "\n", vbLf)
                End If

                'Create new string on first "replace" if needed...
                Search_Common.RE_Replace_str = r.Replace(Search_Common.RE_Match_str, replace_text)
            End If

            'STEP 2.
            If possible_replace = False OrElse Not m.Success Then
                'Load next active file
                Dim ld_next_result As String = Load_Next_Active_File()
                If ld_next_result = "not_loaded" Then
                    MsgBox("No more occurrences of """ & search_item & """")
                    ' Setting DialogResult to OK ends the session once the list is exhausted.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Exit Sub
                ElseIf ld_next_result = "empty_string" Then
                    MsgBox(HighLight.RE_empty_String_msg)
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
                'Look for m.index and m.length of match for later use
                r = New System.Text.RegularExpressions.Regex(search_item, REoptions)
                ' The newly loaded file is searched from its start, since Load_Next_Active_File
                ' has just found a match in its text.
                m = r.Match(current_frmPgmEditWindow.Current_rtb.Text, 0)
                'STEP 2 is nearly identical to STEP 1

                Search_Common.RE_Match_str = m.ToString

                'Get replacement text
                Dim replace_text As String = txtReplace.Text
                If replace_text <> "" Then
                    replace_text = Replace(replace_text, "\n", vbLf)
                End If

                'Create new string on FIRST "replace" if needed
                Search_Common.RE_Replace_str = r.Replace(Search_Common.RE_Match_str, replace_text)
            End If


            'STEP 3. add .SelStart (NO +1 for CR) - STEP 1 & 2
            If m.Success Then

                current_frmPgmEditWindow.Current_rtb.SelectionStart = m.Index
                current_frmPgmEditWindow.Current_rtb.SelectionLength = Len(Search_Common.RE_Match_str)
                ' A match at 0-based 5 gives 7, which is 0-based 6, so the next search starts one
                ' character past the start of this match.
                search_sel_start = (CInt(m.Index) + 2)
            End If
        Else  'Not RE
            If f_r = "replace" Then
                'Get start of next find
                search_sel_start = (current_frmPgmEditWindow.Current_rtb.SelectionStart + 1) + Len(txtReplace.Text)  ' length of new text
            End If

            ' InStr is 1-based and returns 0 when the text is not found; search_item is matched
            ' literally.
            sel_start = InStr(search_sel_start, current_frmPgmEditWindow.Current_rtb.Text, search_item, compare_method)

            'set var used by status bar operations
            Search_Common.RE_Match_str = txtSearch.Text
            Search_Common.RE_Replace_str = txtReplace.Text

            If sel_start < 1 Then
                'Load next active file
                Dim ld_next_result As String = Load_Next_Active_File()
                If ld_next_result = "not_loaded" Then
                    MsgBox("No more occurrences of """ & search_item & """")
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
                'STEP 2 is nearly identical to STEP 1
                sel_start = InStr(1, current_frmPgmEditWindow.Current_rtb.Text, search_item, compare_method)
            End If

            If sel_start >= 1 Then
                ' Converts the 1-based InStr result to the 0-based SelectionStart; a result of 8
                ' selects from 7 and continues the next search at 9.
                current_frmPgmEditWindow.Current_rtb.SelectionStart = sel_start - 1  'setstart (- 1 base index)
                current_frmPgmEditWindow.Current_rtb.SelectionLength = Len(search_item)  'length of search_item
                search_sel_start = sel_start + 1 'new start
            End If
        End If

        current_frmPgmEditWindow = Nothing
        Exit Sub

' Covers errors such as an invalid pattern when the Regex is built; the message is shown and the
' selection is left unchanged.
FindError:
        MsgBox("FileReplace ""Replace with"" Error: " & Err.Description)
    End Sub

    ''' <summary>
    ''' Advances dir_inx through file_list until it finds a file whose text holds a match. It then
    ''' brings that file's tab forward, or creates the tab, resets search_sel_start to 1 and returns
    ''' "loaded". It returns "not_loaded" at the end of the list and "empty_string" when the regex's
    ''' first match is zero-length. It returns "getfiles_error" after any other error. dir_inx stays
    ''' on the loaded file, so the next call resumes after it.
    ''' </summary>
    Private Function Load_Next_Active_File() As String
        Dim sbslash_pos As Integer
        ' The list is split again on every call; it does not change during a session.
        Dim sbFile_list_array() As String = Split(file_list, vbLf)
On Error GoTo LoadFileError

        While True
            ' With file_count 3, dir_inx moves from -1 to 0, 1 and 2; at 2 the test 3 < 3 fails
            ' and the list is finished.
            If dir_inx + 1 < file_count Then
                dir_inx += 1
            Else
                Return "not_loaded"
            End If

            Dim SearchPath As String = sbFile_list_array(dir_inx)
            Dim sbtext As String
            ' A file already open in a tab is searched as the editor holds it, unsaved edits
            ' included; any other file is read from disk.
            If frmPgmEditWindow.Tag_Loaded(frmPgmEditWindow.Get_RtbTab_Number(SearchPath)) = "loaded" Then
                sbtext = frmPgmEdit_RTB.RTB_Array(frmPgmEditWindow.Get_RtbTab_Number(SearchPath)).Text
            Else
                ' A file that cannot be read is reported and skipped, and the search goes on.
                On Error Resume Next
                sbtext = ""
                ' Because Resume Next is in effect, a failed read leaves sbtext empty, and the
                ' file is then skipped by the empty-text test below.
                sbtext = My.Computer.FileSystem.ReadAllText(SearchPath, System.Text.Encoding.Default)
                If Err.Number <> 0 Then MsgBox("LoadFile error: " & Err.Description)
                On Error GoTo LoadFileError
                'strip CR characters from file text string
                If sbtext <> "" Then
                    sbtext = Replace(sbtext, vbCr, "")
                End If
            End If

            sbslash_pos = 0

            ' Empty and unreadable files are passed over and the loop continues.
            If Not sbtext = "" Then
                If Search_Common.Option_RegEx Then
                    If System.Text.RegularExpressions.Regex.IsMatch(sbtext, search_item, REoptions) Then
                        Dim r As New System.Text.RegularExpressions.Regex(search_item, REoptions)
                        Dim m As System.Text.RegularExpressions.Match = r.Match(sbtext, 0)
                        ' A pattern such as "a*" matches an empty string at position 0 in a file
                        ' starting with "b", which ends the whole search with "empty_string" even
                        ' if later files hold real matches.
                        If CStr(m.ToString) = "" Then
                            Return "empty_string"
                        ElseIf CStr(m.ToString) <> "" Then
                            sbslash_pos = 1
                        End If
                    End If
                Else  'Not RE
                    ' sbslash_pos only serves as a found flag; the regex branch sets it to 1.
                    sbslash_pos = InStr(1, sbtext, search_item, compare_method)
                End If
                If sbslash_pos >= 1 Then
                    Dim current_frmPgmEditWindow As frmPgmEditWindow = frmPgmEditWindow
                    ' A file already in a tab only has that tab moved or selected; otherwise a new
                    ' tab is created from the path and selected, tab_num_UB being the newest tab's
                    ' number.
                    If current_frmPgmEditWindow.TabFileName_Exists(SearchPath) Then
                        'Get RTB index from RTB file name
                        Dim r_inx As Integer = current_frmPgmEditWindow.Get_RtbTab_Number(SearchPath)
                        current_frmPgmEditWindow.Move_Tab_and_Select_if_Needed(r_inx, False)
                    Else
                        'Create new TabPage if needed
                        frmPgmEdit_RTB.Create_Tab(SearchPath)
                        'De-select current frmPgmEditWindow rtb and tab
                        current_frmPgmEditWindow.DeSelect_Current_RTB()
                        'Load/Select rtb and tab created above
                        current_frmPgmEditWindow.Select_Next_RTB(frmPgmEdit_RTB.tab_num_UB, False, "0 0 0 0")
                    End If
                    ' Lets the tab switch finish before the caller reads Current_rtb.
                    My.Application.DoEvents()
                    current_frmPgmEditWindow = Nothing
                    search_sel_start = 1
                    Return "loaded"
                End If
            End If
        End While
Exit Function
LoadFileError:
        ' The message is shown and a distinct result string is returned to the caller.
        MsgBox("LoadFile error: " & Err.Description)
        Return "getfiles_error"
    End Function

    ''' <summary>
    ''' Counts the replacement and shows the running total in the status bar. It records where the
    ''' selection starts, then lets RTBox_TextChanged process the Replace_text action on the current
    ''' selection. Finally it searches on from just past the inserted text.
    ''' </summary>
    Private Sub ButtonReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplace.Click
        replace_cnt_total += 1

        frmPgmEditWindow.StatusBar_Count.Text = "Replaced """ & search_item & """ " & SubCommon.FormatNumber2(replace_cnt_total) _
            & " time" & SubCommon.s_null(replace_cnt_total)

        ' Recorded before Process_ActionName, which changes the text and the selection.
        RTBox_TextChanged.Sel_Start_init_Replace = frmPgmEditWindow.Current_rtb.SelectionStart
        PgmEdit_Globals_h.ActionName = PgmEdit_Globals_h.Action.Replace_text
        RTBox_TextChanged.Process_ActionName()

        DisableButtons()
        FileReplace_Find_Next_Occurrence("replace")
        EnableButtons()
    End Sub

    ''' <summary>
    ''' Copies the files picked in the dialog into the filter box, joined by " | ". Files directly
    ''' in txtPath are written as bare names and all others as full paths. With txtPath "C:\src",
    ''' picking C:\src\a.vb and C:\lib\b.vb gives "a.vb | C:\lib\b.vb", whose second entry
    ''' ButtonFind then searches in C:\lib.
    ''' </summary>
    Private Sub btnFileDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileDialog.Click
        Dim file_path As String = Trim(txtPath.Text)

        If My.Computer.FileSystem.DirectoryExists(file_path) Then
            OpenFileDialog1.InitialDirectory = file_path
        Else
            MsgBox("Folder """ & file_path & """ does not exist")
            Exit Sub
        End If

        OpenFileDialog1.FileName = ""
        Dim result As System.Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog
        If result = (System.Windows.Forms.DialogResult.Cancel) Then Exit Sub

        'Copy selected files to the filter text box
        Dim OpenFiles() As String = OpenFileDialog1.FileNames
        Dim filter As String = ""
        Dim inx As Integer
        Dim this_fname As String = ""
        Dim save_fname As String = ""
        For inx = 0 To UBound(OpenFiles)
            this_fname = System.IO.Path.GetDirectoryName(OpenFiles(inx))
            ' This is an exact string comparison, so a txtPath ending in a backslash, for example,
            ' turns every pick into a full path.
            If this_fname = Trim(txtPath.Text) Then
                save_fname = System.IO.Path.GetFileName(OpenFiles(inx))
            Else
                save_fname = OpenFiles(inx)
            End If
            If inx <> UBound(OpenFiles) Then
                filter += save_fname & " | "
            Else
                filter += save_fname
            End If
        Next
        txtFileFilter.Text = filter
    End Sub

    Private Sub btnFolderDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderDialog.Click
        If My.Computer.FileSystem.DirectoryExists(Trim(txtPath.Text)) Then
            FolderBrowserDialog1.SelectedPath = Trim(txtPath.Text)
        End If
        ' The dialog result is not tested; the box takes whatever non-empty SelectedPath the
        ' dialog holds afterwards.
        Dim result As DialogResult = FolderBrowserDialog1.ShowDialog()
        If FolderBrowserDialog1.SelectedPath <> "" Then
            txtPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub EnableControls()
        txtSearch.Enabled = True
        txtReplace.Enabled = True
        txtFileFilter.Enabled = True
        txtPath.Enabled = True
        cbSubDirs.Enabled = True
        cbMatchCase.Enabled = True
        cbRegEx.Enabled = True
        btnFolderDialog.Enabled = True
    End Sub

    ''' <summary>
    ''' These are the inputs that define a session; they are disabled once the file list is built
    ''' and re-enabled only when set-up fails after that point.
    ''' </summary>
    Private Sub DisableControls()
        txtSearch.Enabled = False
        txtReplace.Enabled = False
        txtFileFilter.Enabled = False
        txtPath.Enabled = False
        cbSubDirs.Enabled = False
        cbMatchCase.Enabled = False
        cbRegEx.Enabled = False
        btnFolderDialog.Enabled = False
    End Sub

    ''' <summary>
    ''' Toggled around every search step, unlike the inputs, which stay locked for the whole
    ''' session.
    ''' </summary>
    Private Sub DisableButtons()
        ButtonFind.Enabled = False
        ButtonReplace.Enabled = False
        ButtonClose.Enabled = False
    End Sub

    Private Sub EnableButtons()
        ButtonFind.Enabled = True
        ButtonReplace.Enabled = True
        ButtonClose.Enabled = True
    End Sub

    Private Sub ButtonReHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReHelp.Click
        SubCommon.Open_RE_Help()
    End Sub

    Private Sub ButtonSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSpecial.Click
        SubCommon.Open_RE_Special_Chars_Help()
    End Sub

End Class
