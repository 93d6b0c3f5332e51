Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the tab's text to file_name with the line ends of fmt (0 Windows CR LF, 1 Unix LF,
    ''' 2 Mac CR; 3 Mixed and 4 are written as CR LF and stored as 0) and the encoding the file was
    ''' loaded with (File_UTF). The old file is first backed up per Str_Config(74) and (75). A tab in
    ''' hex view is refused, since its text is the dump and not the file. Errors go to the caller.
    ''' </summary>
    Private Sub File_Save_based_on_format(ByVal rtb_number As Integer, ByVal file_name As String, ByVal fmt As Integer)
        If Hex_View_rtb(rtb_number) Then
            Throw New Exception("Hex view is not saved - use Save As")
        End If

        ' 74: 0 no backup, 1 backup at the first save of the tab only, 2 backup at every save.
        ' 75: 0 in App_root\BackupFiles, 1 in the file's own folder.
        If File.Exists(file_name) Then
            If Str_Config(74) = "2" OrElse (Str_Config(74) = "1" AndAlso File_Backup_Count(rtb_number) = 0) Then
                Dim backup_path As String
                If Str_Config(75) = "1" Then
                    backup_path = Path.GetDirectoryName(file_name)
                Else
                    backup_path = App_root & "\BackupFiles"
                End If
                ' Backup_User_files quits without a copy when the folder is missing.
                Directory.CreateDirectory(backup_path)
                Backup_User_files(backup_path, file_name)
                File_Backup_Count(rtb_number) += 1
            End If
        End If

        ' The box holds LF line ends (under Mono it keeps the line ends it was loaded with, so
        ' CR LF and CR are made LF first).
        Dim text_out As String = Replace(Replace(RTB_Array(rtb_number).Text, vbCrLf, vbLf), vbCr, vbLf)
        Select Case fmt
            Case 1
            Case 2
                text_out = Replace(text_out, vbLf, vbCr)
            Case Else
                text_out = Replace(text_out, vbLf, vbCrLf)
                fmt = 0
        End Select

        ' Encoding.Default is what load_file reads an ANSI file with. Only UTF-8 and UTF-16 get a
        ' byte order mark (Encoding.Default has one under Mono).
        Dim enc As Encoding = Encoding.Default
        Select Case File_UTF(rtb_number)
            Case 1
                enc = Encoding.UTF8
            Case 2
                enc = Encoding.Unicode
            Case 3
                enc = Encoding.BigEndianUnicode
        End Select
        Dim bom() As Byte = {}
        If File_UTF(rtb_number) >= 1 AndAlso File_UTF(rtb_number) <= 3 Then bom = enc.GetPreamble()
        Dim bytes() As Byte = enc.GetBytes(text_out)
        Using fs As New FileStream(file_name, FileMode.Create, FileAccess.Write)
            fs.Write(bom, 0, bom.Length)
            fs.Write(bytes, 0, bytes.Length)
        End Using

        File_Format(rtb_number) = fmt
        If rtb_number = tab_num_sel Then
            StatusBar_Win.Text = File_Format_Str(fmt)
            StatusBar_UTF.Text = File_UTF_Str(File_UTF(rtb_number))
        End If
    End Sub

End Class
