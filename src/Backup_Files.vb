''' <summary>
''' Keeps numbered backups of a user file as name.bak1, name.bak2 and so on, up to the count in
''' Str_Config(Cfg_Num_TimeStamped_Backups). Existing copies are shifted up one number, those at or
''' past the limit are deleted, and the file is then copied to .bak1.
''' </summary>
Module Backup_Files

    Friend Sub Backup_User_files(ByVal backup_path As String, ByVal file_path As String)
        On Error GoTo errProc

        ' A non-numeric setting raises an error here, which jumps to errProc and skips the backup.
        Dim num_backup_files As Integer = Str_Config(Cfg_Num_TimeStamped_Backups)

        Dim fname As String = IO.Path.GetFileName(file_path)
        Dim backup_fname_first As String = backup_path & "\" & fname & ".bak1"

        Dim oUDF As Microsoft.VisualBasic.FileIO.SearchOption = Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly

        ' The single "?" wildcard limits matches to one trailing character, so numbers 1 to 9 are
        ' handled.
        Dim sFilePattern2 As String = fname & ".bak?"
        Dim fileLst2 = My.Computer.FileSystem.GetFiles(backup_path, _
                                                       oUDF, _
                                                       sFilePattern2)
        If fileLst2.Count > 0 Then

            Dim s As String = ""
            For Each file As String In fileLst2
                s = s & file & vbLf
            Next
            s = Left(s, Len(s) - 1)

            Dim arr() As String
            arr = Split(s, vbLf)
            Array.Sort(arr)

            Dim fname_no_path As String
            Dim file_end_char As String
            Dim file_num_next As Integer
            Dim file_num_next_str As String
            Dim j As Integer

            For j = UBound(arr) To 0 Step -1

                fname_no_path = IO.Path.GetFileName(arr(j))

                ' A name longer or shorter than the pattern belongs to another file or scheme and
                ' is left alone.
                If Len(fname_no_path) <> Len(sFilePattern2) Then
                    Continue For
                End If
                file_end_char = Microsoft.VisualBasic.Right(fname_no_path, 1)
                If Not IsNumeric(file_end_char) Then
                    Continue For
                End If
                If CInt(file_end_char) < 1 Then
                    Continue For
                End If
                ' With a limit of 3, name.bak3 is deleted and name.bak2 becomes name.bak3.
                If CInt(file_end_char) >= num_backup_files Then
                    My.Computer.FileSystem.DeleteFile(arr(j))
                    Continue For
                End If

                file_num_next = CInt(file_end_char) + 1
                file_num_next_str = CStr(file_num_next)
                ' Renames go from the highest number down, so name.bak1 becomes name.bak2 only
                ' after the old name.bak2 has moved.
                My.Computer.FileSystem.RenameFile(arr(j), Left(fname_no_path, Len(fname_no_path) - 1) & file_num_next_str)
            Next

        End If

        ' Copies to .bak1 last, after the renames have freed that name.
        FileCopy(file_path, backup_fname_first)


errProc:
    End Sub

End Module
