Option Strict Off
Option Explicit On
''' <summary>
''' Macros > Saved Macros - Load / Edit. Lists the macro files of App_root\Macros. Load makes the
''' selected macro the active one (Str_Config(88)) that Play Macro plays, and puts it first in the
''' recent macros (Str_Config(161-170)); Save writes the edited text under the typed name; Delete
''' removes the selected file. Load does not play: SendKeys would go to this dialog.
''' </summary>
Friend Class frmMacros

	Private Sub frmMacros_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Call Update_MacroListBox()

		' Selecting the active macro shows its name and text.
		If MacroListBox.Items.Contains(Str_Config(88)) Then
			MacroListBox.SelectedItem = Str_Config(88)
		End If

	End Sub

	Private Sub frmMacros_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Me.Dispose()

	End Sub

	Private Sub frmMacros_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
		Call Open_Macros_Help()
	End Sub

	Private Sub frmMacros_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = System.Windows.Forms.Keys.F1 Then
			Call Open_Macros_Help()
		End If
	End Sub

	Private Sub Update_MacroListBox()

		On Error GoTo GetFiles_Err

		MacroListBox.Items.Clear()
		For Each foundFile As String In My.Computer.FileSystem.GetFiles(App_root & "\Macros")
			MacroListBox.Items.Add(IO.Path.GetFileName(foundFile))
		Next

		Exit Sub

GetFiles_Err:
		MsgBox("Update_MacroListBox GetFiles error: " & Err.Description)
	End Sub

	Private Sub MacroListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MacroListBox.SelectedIndexChanged

		On Error GoTo Read_Err

		If MacroListBox.SelectedIndex < 0 Then Exit Sub
		txtMacroName.Text = MacroListBox.Text
		' Read with the system's ANSI code page, as Macro_Run does.
		MacroText_rtb.Text = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & MacroListBox.Text, System.Text.Encoding.Default)
		Exit Sub

Read_Err:
		MsgBox("Macro read error: " & Err.Description)
	End Sub

	Private Sub ButtonLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLoad.Click

		On Error GoTo Load_Err

		If MacroListBox.SelectedIndex < 0 Then
			MsgBox("Please select a Macro")
			Exit Sub
		End If

		Dim Macro_name As String = MacroListBox.Text

		' As Macro_Run does, without playing.
		With frmPgmEditWindow
			.Keystrokes_to_Send = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & Macro_name, System.Text.Encoding.Default)
			Str_Config(88) = Macro_name
			.mnuSaveRecording.Enabled = False
			.mnuPlayMacro.Enabled = True
			Add_Recent_Doc(Macro_name, 161)
			.mnuMacros_DropDown(Nothing, Nothing)
		End With

		Me.DialogResult = Windows.Forms.DialogResult.OK
		Exit Sub

Load_Err:
		MsgBox("Macro load error: " & Err.Description)
	End Sub

	Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click

		On Error GoTo Save_Err

		Dim Macro_name As String = Trim(txtMacroName.Text)
		Dim illegal_chars As String = PgmEdit_Globals_h.illegal_chars_M
		Dim response As Integer
		Dim temp_str As String
		Dim file_num As Integer

		If Macro_name = "" Then
			MsgBox("Please enter a Macro name")
			Exit Sub
		End If

		' The name is a file name, under the same rule as Save Recording.
		For i As Integer = 1 To Len(illegal_chars)
			If InStr(Macro_name, Mid(illegal_chars, i, 1)) > 0 Then
				MsgBox("Macro name is also a file-name.  It cannot contain " & Chr(34) & illegal_chars & Chr(34) & " characters")
				Exit Sub
			End If
		Next i

		If System.IO.File.Exists(App_root & "\Macros\" & Macro_name) Then
			' Only Yes goes on to the write.
			response = MsgBox("This Macro name is already used.  Do you wish to Overwrite the file?", MsgBoxStyle.YesNoCancel)
			If response <> MsgBoxResult.Yes Then Exit Sub
		End If

		' The box holds LF line ends; the file gets CR LF, as Save Recording writes it.
		temp_str = Replace(MacroText_rtb.Text, Chr(10), Chr(13) & Chr(10))

		file_num = FreeFile()
		FileOpen(file_num, App_root & "\Macros\" & Macro_name, OpenMode.Output)
		Print(file_num, temp_str)
		FileClose(file_num)

		' The active macro is played from Keystrokes_to_Send, so it takes the new text at once.
		If Macro_name = Str_Config(88) Then
			frmPgmEditWindow.Keystrokes_to_Send = My.Computer.FileSystem.ReadAllText(App_root & "\Macros\" & Macro_name, System.Text.Encoding.Default)
		End If

		Call Update_MacroListBox()
		MacroListBox.SelectedItem = Macro_name
		Exit Sub

Save_Err:
		MsgBox("Macro save error: " & Err.Description)
	End Sub

	Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click

		On Error GoTo Delete_Err

		If MacroListBox.SelectedIndex < 0 Then
			MsgBox("Please select a Macro")
			Exit Sub
		End If

		Dim Macro_name As String = MacroListBox.Text
		If MsgBox("Delete Macro " & Chr(34) & Macro_name & Chr(34) & "?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

		System.IO.File.Delete(App_root & "\Macros\" & Macro_name)
		txtMacroName.Text = ""
		MacroText_rtb.Text = ""
		Call Update_MacroListBox()
		' The recent macros and Str_Config(88) drop a missing file on their own.
		frmPgmEditWindow.mnuMacros_DropDown(Nothing, Nothing)
		Exit Sub

Delete_Err:
		MsgBox("Macro delete error: " & Err.Description)
	End Sub

End Class
