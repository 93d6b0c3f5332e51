Option Strict Off
Option Explicit On
''' <summary>
''' File > Sessions. A session is the folder App_root\Sessions\&lt;name&gt; holding a copy of the
''' config (PgmEdit_Config.txt: open tabs, bookmarks, recent files, settings) and its
''' BackupSettings. PE_Config_File_PathName stays the one live config; the session's copy is
''' refreshed whenever the user leaves it. Str_Config(2) names the current session.
''' </summary>
Friend Class frmSessions

	Private Function Sessions_Path() As String
		Return App_root & "\Sessions"
	End Function

	Private Sub frmSessions_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Call Update_SessionListBox()

		' A command-line instance never saves its config, so it cannot file a session either.
		If Command_Line_App Then
			ButtonNew.Enabled = False
			ButtonOpen.Enabled = False
			ButtonRename.Enabled = False
		End If

	End Sub

	Private Sub frmSessions_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Me.Dispose()

	End Sub

	''' <summary>
	''' Lists the subfolders of App_root\Sessions that hold a PgmEdit_Config.txt.
	''' </summary>
	Private Sub Update_SessionListBox()

		My.Computer.FileSystem.CreateDirectory(Sessions_Path())
		SessionListBox.Items.Clear()
		For Each folder As String In Directory.GetDirectories(Sessions_Path())
			If File.Exists(folder & "\PgmEdit_Config.txt") Then
				SessionListBox.Items.Add(Path.GetFileName(folder))
			End If
		Next

		If Str_Config(2) = "" Then
			lblCurrent.Text = "Current session: (none)"
		Else
			lblCurrent.Text = "Current session: " & Str_Config(2)
		End If

	End Sub

	Private Function Session_Name_OK(ByVal Session_name As String) As Boolean

		Dim illegal_chars As String = PgmEdit_Globals_h.illegal_chars_M

		If Session_name = "" Then
			MsgBox("Please enter a Session name")
			Return False
		End If

		' The name is a folder name.
		For i As Integer = 1 To Len(illegal_chars)
			If InStr(Session_name, Mid(illegal_chars, i, 1)) > 0 Then
				MsgBox("Session name is also a folder name.  It cannot contain " & Chr(34) & illegal_chars & Chr(34) & " characters")
				Return False
			End If
		Next i

		If Directory.Exists(Sessions_Path() & "\" & Session_name) Then
			MsgBox("This Session name is already used")
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' Saves the live config and copies it into the session's folder. A new user's session has no
	''' name yet; it is filed as "Default Session", so that it can be opened again.
	''' </summary>
	Private Sub File_Current_Session()

		If Str_Config(2) = "" Then Str_Config(2) = "Default Session"
		Update_Str_Config()
		Save_Config()
		My.Computer.FileSystem.CreateDirectory(Sessions_Path() & "\" & Str_Config(2))
		FileCopy(PE_Config_File_PathName, Sessions_Path() & "\" & Str_Config(2) & "\PgmEdit_Config.txt")

	End Sub

	''' <summary>
	''' Files the current session, then goes on in a new one named Session_name, which starts with
	''' the same tabs and settings. No restart.
	''' </summary>
	Friend Sub Create_Session(ByVal Session_name As String)
		File_Current_Session()
		Str_Config(2) = Session_name
		File_Current_Session()
	End Sub

	''' <summary>
	''' Renames the current session; each stored copy holds its own name, so only the current one
	''' can be renamed.
	''' </summary>
	Friend Sub Rename_Session(ByVal Session_name As String)
		If Str_Config(2) <> "" AndAlso Directory.Exists(Sessions_Path() & "\" & Str_Config(2)) Then
			My.Computer.FileSystem.RenameDirectory(Sessions_Path() & "\" & Str_Config(2), Session_name)
		End If
		Str_Config(2) = Session_name
		File_Current_Session()
	End Sub

	''' <summary>
	''' Deletes a session's folder with its config and settings backups.
	''' </summary>
	Friend Sub Delete_Session(ByVal Session_name As String)
		My.Computer.FileSystem.DeleteDirectory(Sessions_Path() & "\" & Session_name, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
	End Sub

	Private Sub ButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click

		On Error GoTo Session_Err

		Dim Session_name As String = Trim(txtSessionName.Text)
		If Not Session_Name_OK(Session_name) Then Exit Sub

		Create_Session(Session_name)
		txtSessionName.Text = ""
		Call Update_SessionListBox()
		Exit Sub

Session_Err:
		MsgBox("Session error: " & Err.Description)
	End Sub

	Private Sub ButtonRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRename.Click

		On Error GoTo Session_Err

		Dim Session_name As String = Trim(txtSessionName.Text)
		If Not Session_Name_OK(Session_name) Then Exit Sub

		Rename_Session(Session_name)
		txtSessionName.Text = ""
		Call Update_SessionListBox()
		Exit Sub

Session_Err:
		MsgBox("Session error: " & Err.Description)
	End Sub

	Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click

		On Error GoTo Session_Err

		If SessionListBox.SelectedIndex < 0 Then
			MsgBox("Please select a Session")
			Exit Sub
		End If
		Dim Session_name As String = SessionListBox.Text
		If Session_name = Str_Config(2) Then
			MsgBox("The current Session cannot be deleted")
			Exit Sub
		End If
		If MsgBox("Delete Session " & Chr(34) & Session_name & Chr(34) & " with its settings backups?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

		Delete_Session(Session_name)
		Call Update_SessionListBox()
		Exit Sub

Session_Err:
		MsgBox("Session error: " & Err.Description)
	End Sub

	''' <summary>
	''' Files the current session, puts the selected session's config in place of the live one and
	''' restarts with "-s", as Restore_Settings does.
	''' </summary>
	Private Sub ButtonOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpen.Click

		On Error GoTo Session_Err

		If SessionListBox.SelectedIndex < 0 Then
			MsgBox("Please select a Session")
			Exit Sub
		End If
		Dim Session_name As String = SessionListBox.Text
		If Session_name = Str_Config(2) Then
			MsgBox("This Session is already open")
			Exit Sub
		End If

		If frmPgmEditWindow.Save_modified_files_and_Return_Cancel_Operation() Then
			Exit Sub
		End If

		File_Current_Session()
		FileCopy(Sessions_Path() & "\" & Session_name & "\PgmEdit_Config.txt", PE_Config_File_PathName)
		' Path.Combine: under Mono a "\" in the path of the started program leaves it without its
		' own folder, where it finds NetSpell.SpellChecker.dll.
		Process.Start(Path.Combine(ExePath, ExeName), "-s")
		' Set before Close, so closing saves nothing over the config just put in place.
		frmPgmEditWindow_Close_in_Process = True
		Me.Close()
		' The main window closes once this dialog has ended, from its own message loop.
		frmPgmEditWindow.BeginInvoke(New MethodInvoker(AddressOf frmPgmEditWindow.Close))
		Exit Sub

Session_Err:
		MsgBox("Session error: " & Err.Description)
	End Sub

End Class
