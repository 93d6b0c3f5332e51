' Lets the user save the keystrokes recorded in the program edit window as a named file under
' App_root's Macros folder. On load it lists that folder's file names and shows the recorded text.
' Saving checks the name, asks before overwriting, writes the file, then disables further saving,
' stores the name in Str_Config(88), refreshes the list and selects the new entry. F1 or the help
' button opens the macros help.
Option Strict Off
Option Explicit On

Friend Class frmMacrosSR

	''' <summary>
	''' Used by the loops in the save handler; Update_MacroListBox declares its own local i that
	''' hides this one.
	''' </summary>
	Dim i As Integer

    Dim file_count As Integer
    Dim List_box_empty As Boolean

    ''' <summary>
    ''' Holds bare file names without the folder path, in the order GetFiles returned them; an empty
    ''' folder leaves it untouched.
    ''' </summary>
    Dim file_array() As String
    Dim form_loaded As Boolean = False


    Private Sub frmMacrosSR_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call Update_MacroListBox()

        MacroText_rtb.Text = frmPgmEditWindow.Keystrokes_to_Send

        txtMacroName.Focus()

        form_loaded = True

    End Sub

    Private Sub frmMacrosSR_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Dispose()

    End Sub

    Private Sub frmMacrosSR_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Call Open_Macros_Help()
    End Sub

    Private Sub frmMacrosSR_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            Call Open_Macros_Help()
        End If
    End Sub

    Private Sub Update_MacroListBox()

        ' Any error while reading the folder, such as a missing Macros folder, jumps to the
        ' message box and leaves the list box as it was.
        On Error GoTo GetFiles_Err

        Dim found_files As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(App_root & "\Macros")
        file_count = found_files.Count
        List_box_empty = (file_count = 0)

        If file_count > 0 Then
            ' For example, three files give indices 0 to 2.
            ReDim file_array(file_count - 1)
            Dim i As Integer = 0
            For Each foundFile As String In found_files
                file_array(i) = IO.Path.GetFileName(foundFile)
                i += 1
            Next
            MacroListBox.Items.Clear()
            MacroListBox.Items.AddRange(file_array)
        Else
            MacroListBox.Items.Clear()
        End If

        Exit Sub

GetFiles_Err:
        MsgBox("SR Update_MacroListBox GetFiles error: " & Err.Description)
    End Sub


    Private Sub ButtonSaveRecording_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveRecording.Click

        '****  subroutine to save recorded to a user specified file in macros folder ****

        Dim Macro_name As String = Trim(txtMacroName.Text)

        Dim x, file_num As Integer
        Dim response As Integer
        Dim illegal_chars As String
        Dim temp_str As String


        If Macro_name = "" Then
            MsgBox("Please enter a Macro name")
            Exit Sub
        End If

        'NOTE: DBMacEdit illegal chars also hold for Save-Recording

        illegal_chars = PgmEdit_Globals_h.illegal_chars_M
        ' x is a flag set to 1 at the first illegal character found, so only one message is shown.
        x = 0

        ' Mid is 1-based, so i runs from 1 to Len to test each illegal character separately.
        For i = 1 To Len(illegal_chars)
            If InStr(Macro_name, Mid(illegal_chars, i, 1)) > 0 Then
                MsgBox("Macro name is also a file-name.  It cannot contain " & Chr(34) & illegal_chars & Chr(34) & " characters")
                x = 1 : Exit For
            End If
        Next i

        If x = 1 Then Exit Sub

        If System.IO.File.Exists(App_root & "\Macros\" & Macro_name) Then
            response = MsgBox("This Macro name is already used.  Do you wish to Overwrite the file?", MsgBoxStyle.YesNoCancel)
            ' Yes falls through and overwrites; No and Cancel both stop without writing.
            Select Case response
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Cancel
                    Exit Sub
            End Select
        End If

        temp_str = frmPgmEditWindow.Keystrokes_to_Send
        If Not temp_str = "" Then
            ' Puts a carriage return before each line feed so the file gets Windows-style line
            ' breaks.
            temp_str = Replace(temp_str, Chr(10), Chr(13) & Chr(10))
        End If

        file_num = FreeFile()
        ' OpenMode.Output creates the file or truncates an existing one.
        FileOpen(file_num, App_root & "\Macros\" & Macro_name, OpenMode.Output)
        ' Print writes the text without adding a line break at the end.
        Print(file_num, temp_str)
        FileClose(file_num)

        ButtonSaveRecording.Enabled = False
        frmPgmEditWindow.mnuSaveRecording.Enabled = False
        Str_Config(88) = Macro_name
        Call Update_MacroListBox()

        ' Looks up the saved name in the refreshed file_array; setting Text selects the matching
        ' list item.
        For i = 0 To UBound(file_array)
            If file_array(i) = Macro_name Then
                MacroListBox.Text = file_array(i)
                Exit For
            End If
        Next i

    End Sub

End Class
