' Edits the languages of Lang_Info_Array. Selecting a list item fills the fields and the keyword
' box from that entry and its keyword file. Save, New and Delete write or remove files, then call
' Reload_Languages, which rebuilds the array, re-applies the current tab's language and refills
' the list. Refilling reselects a language by name, so SelectedIndexChanged runs again and the
' fields show the reloaded entry. kw_ext is set on each selection and again after a save, and it
' names the keyword file that Save writes.
Option Strict Off
Option Explicit On
''' <summary>
''' Tools &gt; Language Settings: shows each language of Lang_Info_Array with its keyword file.
''' Built-in languages are defined in code, so only their keywords can be edited; languages from
''' App_root\LangSet\&lt;name&gt;.settings can be edited, added and deleted. Saves by itself.
''' </summary>
Friend Class frmLanguageSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Extension (with its dot) of the keyword file shown, "" for a language with no extension.
    ''' </summary>
    Dim kw_ext As String = ""

    Private Sub frmLanguageSettings_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Fill_Language_List(Lang_Info_Array(CL_inx).Lname)
    End Sub

    ' List item i shows Lang_Info_Array(i + 1).
    Private Sub Fill_Language_List(ByVal select_name As String)
        lstLanguages.Items.Clear()
        For i As Integer = 1 To UBound(Lang_Info_Array)
            lstLanguages.Items.Add(Lang_Info_Array(i).Lname)
        Next
        ' FindStringExact gives -1 when no item matches, so Math.Max falls back to the first item.
        ' Clear left no selection, so setting the index raises SelectedIndexChanged, which fills
        ' the fields.
        lstLanguages.SelectedIndex = Math.Max(lstLanguages.FindStringExact(select_name), 0)
    End Sub

    ''' <summary>
    ''' Re-reads the language list after a .settings file changed and refreshes the current tab's
    ''' language, whose index may have moved.
    ''' </summary>
    Private Sub Reload_Languages(ByVal select_name As String)
        InitializeLanguage_Info_Array()
        ' The array was rebuilt, so the tab's language is looked up again by its menu item name
        ' rather than kept by index. This is done only when tab_num_sel is above 0.
        If tab_num_sel > 0 Then Set_Language_and_Color(TS_MenuItem(tab_num_sel).Name)
        Fill_Language_List(select_name)
    End Sub

    Private Function Settings_File(ByVal lang_name As String) As String
        Return App_root & "\LangSet\" & lang_name & ".settings"
    End Function

    Private Sub lstLanguages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLanguages.SelectedIndexChanged
        Dim inx As Integer = lstLanguages.SelectedIndex + 1
        ' With no selection, for example while the list is cleared, SelectedIndex is -1, which
        ' gives 0 here, and the fields keep their text.
        If inx < 1 Then Exit Sub
        With Lang_Info_Array(inx)
            txtExtensions.Text = Trim(.Extensions)
            txtBlockStart.Text = .BlockCommentStart
            txtBlockEnd.Text = .BlockCommentEnd
            txtEol1.Text = .EolComment1
            txtEol2.Text = .EolComment2
            cbCaseSensitive.Checked = .CaseSensitive
            ' The keyword file colouring reads for the first extension, else a new one named after it.
            kw_ext = ""
            If Trim(.Extensions) <> "" Then
                ' For example, Extensions " c h " gives first_ext ".c".
                Dim first_ext As String = "." & Split(Trim(.Extensions))(0)
                kw_ext = GetExt_with_KeyWord_file(first_ext)
                If kw_ext = "" Then kw_ext = first_ext
            End If
        End With
        ' Entries up to Languages_Built_In are built in, and for them only the keyword box stays
        ' editable.
        Dim built_in As Boolean = inx <= Languages_Built_In
        For Each txt As TextBox In New TextBox() {txtExtensions, txtBlockStart, txtBlockEnd, txtEol1, txtEol2}
            txt.ReadOnly = built_in
        Next
        cbCaseSensitive.Enabled = Not built_in
        ButtonDelete.Enabled = Not built_in
        txtKeyWords.Text = ""
        txtKeyWords.Enabled = (kw_ext <> "")
        If kw_ext = "" Then
            lblKeyWords.Text = "Keywords (enter an extension first)"
        Else
            lblKeyWords.Text = "Keywords, one per line (KeyWords" & kw_ext & ")"
            If File.Exists(KeyWordsPath & "\KeyWords" & kw_ext) Then
                txtKeyWords.Text = File.ReadAllText(KeyWordsPath & "\KeyWords" & kw_ext, System.Text.Encoding.Default)
            End If
        End If
        ' Clearing the note here means any message must be set after a reload, because the reload
        ' reselects the list.
        lblNote.Text = ""
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        On Error GoTo ErrHandler
        Dim inx As Integer = lstLanguages.SelectedIndex + 1
        If inx < 1 Then Exit Sub
        Dim lang_name As String = Lang_Info_Array(inx).Lname
        If inx > Languages_Built_In Then
            Dim block_start As String = Trim(txtBlockStart.Text)
            Dim block_end As String = Trim(txtBlockEnd.Text)
            If (block_start = "") <> (block_end = "") Then
                MsgBox("Please enter both the block comment start and end, or neither")
                Exit Sub
            End If
            ' Lowercases the text, turns each run of spaces and dots into one space, and splits
            ' it, so ".C  .h" becomes {"c", "h"}. Empty text splits to {""}, which the next check
            ' catches.
            Dim exts() As String = Split(Trim(Regex.Replace(LCase(txtExtensions.Text), "[\s.]+", " ")))
            If exts(0) = "" Then
                MsgBox("Please enter at least one file extension")
                Exit Sub
            End If
            ' Seven lines, CrLf between them and none after the last, as InitializeLanguage_Info_Array reads them.
            Dim lines() As String = {lang_name, " " & Join(exts) & " ", block_start, block_end, _
                                     Trim(txtEol1.Text), Trim(txtEol2.Text), CStr(cbCaseSensitive.Checked)}
            File.WriteAllText(Settings_File(lang_name), Join(lines, vbCrLf), System.Text.Encoding.Default)
            InitializeLanguage_Info_Array()
            ' The extensions may have changed, so the keyword file name is worked out again from
            ' the rebuilt array. For a built-in language, kw_ext stays as the selection set it.
            kw_ext = GetExt_with_KeyWord_file("." & exts(0))
            If kw_ext = "" Then kw_ext = "." & exts(0)
        End If
        ' Any space, tab or line break separates keywords, and the file gets one keyword per line
        ' with a closing CR LF, so "if  then" is written as "if" and "then".
        Dim words() As String = txtKeyWords.Text.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        File.WriteAllText(KeyWordsPath & "\KeyWords" & kw_ext, Join(words, vbCrLf) & vbCrLf, System.Text.Encoding.Default)
        Reload_Languages(lang_name)
        ' Update_Colors is private to the main window; the whole-text colour pass redraws this tab.
        If Add_Color_to_Rtf AndAlso frmPgmEditWindow.Current_rtb IsNot Nothing Then
            frmPgmEditWindow.TextChanged_Inhibit = True
            Highlight_Current_rtb()
            frmPgmEditWindow.TextChanged_Inhibit = False
        End If
        ' This is set after the reload, because the reload's selection change clears lblNote.
        lblNote.Text = "Saved. Other open files show the change when next loaded."
        Exit Sub
ErrHandler:
        MsgBox("Language Settings Save Error: " & Err.Description)
    End Sub

    Private Sub ButtonNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNew.Click
        On Error GoTo ErrHandler
        ' InputBox returns an empty string on Cancel, which the next line treats as no name.
        Dim lang_name As String = Trim(InputBox("Name of the new language (used as its file name):", "New Language"))
        If lang_name = "" Then Exit Sub
        ' The name becomes a file name through Settings_File, so characters invalid in file names
        ' are refused. A name already listed is refused too, and FindStringExact ignores case when
        ' it compares.
        If lang_name.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse lstLanguages.FindStringExact(lang_name) >= 0 Then
            MsgBox("Please enter a valid file name that is not already a language name")
            Exit Sub
        End If
        ' The new language has no extensions, no comment markers and CaseSensitive False, in the
        ' seven-line layout that Save writes.
        File.WriteAllText(Settings_File(lang_name), Join({lang_name, "  ", "", "", "", "", "False"}, vbCrLf), System.Text.Encoding.Default)
        Reload_Languages(lang_name)
        Exit Sub
ErrHandler:
        MsgBox("Language Settings New Error: " & Err.Description)
    End Sub

    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        On Error GoTo ErrHandler
        Dim inx As Integer = lstLanguages.SelectedIndex + 1
        ' This also exits when nothing is selected, since inx is then 0.
        If inx <= Languages_Built_In Then Exit Sub
        Dim lang_name As String = Lang_Info_Array(inx).Lname
        If MsgBox("Delete the language " & lang_name & "?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        File.Delete(Settings_File(lang_name))
        Reload_Languages("")
        Exit Sub
ErrHandler:
        MsgBox("Language Settings Delete Error: " & Err.Description)
    End Sub

    Private Sub frmLanguageSettings_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

End Class
