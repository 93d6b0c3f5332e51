' Searches many files for one text and lists the results. It collects the file names that match
' the filter patterns in a folder, optionally taking subfolders too, and drops names that contain
' an exclude text. It then reads each file, or the text of an editor tab that already holds it,
' and tests it by plain, All Words or regex search. Files that match go to Find_All_Matches, which
' fills the shared Search_Result_array, and a summary line is then put into that array before the
' results form is shown. Load restores options from Str_Config, the checkbox handlers write them
' back, and the search reads the Option_ globals those handlers keep.
#Region "File Find"

Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports NetSpell.SpellChecker
Imports NetSpell.SpellChecker.Dictionary


Friend Class frmFileFind
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Running total of occurrences added from frmFindAll.Count_search_items for each matching
    ''' file, shown in the editor status bar; it is set to 0 only when the form is created.
    ''' </summary>
    Dim FileFindAll_count As Integer = 0


#Region "Form"

    ''' <summary>
    ''' Restores the last dialog position and fills each dropdown from its shared history array,
    ''' showing element 0 as the current text; Str_Config entries 14 to 18 are read with CBool, so
    ''' they must hold text such as "True" or "False", which the CheckedChanged handlers write.
    ''' </summary>
    Private Sub frmFileFind_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Top = SearchDialogTop
        Me.Left = SearchDialogLeft
        Combo_Box_Load(txtSearch, False)
        txtFileFilter.Items.AddRange(File_DropDownArray)
        txtFileFilter.Text = File_DropDownArray(0)
        txtPath.Items.AddRange(Path_DropDownArray)
        txtPath.Text = Path_DropDownArray(0)
        cbListLines.Checked = CBool(Str_Config(14))
        cbMatchCase.Checked = CBool(Str_Config(15))
        cbAllWords.Checked = CBool(Str_Config(18))
        ' Setting these fires the CheckedChanged handlers, which clear each other: if entries 18
        ' and 16 both hold True, cbAllWords is checked first and is then unchecked when cbRegEx is
        ' checked here.
        cbRegEx.Checked = CBool(Str_Config(16))
        cbSubDirs.Checked = CBool(Str_Config(17))

    End Sub

    Private Sub frmFileFind_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The search text is added to history only when it is non-empty and differs from the
        ' newest entry, element 0.
        If txtSearch.Text <> Text_DropDownArray(0) And txtSearch.Text <> "" Then
            Array_Add(txtSearch.Text, Text_DropDownArray)
        End If

        SearchDialogTop = Me.Top
        SearchDialogLeft = Me.Left
        Me.Dispose()
    End Sub

    Private Sub frmFileFind_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Open_FindReplace_Help()
    End Sub


    Private Sub frmFileFind_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then Open_FindReplace_Help()
    End Sub

    Private Sub cbcbListLines_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbListLines.CheckedChanged
        ' CStr of a Boolean gives "True" or "False", which CBool in Load reads back.
        Str_Config(14) = CStr(cbListLines.Checked)
    End Sub

    Private Sub cbMatchCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMatchCase.CheckedChanged

        ' Option_MatchCase is read by RegEx_ErrorCheck and by the search loop in
        ' ButtonFindAll_Click.
        Option_MatchCase = cbMatchCase.Checked
        Str_Config(15) = CStr(cbMatchCase.Checked)

    End Sub

    Private Sub cbAllWords_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAllWords.CheckedChanged

        ' All Words and RegEx exclude each other; unchecking the other box runs its own handler,
        ' so its Option_ flag and Str_Config entry are updated too.
        If cbAllWords.Checked Then
            If cbRegEx.Checked Then cbRegEx.Checked = False
        End If
        Option_AllWords = cbAllWords.Checked
        Str_Config(18) = CStr(cbAllWords.Checked)

    End Sub

    Private Sub cbRegEx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRegEx.CheckedChanged

        If cbRegEx.Checked Then
            If cbAllWords.Checked Then cbAllWords.Checked = False
        End If
        Option_RegEx = cbRegEx.Checked
        Str_Config(16) = CStr(cbRegEx.Checked)

    End Sub


    Private Sub cbSubDirs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSubDirs.CheckedChanged
        Str_Config(17) = CStr(cbSubDirs.Checked)
    End Sub

#End Region 'Form

#Region "Subs and Functions"


    ''' <summary>
    ''' Checks a pattern by compiling it and throwing the Regex away; returns "" when it compiles or
    ''' when regex search is off, else the error text caught through On Error.
    ''' </summary>
    Friend Function RegEx_ErrorCheck(ByVal search_item As String) As String

        On Error GoTo RegExError

        If Option_RegEx Then
            Dim RegexObj As Regex
            ' Case is ignored unless Match Case is on; Multiline lets ^ and $ match at each line,
            ' since whole file contents are searched at once.
            Dim Reg_Ops As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
            If Option_MatchCase Then
                Reg_Ops = RegexOptions.Multiline
            End If
            RegexObj = New Regex(search_item, Reg_Ops)
        End If
        Return ("")

RegExError:

        Return (Err().Description)

    End Function

    ''' <summary>
    ''' Runs the whole search: validate input, split the filter into patterns and exclude texts,
    ''' collect file names, confirm large scans, search each file, then write the summary and show
    ''' the results form.
    ''' </summary>
    Private Sub ButtonFindAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFindAll.Click

        frmPgmEditWindow.StatusBar_Count.Text = ""

        Dim file_filter As String
        Dim file_path As String
        Dim search_item As String = ""
        Dim excluding As Boolean = False
        Dim exclude_item_array As String()

        file_filter = Trim(txtFileFilter.Text)
        file_path = Trim(txtPath.Text)

        If Option_AllWords Then
            frmFind.Update_AllWords_Array_and_Longest_word(txtSearch.Text)
            ' For All Words, Longest_word, which the frmFind call sets, is the item tested by the
            ' checks and the regex step below.
            search_item = Longest_word
        Else
            search_item = txtSearch.Text
        End If


        'RE errors
        Dim reg_error As String = RegEx_ErrorCheck(search_item)
        ' The regex check runs before the empty check; with RegEx off it always returns "", so
        ' flow reaches the empty check.
        If reg_error <> "" Then
            MsgBox("Regular Expression Error: " & reg_error)
            txtSearch.Focus()
            Exit Sub
        End If


        If search_item = "" Then
            MsgBox("""Text to find"" is empty, please enter text")
            txtSearch.Focus()
            Exit Sub
        End If


        'Exclude-text items in the file_filter, something like "*.htm : TO_EXCLUDE"

        ' A drive colon, as in the full paths the file dialog writes, is not an exclude separator.
        If InStr(Replace(Replace(file_filter, ":\", ""), ":/", ""), ":") >= 1 Then
            ' A colon left after drive colons are removed must come as " : "; for example
            ' "*.vb:old" is rejected, "*.vb : old" passes, and "C:\src\*.vb" passes because ":\"
            ' is removed first.
            If InStr(file_filter, " : ") < 1 Then
                MsgBox("File filter "":"" characters must be surrounded by spaces and followed by exclude-text items")
                Exit Sub
            End If
        End If

        ' Element 0 is the file filter and later elements are exclude texts; "*.vb | *.txt : bin :
        ' obj" gives the filter "*.vb | *.txt" and the exclude texts "bin" and "obj". Without " :
        ' " the array has one element, so the exclude loop has nothing to check.
        If InStr(file_filter, " : ") >= 1 Then
            excluding = True
            exclude_item_array = Split(file_filter, " : ")
            file_filter = Trim(exclude_item_array(0))
        Else
            ReDim exclude_item_array(0)
        End If

        'strip out starting / ending "|"
        If Strings.Left(file_filter, 1) = "|" Then
            ' A leading or trailing "|" would make Split return an empty first or last pattern.
            file_filter = Mid(file_filter, 2)
        End If
        If Strings.Right(file_filter, 1) = "|" Then file_filter = Mid(file_filter, 1, Len(file_filter) - 1)


        ' Collapses a doubled bar, so "*.vb||*.txt" becomes "*.vb|*.txt" before splitting;
        ' patterns may keep surrounding spaces, which are trimmed when each one is used.
        file_filter = Replace(file_filter, "||", "|")
        Dim file_filter_array As String() = Split(file_filter, "|")
        Dim file_filter_ptn As Integer

        ' An empty filter splits into one empty element, which is caught here.
        If file_filter_array(0) = "" Then
            MsgBox("""File filter"" is empty, please enter a filter, such as: * or *.* or *.cpp")
            txtFileFilter.Focus()
            Exit Sub
        End If

        If file_path = "" Then
            MsgBox("""Folder"" is empty, please enter a path name")
            txtPath.Focus()
            Exit Sub
        End If

        ' The Folder box must name an existing folder even when every pattern carries its own
        ' path.
        If Not My.Computer.FileSystem.DirectoryExists(file_path) Then
            MsgBox("Folder """ & file_path & """ does not exist")
            txtPath.Focus()
            Exit Sub
        End If

        Dim subdir_boolean As FileIO.SearchOption

        ' Str_Config(17) is used rather than the checkbox; cbSubDirs_CheckedChanged keeps the two
        ' in step.
        If CBool(Str_Config(17)) Then
            subdir_boolean = FileIO.SearchOption.SearchAllSubDirectories
        Else
            subdir_boolean = FileIO.SearchOption.SearchTopLevelOnly
        End If

        ' From here any failure but an unreadable file, including GetFiles on an unreadable
        ' folder, ends at the message below. The dialog is still closed with OK.
        On Error GoTo ErrorOccurred

        'FileFundAll macro starts here
        Dim FileContents As String
        Dim MyFiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        FileContents = ""


        ' Every kept file name is appended with a trailing vbLf, and the text is split back into
        ' an array once all patterns have been read.
        Dim sbFileContents As New System.Text.StringBuilder("", 2000)

        Dim file_cnt_total As Integer = 0
        For file_filter_ptn = 0 To UBound(file_filter_array)

            'get filenames subject to: dir_path, dir_subs, file_filter
            ' Full paths written by the file dialog use "/" under Mono, and keep the spaces of " | ".
            Dim filter_item As String = Trim(file_filter_array(file_filter_ptn))
            ' A pattern holding a path separator is split into folder and name, so "C:\lib\b.vb"
            ' gives GetFiles("C:\lib", option, "b.vb"); the subfolder option applies to that
            ' folder as well. Other patterns are applied inside the Folder box path.
            If InStr(filter_item, "\") >= 1 OrElse InStr(filter_item, "/") >= 1 Then
                Dim Only_dir_path As String = System.IO.Path.GetDirectoryName(filter_item)
                Dim Only_file_name As String = System.IO.Path.GetFileName(filter_item)
                MyFiles = My.Computer.FileSystem.GetFiles(Only_dir_path, subdir_boolean, Only_file_name)
            Else
                MyFiles = My.Computer.FileSystem.GetFiles(file_path, subdir_boolean, Trim(file_filter_array(file_filter_ptn)))
            End If

            Dim File_Name As String
            Dim exclude_item_ptn As Integer

            For Each MyFile As String In MyFiles

                'does MyFile contain any of the exclude-file-filter items
                'if MyFile does NOT contain any of the exclude-file-filter items, then skipthisfile will be false
                Dim skipthisfile As Boolean = False
                If excluding Then
                    For exclude_item_ptn = 1 To UBound(exclude_item_array)
                        If Trim(exclude_item_array(exclude_item_ptn)) <> "" Then
                            ' Exclude texts match anywhere in the full path and ignore case, so
                            ' "bin" skips "C:\p\Bin\a.vb" and also "C:\p\cabinet.vb".
                            If InStr(MyFile, Trim(exclude_item_array(exclude_item_ptn)), CompareMethod.Text) >= 1 Then
                                skipthisfile = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                If skipthisfile Then Continue For

                File_Name = MyFile
                file_cnt_total = file_cnt_total + 1
                sbFileContents.Append(File_Name & vbLf)

            Next

            ' The running total is checked after each pattern, so once it passes the limit, each
            ' later pattern can ask again. No returns to the filter box, and Cancel closes the
            ' dialog with a Cancel result.
            If file_cnt_total > Search_file_Warning_Count Then
                Dim file_cntS As String = FormatNumber2(file_cnt_total)

                Select Case MsgBox(" " & file_cntS & " files will be scanned" & vbCrLf & " Continue?", vbQuestion + vbYesNoCancel, "CAUTION")
                    Case vbYes
                    Case vbNo
                        txtFileFilter.Focus()
                        Exit Sub
                    Case Else
                        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select

            End If

        Next

        If file_cnt_total = 0 Then
            MsgBox("No """ & txtFileFilter.Text & """ files found")
            txtFileFilter.Focus()
            Exit Sub
        End If

        FileContents = sbFileContents.ToString

        ' Drops the final vbLf so that Split yields exactly file_cnt_total names.
        FileContents = Strings.Left(FileContents, Len(FileContents) - 1)

        ' History arrays are updated only after files were found.
        If search_item <> Text_DropDownArray(0) Then Array_Add(search_item, Text_DropDownArray)
        If txtFileFilter.Text <> File_DropDownArray(0) Then Array_Add(txtFileFilter.Text, File_DropDownArray)
        If txtPath.Text <> Path_DropDownArray(0) Then Array_Add(txtPath.Text, Path_DropDownArray)

        frmSearchResults.StatusStrip1.Items(0).Text = ""
        frmSearchResults.SearchListBox.Items.Clear()

        ' The buttons stay disabled while files are read; DoEvents lets the form repaint first.
        ButtonFindAll.Enabled = False
        ButtonClose.Enabled = False
        btnFolderDialog.Enabled = False

        My.Application.DoEvents()

        Dim line_cnt_total As Integer = 0

        Dim FileContentsLines As String()
        FileContentsLines = Split(FileContents, vbLf)

        ' Room for Find_lines_max result lines plus two slots per file, matching the two the loop
        ' reserves for each file below.
        ReDim Search_Result_array(Find_lines_max + 2 * file_cnt_total)
        Search_Result_inx = 0
        Search_cnt_total = 0
        Dim file_ptn_fondit As Integer = 0
        Dim fullfilename As String = ""
        For file_ptn As Integer = 1 To file_cnt_total

            fullfilename = FileContentsLines(file_ptn - 1)
            Dim One_File_Contents As String
            ' When the file is loaded in an editor tab, that tab's text is searched instead of the
            ' copy on disk.
            If frmPgmEditWindow.Tag_Loaded(frmPgmEditWindow.Get_RtbTab_Number(fullfilename)) = "loaded" Then
                One_File_Contents = frmPgmEdit_RTB.RTB_Array(frmPgmEditWindow.Get_RtbTab_Number(fullfilename)).Text
            Else
                ' A file that cannot be read is reported and skipped, and the search goes on.
                On Error Resume Next
                ' Clearing first leaves "" after a failed read, so the file is skipped below;
                ' carriage returns are removed so lines are split by vbLf alone.
                One_File_Contents = ""
                One_File_Contents = My.Computer.FileSystem.ReadAllText(fullfilename, System.Text.Encoding.Default)
                If Err.Number <> 0 Then MsgBox("FileFind read error: " & Err.Description)
                On Error GoTo ErrorOccurred
                If One_File_Contents <> "" Then
                    One_File_Contents = Replace(One_File_Contents, vbCr, "")
                End If
            End If


            Dim skipping_this_string As Boolean = False
            If One_File_Contents = "" Then skipping_this_string = True

            ' Case handling for plain and All Words search comes from HighLight.Get_CompareMethod,
            ' and regex search uses Reg_Ops instead.
            Dim comp_method As CompareMethod = HighLight.Get_CompareMethod()
            Dim Reg_Ops As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Multiline
            If Option_MatchCase Then
                Reg_Ops = RegexOptions.Multiline
            End If

            Dim search_item_posn As Integer
            Dim search_item_cnt_end As Integer

            If skipping_this_string = False Then
                If Option_RegEx Then
                    ' IsMatch filters out files with no match. A pattern whose first match is
                    ' empty, such as "x*", matches any text, so the whole search stops here with
                    ' the buttons enabled again.
                    If Regex.IsMatch(One_File_Contents, search_item, Reg_Ops) Then
                        Dim MyRegEx As New Regex(search_item, Reg_Ops)
                        Dim MyMatch As Match = MyRegEx.Match(One_File_Contents, 0)
                        If MyMatch.ToString = "" Then
                            MsgBox(RE_empty_String_msg)
                            ButtonFindAll.Enabled = True
                            ButtonClose.Enabled = True
                            btnFolderDialog.Enabled = True
                            txtSearch.Focus()
                            Exit Sub
                        End If
                    Else
                        skipping_this_string = True
                    End If
                Else
                    If Option_AllWords Then
                        ' A position of 0 means no match in either search, and the file is
                        ' skipped.
                        search_item_posn = frmFind.Find_Next_AllWords_posn(1, One_File_Contents, search_item, comp_method, False)
                        If search_item_posn = 0 Then
                            skipping_this_string = True
                        End If
                    Else
                        search_item_posn = InStr(1, One_File_Contents, search_item, comp_method)
                        If search_item_posn = 0 Then
                            skipping_this_string = True
                        End If
                    End If
                End If
            End If

            ' Two slots are reserved for this file, and the current Search_cnt_total is saved to
            ' see whether Find_All_Matches adds any lines.
            Search_Result_inx = Search_Result_inx + 2

            search_item_cnt_end = Search_cnt_total


            If skipping_this_string = False Then
                FileFindAll_count += frmFindAll.Count_search_items(One_File_Contents, search_item)
                Find_All_Matches(One_File_Contents, fullfilename, "FileFind")
            End If

            ' When no line was added, the two reserved slots are given back; otherwise
            ' line_cnt_total counts this file as one that matched.
            If search_item_cnt_end = Search_cnt_total Then
                Search_Result_inx = Search_Result_inx - 2
            Else
                line_cnt_total = line_cnt_total + 1
            End If


            ' Records the last file reached, reported as "Scanned N files", so after an early stop
            ' it is below file_cnt_total.
            file_ptn_fondit = file_ptn

            ' Checked once per file, after its matches are added.
            If Search_cnt_total = Find_lines_max Then
                MsgBox("Stop at Line limit of " & Find_lines_max)
                Exit For
            End If

        Next

        ' With All Words and more than one word, the status bar gets the line-count text further
        ' down instead of the occurrence count.
        If (Option_AllWords) AndAlso UBound(All_Words_Array) > 0 Then

        Else
            frmPgmEditWindow.StatusBar_Count.Text = "Found """ & search_item & """ " & FormatNumber2(FileFindAll_count) & " time" & s_null(FileFindAll_count)
        End If

        Dim searchcntS As String = FormatNumber2(Search_cnt_total)

        Dim options As String = ""
        If Option_MatchCase Then options = " - Match Case"

        If Option_RegEx Then options = options & " - RegEx"

        Dim find_this_stuff As String = """" & search_item
        If Option_AllWords Then find_this_stuff = "All Words in """ & txtSearch.Text
        ' For example: Found "foo" in 12 lines.
        Dim found_search_item As String = "Found " & find_this_stuff & """ in " & searchcntS & " line" & s_null(Search_cnt_total)

        If (Option_AllWords) AndAlso UBound(All_Words_Array) > 0 Then
            frmPgmEditWindow.StatusBar_Count.Text = found_search_item
        End If

        ' For example: Found "foo" in 12 lines in 3 files - Match Case.  Scanned 40 files.
        Dim search_result As String = found_search_item & " in " & line_cnt_total & " file" & s_null(line_cnt_total) & options & ".  Scanned " & file_ptn_fondit & " file" & s_null(file_ptn_fondit) & "."

        If CBool(Str_Config(14)) Then
            ' The index takes back two slots per matching file and, when lines are listed, one per
            ' found line, to reach the slot where the summary goes.
            Search_Result_array(Search_Result_inx - Search_cnt_total - (2 * line_cnt_total)) = search_result
        Else
            Search_Result_array(Search_Result_inx - (2 * line_cnt_total)) = search_result
        End If
        frmSearchResults.StatusStrip1.Items(0).Text = search_result


        Dim old_UBound_array As Integer = UBound(Search_Result_array)

        If CBool(Str_Config(14)) Then
            ' Trims the array to the summary and the entries: 12 lines in 3 files give an upper
            ' bound of 18 with line listing, or 6 without.
            ReDim Preserve Search_Result_array(Search_cnt_total + (2 * line_cnt_total))
        Else
            ReDim Preserve Search_Result_array(2 * line_cnt_total)
        End If


        frmSearchResults.Update_and_Show_Search_ListBox()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Exit Sub

        'end of FileFindAll macro
ErrorOccurred:

        MsgBox("FileFind GetFiles error: " & Err().Description)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    ''' <summary>
    ''' Opens a file dialog in the Folder box path and writes the chosen files to the filter, joined
    ''' by " | ".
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

        Dim result As DialogResult = OpenFileDialog1.ShowDialog()

        If result = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        Dim selected_file_names As String()
        selected_file_names = OpenFileDialog1.FileNames

        Dim separator_needed As String = ""
        Dim ptn As Integer
        Dim dir_str As String = ""
        Dim file_str As String = ""

        For ptn = 0 To UBound(selected_file_names)

            dir_str = System.IO.Path.GetDirectoryName(selected_file_names(ptn))
            ' Files in the Folder box path are written by name alone and others by full path; the
            ' strings are compared exactly, so "C:\src\" in the box makes "C:\src\a.vb" stay a
            ' full path, while "C:\src" with "C:\lib\b.vb" also picked gives "a.vb | C:\lib\b.vb".
            If dir_str = Trim(txtPath.Text) Then
                file_str = System.IO.Path.GetFileName(selected_file_names(ptn))
            Else
                file_str = selected_file_names(ptn)
            End If
            If ptn <> UBound(selected_file_names) Then
                separator_needed = separator_needed & file_str & " | "
            Else
                separator_needed = separator_needed & file_str
            End If

        Next

        txtFileFilter.Text = separator_needed

    End Sub

    ''' <summary>
    ''' Preselects the current path when it exists; SelectedPath is copied whenever it is non-empty,
    ''' and after Cancel it still holds the preselected path.
    ''' </summary>
    Private Sub btnFolderDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderDialog.Click

        If My.Computer.FileSystem.DirectoryExists(Trim(txtPath.Text)) Then
            FolderBrowserDialog1.SelectedPath = Trim(txtPath.Text)
        End If

        Dim result As DialogResult = FolderBrowserDialog1.ShowDialog()

        If FolderBrowserDialog1.SelectedPath <> "" Then : txtPath.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    Private Sub ButtonReHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReHelp.Click
        Open_RE_Help()
    End Sub


#End Region 'Subs and Functions

    ''' <summary>
    ''' Opens the special-character help, next to the regex help that ButtonReHelp opens.
    ''' </summary>
    Private Sub ButtonSpecial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSpecial.Click
        Open_RE_Special_Chars_Help()
    End Sub

End Class
#End Region 'File Find
