' Runs the external tidy command-line checker over a chosen set of files and collects its output
' for a results form. On load, the filter and folder combo boxes are filled from shared dropdown
' arrays, and three checkboxes are restored from Str_Config entries 122 to 124, which are written
' back whenever a box changes. OK writes tidy.cfg under App_root and builds a newline-separated
' path list in bf_file_list through Build_FileList_Array. It then runs tidy once per path and
' appends each run's error file into Tidy_Result_array before frmTidyResults shows it. The browse
' buttons fill the filter box with picked file names and the folder box with a chosen folder.
Imports Microsoft.VisualBasic.FileIO.FileSystem

Friend Class frmTidy
       Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Found paths joined by vbLf with no trailing separator; an empty string after
    ''' Build_FileList_Array means validation failed or nothing matched, and ButtonOK_Click stops on
    ''' that.
    ''' </summary>
    Dim bf_file_list As String = ""

    Private Sub frmTidy_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The position is shared through SearchDialogTop/Left and stored back in FormClosing.
        Me.Top = SearchDialogTop
        Me.Left = SearchDialogLeft

        txtFileFilter.Items.AddRange(Tidy_Filter_DropDownArray)
        ' Entry 0 is shown first, and Build_FileList_Array adds a typed value only when it differs
        ' from entry 0.
        txtFileFilter.Text = Tidy_Filter_DropDownArray(0)
        txtPath.Items.AddRange(Tidy_Folder_DropDownArray)
        txtPath.Text = Tidy_Folder_DropDownArray(0)

        'Tidy options
        cbXML.Checked = CBool(Str_Config(122))
        cbWarnings.Checked = CBool(Str_Config(123))
        cbQuiet.Checked = CBool(Str_Config(124))
    End Sub
    Private Sub frmTidy_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SearchDialogTop = Me.Top
        SearchDialogLeft = Me.Left
        Me.Dispose()
    End Sub
    Private Sub frmTidy_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Open_Tidy_Help()
    End Sub
    Private Sub frmTidy_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            Open_Tidy_Help()
        End If
    End Sub
    Private Sub cbXML_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbXML.CheckedChanged
            ' CStr of a Boolean gives "True" or "False", which CBool in the Load handler reads
            ' back.
            Str_Config(122) = CStr(cbXML.Checked)
    End Sub
    Private Sub cbWarnings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWarnings.CheckedChanged
            Str_Config(123) = CStr(cbWarnings.Checked)
    End Sub
    Private Sub cbQuiet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbQuiet.CheckedChanged
            Str_Config(124) = CStr(cbQuiet.Checked)
    End Sub
    Private Sub Build_FileList_Array()

        Dim i As Integer
        Dim mytext As String
        Dim mypath As String


        ' Cleared first so every early Exit Sub below leaves the list empty.
        bf_file_list = "" 'reset

        mytext = Trim(txtFileFilter.Text)
        mypath = Trim(txtPath.Text)
        ' Leading, trailing and doubled pipes are stripped, e.g. "|*.htm||*.xml|" becomes
        ' "*.htm|*.xml", so Split yields no blank patterns for these cases.
        If Strings.Left(mytext, 1) = "|" Then
            mytext = Mid(mytext, 2)
        End If
        If Strings.Right(mytext, 1) = "|" Then
            mytext = Mid(mytext, 1, Len(mytext) - 1)
        End If
        If mytext <> "" Then
            mytext = Replace(mytext, "||", "|")
        End If

        Dim strArray() As String = Split(mytext, "|")

        ' Split of an empty string returns one empty element, so this catches an empty filter box.
        If strArray(0) = "" Then
            MsgBox("""File filter"" is empty" & vbCrLf & "Please enter file name(s) or a file filter, eg *.* or *.html")
            txtFileFilter.Focus()
            Exit Sub
        End If
        For i = 0 To UBound(strArray)
            strArray(i) = Trim(strArray(i))
        Next

        If mypath = "" Then
            MsgBox("""Folder"" is empty, please enter a path name")
            txtPath.Focus()
            Exit Sub
        End If
        If My.Computer.FileSystem.DirectoryExists(mypath) = False Then
            MsgBox("Folder """ & mypath & """ does not exist")
            txtPath.Focus()
            Exit Sub
        End If

        ' Only the given folder is searched, never its subfolders.
        Dim option1 As FileIO.SearchOption = FileIO.SearchOption.SearchTopLevelOnly
        ' From here on, any GetFiles failure, such as a bad pattern or a missing directory in a
        ' full-path entry, jumps to err_trap with bf_file_list still empty.
        On Error GoTo err_trap
        Dim objfiles As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim strFiles As New System.Text.StringBuilder("", 2000)
        Dim cnt_files As Integer
        Dim errmsg As String
        Dim ans As MsgBoxResult
        cnt_files = 0

        For i = 0 To UBound(strArray) 'multiple file filters
            ' Entries with a backslash are full paths, as the file picker writes for files outside
            ' the folder. They are searched in their own directory, not in mypath.
            ' Full paths written by the file dialog use "/" under Mono, and keep the spaces of " | ".
            Dim filter_item As String = Trim(strArray(i))
            ' A path entry is split into its directory and a file name, and that file name is then
            ' used as the search pattern.
            If InStr(filter_item, "\") >= 1 OrElse InStr(filter_item, "/") >= 1 Then 'file path
                Dim dir_path As String = System.IO.Path.GetDirectoryName(filter_item)
                Dim file_name As String = System.IO.Path.GetFileName(filter_item)
                objfiles = My.Computer.FileSystem.GetFiles(dir_path, option1, file_name)
            Else
                objfiles = My.Computer.FileSystem.GetFiles(mypath, option1, Trim(strArray(i)))
            End If

            cnt_files = cnt_files + objfiles.Count
            ' The running total is tested after every filter, so once past the limit the prompt
            ' can appear again for each later filter.
            If cnt_files > Search_file_Warning_Count Then
                errmsg = FormatNumber2(cnt_files)
                ' OkCancel (1) plus AbortRetryIgnore (2) gives 3, the YesNoCancel style, which is
                ' why Yes and No are tested: Yes continues, No returns to the filter box, and
                ' Cancel sets a Cancel result.
                ans = MsgBox(" " & errmsg & " files will be checked" & vbCrLf & " Continue?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "CAUTION")
                If ans = MsgBoxResult.Yes Then
                    'continue
                ElseIf ans = MsgBoxResult.No Then
                    txtFileFilter.Focus()
                    Exit Sub
                Else
                    ' bf_file_list is still empty here, so ButtonOK_Click also stops.
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If
            End If
            For Each foundFiles As String In objfiles
                strFiles.Append(foundFiles & vbLf)
            Next foundFiles
        Next i

        If cnt_files = 0 Then
            MsgBox("No """ & txtFileFilter.Text & """ files found")
            txtFileFilter.Focus()
            Exit Sub
        End If

        bf_file_list = strFiles.ToString
        ' Drops the final vbLf so the later Split gives no empty last element, e.g. "a" & vbLf &
        ' "b" & vbLf becomes "a" & vbLf & "b".
        bf_file_list = Strings.Left(bf_file_list, Len(bf_file_list) - 1)


        'add to drop down lists
        If txtFileFilter.Text <> Tidy_Filter_DropDownArray(0) Then Array_Add(txtFileFilter.Text, Tidy_Filter_DropDownArray)
        ' The combo texts are remembered only after a search that found files.
        If txtPath.Text <> Tidy_Folder_DropDownArray(0) Then Array_Add(txtPath.Text, Tidy_Folder_DropDownArray)

        Exit Sub
err_trap:
        MsgBox("Tidy GetFiles error: " & Err.Description)

    End Sub
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles ButtonOK.Click

        On Error GoTo err_trap
        Dim file_list() As String

        ' Kept disabled while tidy runs; it is re-enabled only on the failure paths, while success
        ' sets an OK result instead.
        ButtonOK.Enabled = False

        'build tidy.cfg file

        Dim s_tab_size As String = "tab-size: " & CStr(TabSize)
        Dim s_input_xml As String = "input-xml: no"
        If cbXML.Checked Then s_input_xml = "input-xml: yes"
        Dim s_warnings As String = "show-warnings: no"
        If cbWarnings.Checked Then s_warnings = "show-warnings: yes"
        Dim s_quiet As String = "quiet: no"
        If cbQuiet.Checked Then s_quiet = "quiet: yes"


        'result
        Dim myarray(7) As String
        ' Element 0 is never written, because the loop below starts at 1.
        myarray(0) = ""
        myarray(1) = "//Tidy Configuration file"
        ' This is the same file as result_file below; the loop reads it after every tidy run.
        myarray(2) = "error-file: " & App_root & "\Temp\tidy.txt"
        myarray(3) = s_tab_size
        myarray(4) = s_input_xml
        myarray(5) = s_warnings
        myarray(6) = s_quiet
        myarray(7) = "show-errors: 6"

        Dim i As Integer
        Dim fnum2 As Integer = FreeFile()
        FileOpen(fnum2, App_root & "\tidy.cfg", OpenMode.Output)
        For i = 1 To UBound(myarray)
            PrintLine(fnum2, myarray(i))
        Next
        FileClose(fnum2)

        ' Rebuilt from the current box texts on every click.
        Build_FileList_Array()

        If bf_file_list <> "" Then
            file_list = Split(bf_file_list, vbLf)
        Else
            ButtonOK.Enabled = True
            Exit Sub
        End If

        Dim temp_file_name As String = App_root & "\Temp\temp_file.txt"
        Dim result_file As String = App_root & "\Temp\tidy.txt"

        Dim curr_file As String = ""
        Dim str_files As String = ""

        ' Fixed capacity of 50000 lines, trimmed to the used length at the end; cnt starts at 0,
        ' so the first file's blank line overwrites index 1 of the header.
        ReDim Tidy_Result_array(50000)
        Tidy_Result_array(0) = " Tidy version 5.6.0 - PgmEdit HTML/XML Checker"
        Tidy_Result_array(1) = ""
        Dim cnt As Integer = 0

        For i = 0 To UBound(file_list)
            ' Deleted before each run so the Exists test below reflects only this file's run;
            ' File.Delete does not throw when the file is absent.
            System.IO.File.Delete(result_file)
            curr_file = file_list(i)
            cnt = cnt + 1
            Tidy_Result_array(cnt) = ""
            cnt = cnt + 1
            Tidy_Result_array(cnt) = curr_file

            ' For a path open in an editor tab, the tab's text is saved to a temp file, so tidy
            ' checks the text as it stands in the editor rather than the copy on disk.
            If frmPgmEditWindow.Tag_Loaded(frmPgmEditWindow.Get_RtbTab_Number(curr_file)) = "loaded" Then
                'file is loaded in rtb, save to temp file
                RTB_Array(frmPgmEditWindow.Get_RtbTab_Number(curr_file)).SaveFile(temp_file_name, RichTextBoxStreamType.PlainText)
                str_files = " " & Chr(34) & temp_file_name & Chr(34)
            Else
                str_files = " " & Chr(34) & curr_file & Chr(34)
            End If

            Dim cmd_name As String = "tidy -config " & Chr(34) & App_root & "\tidy.cfg" & Chr(34) & str_files
            Dim iResult As Integer = Shell(cmd_name, AppWinStyle.Hide, True)
            If System.IO.File.Exists(result_file) Then
                ReadFile(result_file, cnt, Tidy_Result_array)
            Else
                MsgBox("Tidy error - no result for file " & Chr(34) & curr_file & Chr(34))
            End If
        Next

        cnt = cnt + 1
        Tidy_Result_array(cnt) = ""
        cnt = cnt + 1
        ' The count is the number of listed paths, including any whose run gave no result file.
        Dim tmp As Integer = UBound(file_list) + 1
        Tidy_Result_array(cnt) = " " & CStr(tmp) & " file" & s_null(tmp) & " checked"
        ' Trims the array to the lines actually used, so the results form sees no trailing empty
        ' slots.
        ReDim Preserve Tidy_Result_array(cnt)

        'show results
        frmTidyResults.Update_and_Show_Tidy_ListBox()
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Exit Sub
err_trap:
        MsgBox("Tidy Error: " & Err.Description)
        ButtonOK.Enabled = True
        ' The error path also reports OK, after showing the message and re-enabling the button.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnFileDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileDialog.Click

        Dim MyPath As String = Trim(txtPath.Text)

        ' The dialog opens only on an existing folder, the same one the file search will use.
        If My.Computer.FileSystem.DirectoryExists(MyPath) Then
            OpenFileDialog1.InitialDirectory = MyPath
        Else
            MsgBox("Folder """ & MyPath & """ does not exist")
            Exit Sub
        End If

        Me.OpenFileDialog1.FileName = ""

        Dim result As System.Windows.Forms.DialogResult = Me.OpenFileDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        'selected file(s)
        Dim str_files() As String
        Dim cnt As Integer
        Dim ans_str As String = ""
        Dim dir_path As String = ""
        Dim file_name As String = ""


        str_files = Me.OpenFileDialog1.FileNames

        For cnt = 0 To UBound(str_files)
            dir_path = System.IO.Path.GetDirectoryName(str_files(cnt))
            ' This is an exact string compare with the directory part, which has no trailing
            ' separator, so a typed folder ending in a backslash keeps full paths, which still
            ' work.
            If dir_path = Trim(txtPath.Text) Then
                file_name = System.IO.Path.GetFileName(str_files(cnt))
            Else
                file_name = str_files(cnt)
            End If
            If cnt <> UBound(str_files) Then
                ' For example, folder C:\w with picks C:\w\a.htm and D:\x\b.htm gives "a.htm |
                ' D:\x\b.htm"; Build_FileList_Array trims the spaces and detects the slash.
                ans_str = ans_str & file_name & " | "
            Else
                ans_str = ans_str & file_name
            End If
        Next

        txtFileFilter.Text = ans_str

    End Sub

    Private Sub btnFolderDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFolderDialog.Click
        ' The current folder is preselected only when it exists; otherwise the dialog opens at its
        ' own default.
        If My.Computer.FileSystem.DirectoryExists(Trim(txtPath.Text)) Then
            FolderBrowserDialog1.SelectedPath = Trim(txtPath.Text)
        End If

        Dim dr As System.Windows.Forms.DialogResult = FolderBrowserDialog1.ShowDialog()

        If dr = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        txtPath.Text = FolderBrowserDialog1.SelectedPath

    End Sub
End Class
