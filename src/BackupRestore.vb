''' <summary>
''' Keeps rotating copies of the program's settings file and lets the user put one back.
''' Backup_Config_files shifts the existing numbered copies up one slot, deletes any at or past the
''' configured limit, and copies the live settings file into slot 01. Restore_Settings lets the user
''' pick one of those copies, copies it over the live settings file, starts a new instance with "-s"
''' and closes the main window. Both build the backup folder the same way: a per-session folder when
''' Str_Config(2) is set, otherwise one under App_root.
''' </summary>
Module BackupRestore

    ''' <summary>
    ''' Set to True only just before Restore_Settings closes the main window, so it is already True
    ''' during anything that Close call triggers.
    ''' </summary>
    Friend frmPgmEditWindow_Close_in_Process As Boolean = False

    Friend Sub Restore_Settings()

        With frmPgmEditWindow

            ' Any runtime error from here on jumps to Err_Exit, which reports it and puts the open
            ' dialog's folder and multiselect setting back.
            On Error GoTo Err_Exit

            Dim backup_path As String
            ' A non-empty Str_Config(2) gives each session its own backup folder, the same path
            ' Backup_Config_files writes to.
            If Str_Config(2) <> "" Then
                backup_path = App_root & "\Sessions\" & Str_Config(2) & "\BackupSettings"
            Else
                backup_path = App_root & "\BackupSettings"
            End If
            ' My.Computer.FileSystem.CreateDirectory does nothing if the folder already exists, so
            ' this only ensures the dialog has a folder to open in.
            My.Computer.FileSystem.CreateDirectory(backup_path)

            Dim restored_setting_file As String = ""
            ' The shared open dialog is pointed at the backup folder for this one pick, so its
            ' folder is saved here and restored on every exit path.
            Dim CommonDialog_InitialDirectory_stored As String = .CommonDialog1Open.InitialDirectory

            .CommonDialog1Open.InitialDirectory = backup_path
            .CommonDialog1Open.Multiselect = False
            .CommonDialog1Open.Filter = "Config files (*.txt)|*.txt"
            .CommonDialog1Open.FileName = ""

            Dim lResult As Integer
            lResult = .CommonDialog1Open.ShowDialog()
            If lResult = MsgBoxResult.Cancel Then
                ' Cancel gives the open dialog back its folder and multiple choice too.
                .CommonDialog1Open.InitialDirectory = CommonDialog_InitialDirectory_stored
                .CommonDialog1Open.Multiselect = True
                Exit Sub
            End If

            ' The chosen path is read before the dialog settings are restored.
            restored_setting_file = .CommonDialog1Open.FileName
            .CommonDialog1Open.InitialDirectory = CommonDialog_InitialDirectory_stored
            .CommonDialog1Open.Multiselect = True

            ' A True result stops the restore before anything is copied or closed.
            If .Save_modified_files_and_Return_Cancel_Operation() Then
                Exit Sub
            End If

            Dim msg As String = "PgmEdit will close and will reopen with the selected settings" & vbCrLf & vbCrLf & "NOTE: This will restore PgmEdit settings only - file contents are not restored"

            Dim iRet As Integer = MsgBox(msg, MsgBoxStyle.OkCancel, "Restore Settings")
            If iRet = MsgBoxResult.Ok Then
                ' The chosen backup overwrites the live settings file, so the new instance reads
                ' it at start.
                FileCopy(restored_setting_file, PE_Config_File_PathName)
                ' Path.Combine joins with the system's separator: under Mono a "\" in the started
                ' path leaves the new copy without its folder, so it cannot find its libraries.
                Process.Start(Path.Combine(ExePath, ExeName), "-s")
                frmPgmEditWindow_Close_in_Process = True
                .Close()
            End If

Err_Exit:
            ' Normal flow also falls through to this label; Err.Number is then 0 and nothing is
            ' reported.
            If Err.Number <> 0 Then
                MsgBox("Restore Error: " & Err.Description)
                .CommonDialog1Open.InitialDirectory = CommonDialog_InitialDirectory_stored
                .CommonDialog1Open.Multiselect = True
            End If

        End With

    End Sub

    Friend Sub Backup_Config_files()
        ' Any runtime error, such as a non-numeric backup count or a locked file, ends the sub
        ' silently at errProc, skipping the rest of the rotation and the final copy.
        On Error GoTo errProc

        Dim backup_path As String
        If Str_Config(2) <> "" Then
            backup_path = App_root & "\Sessions\" & Str_Config(2) & "\BackupSettings"
        Else
            backup_path = App_root & "\BackupSettings"
        End If
        My.Computer.FileSystem.CreateDirectory(backup_path)

        ' The limit on kept copies; with a value of 3, slots 01 to 03 survive.
        Dim num_backup_files As Integer = Str_Config(Cfg_Num_Cfg_Backups)

        Dim backup_fname_first As String = backup_path & "\PgmEdit_Config01.txt"

        Dim oUDF As Microsoft.VisualBasic.FileIO.SearchOption = Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly

        Dim sFilePattern2 As String = "PgmEdit_Config??.txt"
        ' The "??" wildcard matches two characters, so only names like PgmEdit_Config07.txt are
        ' returned.
        Dim fileLst2 = My.Computer.FileSystem.GetFiles(backup_path, _
                                                       oUDF, _
                                                       sFilePattern2)
        If fileLst2.Count > 0 Then

            Dim s As String = ""
            For Each file As String In fileLst2
                s = s & file & vbLf
            Next
            ' Drops the trailing vbLf so Split yields no empty last element.
            s = Left(s, Len(s) - 1)

            Dim arr() As String
            arr = Split(s, vbLf)
            ' Zero-padded numbers sort as text in numeric order, so 02 comes after 01 and 10 after
            ' 09.
            Array.Sort(arr)

            Dim fname_no_path As String
            Dim cfgnum As String
            Dim cfgnum_next As Integer
            Dim cfgnum_next_str As String
            Dim j As Integer

            ' Walking from the highest number down renames 02 to 03 before 01 becomes 02, so no
            ' rename lands on a name still in use.
            For j = UBound(arr) To 0 Step -1

                fname_no_path = IO.Path.GetFileName(arr(j))

                If Len(fname_no_path) <> Len(sFilePattern2) Then
                    Continue For
                End If
                ' The pattern is 20 characters long, so Mid reads characters 15 and 16; in
                ' PgmEdit_Config07.txt that gives "07".
                cfgnum = Mid(fname_no_path, Len(sFilePattern2) - 5, 2)
                If Not IsNumeric(cfgnum) Then
                    Continue For
                End If
                If CInt(cfgnum) < 1 Then
                    Continue For
                End If
                ' With a limit of 3, slot 03 is deleted, because shifting it would give 04.
                If CInt(cfgnum) >= num_backup_files Then
                    My.Computer.FileSystem.DeleteFile(arr(j))
                    Continue For
                End If

                ' Pads to two digits so the new name still fits the ?? pattern; 9 becomes "10" and
                ' 3 becomes "03".
                cfgnum_next = CInt(cfgnum) + 1
                If cfgnum_next < 10 Then
                    cfgnum_next_str = "0" & CStr(cfgnum_next)
                Else
                    cfgnum_next_str = CStr(cfgnum_next)
                End If
                My.Computer.FileSystem.RenameFile(arr(j), "PgmEdit_Config" & cfgnum_next_str & ".txt")
            Next

        End If

        ' Slot 01 was emptied by the renames above, so the live settings file always becomes the
        ' newest copy.
        FileCopy(PE_Config_File_PathName, backup_fname_first)


errProc:
    End Sub

End Module
