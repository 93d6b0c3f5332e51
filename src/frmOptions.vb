#Region " frmOptions Class "

Friend Class frmOptions
    Inherits System.Windows.Forms.Form
    Dim FontSiz_Initial As Single
    Dim FontName_Initial As String = ""
    ''' <summary>
    ''' Working font size held at twice the point size, so half-point choices stay whole numbers,
    ''' e.g. 9.5 points is held as 19; shared by the preview, the font dialog and the value saved on
    ''' OK.
    ''' </summary>
    Dim fs_font_sz_up_down As Single
    ''' <summary>
    ''' Becomes True only at the end of Load, so handlers that fire while Load sets initial control
    ''' values can tell those from user changes.
    ''' </summary>
    Dim form_loaded As Boolean = False
    Dim font_example_text As String = _
         " abcjklABCDEFGHIJKLMNOPQRSTUVWXYZ" & vbLf & " 0123456789!@#$%^&*()_-+=|\{}[]<>"
    ''' <summary>
    ''' Dictionary index as loaded, so OK can tell whether the user picked a different dictionary.
    ''' </summary>
    Dim SC79_init As String = ""
    ''' <summary>
    ''' Font name chosen in this dialog; starts as the saved name and changes only when the font
    ''' dialog returns OK.
    ''' </summary>
    Dim FontDialog_font_name As String = ""

    ''' <summary>
    ''' Copies each Str_Config entry into its control; Str_Config holds every setting as a string,
    ''' with booleans as "True"/"False" and choices as digit codes. ButtonOK_Click writes the same
    ''' indexes back in the same formats.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal eventSender As System.Object, _
                          ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim split_string() As String

        ' initialize Options form
        txtLHmargin.Text = Str_Config(19)
        cbTabExpand.Checked = Str_Config(20)
        txtSpaces.Text = Str_Config(21)
        txtRHmargin.Text = Str_Config(22)
        cbPreviewHex.Checked = Str_Config(23)
        '        Str_Config(27); font name to use
        cbAutoIndent.Checked = Str_Config(28)
        txtDateFormat.Text = Str_Config(29)     ' Date format
        ' Stored index selects one of the five fixed date-time samples added in the designer.
        txtDateTimeFormat.SelectedIndex = CInt(Str_Config(70))  'Str_Config(70) = Date Time Format Prog Edit No
        '        Str_Config(71); web or local source of Help
        '        Str_Config(72); version check enable
        '        Str_Config(73); version check interval days
        '        Str_Config(74); Backup Off, For first save, for every save
        '        Str_Config(75); Backup files in separate folder for all files
        '        Str_Config(76); Settings backups max number of sets
        '        Str_Config(77); File backups max number
        '        Str_Config(78); Line Change Indicators max number

        If SpellCk.Spell_Enable = True Then
            Dim end_of_list As String()
            end_of_list = Dic_file_Array()
            txtSpellDictionary.Items.AddRange(end_of_list)
            ' The dictionary list is filled and selected only when spell checking is enabled;
            ' otherwise the combo stays empty.
            txtSpellDictionary.SelectedIndex = CInt(Str_Config(79))
        End If
        ' Captured even when spell checking is off, so the comparison in OK always has a starting
        ' value.
        SC79_init = Str_Config(79)      ' initial value
        cbOverwrite.Checked = Str_Config(84)
        ' --------------------------------------------------------------------------

        If Str_Config(71) = "0" Then
            rbBuiltIn.Checked = True
        Else
            rbWeb.Checked = True
        End If
        cbVersionCheckEna.Checked = Str_Config(72)
        ' Set directly here because the CheckedChanged handler ignores changes made before
        ' form_loaded is True.
        txtDays.Enabled = CBool(Str_Config(72))
        txtDays.Text = Str_Config(73)

        If Str_Config(74) = "0" Then
            rbBackupOff.Checked = True
        ElseIf Str_Config(74) = "1" Then
            rbFirstSave.Checked = True
        ElseIf Str_Config(74) = "2" Then
            rbEverySave.Checked = True
        End If
        If Str_Config(75) = "0" Then
            rbBackupFilesFolder.Checked = True
        ElseIf Str_Config(75) = "1" Then
            rbFileFolder.Checked = True
        End If
        txtSettingsBackups.Text = Str_Config(76)
        txtFileBackups.Text = Str_Config(77)
        txtChangesMax.Text = Str_Config(78)

        ' Entry 26 is space-separated and starts with the doubled size, e.g. "19 ..." gives 19 / 2
        ' = 9.5 and selects the "9.5" item.
        split_string = Split(Str_Config(26))
        DomainUpDown1.SelectedItem = CStr(CSng(split_string(0)) / 2)
        FontSiz_Initial = CSng(split_string(0))   'save a copy of the initial font size
        fs_font_sz_up_down = FontSiz_Initial
        FontName_Initial = Str_Config(27)      'save a copy
        FontDialog_font_name = Str_Config(27)
        ButtonFont.Text = FontName_Initial
        Example_rtb.Text = font_example_text
        Update_Example_rtb()
        form_loaded = True
    End Sub
    ''' <summary>
    ''' Renders the sample text in the working font by building RTF, then puts the shared RTF header
    ''' back to the session font so other code that uses RTF_header still gets the session values.
    ''' </summary>
    Private Sub Update_Example_rtb()

        ' Add the RTF header
        Assign_RTF_header(FontDialog_font_name, CInt(fs_font_sz_up_down))
        Example_rtb.Text = Add_Escape_chars(Example_rtb.Text)
        ' Each line feed becomes an RTF paragraph mark so the two sample lines stay separate.
        If Example_rtb.Text <> "" Then Example_rtb.Text = Replace(Example_rtb.Text, vbLf, "\par" & vbCr & vbLf)
        With Example_rtb
            ' After Rtf is set, Text reads back as plain text again, which lets later calls escape
            ' and rebuild it.
            .Rtf = RTF_header & Example_rtb.Text & "\par" & vbCr & vbLf & "}"
        End With

        ' Restore RTF header
        Assign_RTF_header(Font_Name_SessionFixed, Font_Size_SessionFixed)

    End Sub

    Private Sub frmOptions_FormClosing(ByVal eventSender As System.Object, _
    ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The form is disposed as soon as it closes, so its controls cannot be read after it is
        ' shown.
        Me.Dispose()
    End Sub

    Private Sub frmOptions_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        Open_Options_Help()
    End Sub

    Private Sub frmOptions_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then Open_Options_Help()
    End Sub

    Private Sub DomainUpDown1_SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DomainUpDown1.SelectedItemChanged
        '     val(DomainUpDown1.Text) = font display point size
        '     fs_font_sz_up_down = font size  (2x display point size)
        fs_font_sz_up_down = CSng(DomainUpDown1.Text) * 2
        Update_Example_rtb()
    End Sub

    ''' <summary>
    ''' Opens the font dialog only to choose a font name. Its minimum and maximum size are both set
    ''' to the current size, so the size list offers nothing else; the size itself is changed only
    ''' through the up-down control.
    ''' </summary>
    Private Sub ButtonFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFont.Click
        ' Define font_size and font_name displayed on Options form
        '     fs_font_sz_up_down = font size  (2x display point size to recognize half point size)
        '     val(DomainUpDown1.Text) = font display point size
        '     Font Dialog size is only set in half point increments
        Dim font_size_0_5_increments, response As Double

        font_size_0_5_increments = fs_font_sz_up_down / 2
        FontDialog1.Font = New System.Drawing.Font(FontDialog_font_name, CSng(font_size_0_5_increments), _
                                                   System.Drawing.FontStyle.Regular, _
                                                   System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' CInt rounds, so a 9.5-point size pins the dialog to a whole number of points, while the
        ' doubled value is left untouched.
        FontDialog1.MaxSize = CInt(fs_font_sz_up_down / 2)
        FontDialog1.MinSize = CInt(fs_font_sz_up_down / 2)
        FontDialog1.FixedPitchOnly = cbFixedWidth.Checked
        response = FontDialog1.ShowDialog
        ' On Cancel the name, the button caption and the preview all stay as they were.
        If response = System.Windows.Forms.DialogResult.Cancel Then
            Exit Sub

        Else
            FontDialog_font_name = FontDialog1.Font.Name
            ButtonFont.Text = FontDialog_font_name
            ButtonOK.Focus()
            Update_Example_rtb()
        End If

    End Sub

    Private Sub FontDialog1_HelpRequest(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontDialog1.HelpRequest
        MsgBox("Select the desired Font and click OK.  Note that the Font style " _
               & "and Size sections are not used - Font style is always ""Regular"" " _
               & "and ""Size"" can be adjusted in the Options dialog.")
    End Sub

    ''' <summary>
    ''' Checks each input in turn. The first failure shows a message and leaves the dialog open,
    ''' because DialogResult is set only at the end. After every check passes, the values are
    ''' written to Str_Config and the preview sizes are worked out again.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal eventSender As System.Object, _
                               ByVal eventArgs As System.EventArgs) Handles ButtonOK.Click

        ' Menu option ok button for user settings
        ' When active, closes the Options menu form and accepts the options values

        Dim save_fontSz, fs_14char As Integer

        ' Check Tab size as positive integer
        If Not IsNumeric(txtSpaces.Text) Then
            MsgBox("Please enter a positive integer for Tab size")
            Exit Sub
        Else : If CInt(txtSpaces.Text) <= 0 Then
                MsgBox("Please enter a positive integer for Tab size")
                Exit Sub
            End If
        End If
        ' Check LH margin is integer >= 1
        If (Not IsNumeric(txtLHmargin.Text)) OrElse (CInt(txtLHmargin.Text) < 1) Then
            MsgBox("Please enter a Left margin integer >= 1")
            Exit Sub
        End If
        ' Check RH margin is integer > LH margin
        If (Not IsNumeric(txtRHmargin.Text)) OrElse _
            (CInt(txtRHmargin.Text) <= CInt(txtLHmargin.Text)) Then
            MsgBox("Please enter a Right margin number greater than the Left margin number")
            Exit Sub
        End If

        ' day range limited to 1-99
        If (Not IsNumeric(txtDays.Text)) OrElse (CInt(txtDays.Text) < 1) Then
            MsgBox("Please enter an integer from 1 to 99 for PgmEdit Version check - days")
            Exit Sub
        End If

        ' Settings backups range limited to 1-9
        If (Not IsNumeric(txtSettingsBackups.Text)) OrElse (CInt(txtSettingsBackups.Text) < 1) Then
            MsgBox("Please enter an integer from 1 to 9 for Settings backups: files (maximum)")
            Exit Sub
        End If

        ' File backups range limited to 1-9
        If (Not IsNumeric(txtFileBackups.Text)) OrElse (CInt(txtFileBackups.Text) < 1) Then
            MsgBox("Please enter an integer from 1 to 9 for File backups: files (maximum)")
            Exit Sub
        End If

        ' Change Indicators range limited to 0-99
        If (Not IsNumeric(txtChangesMax.Text)) OrElse (CInt(txtChangesMax.Text) < 0) Then
            MsgBox("Please enter an integer from 0 to 99 for Change Indicators (maximum)")
            Exit Sub
        End If

        ' OK to apply menu options
        TabExpand = cbTabExpand.Checked
        TabSize = CInt(txtSpaces.Text)
        ' The restart notice for tab spacing shows only when tabs are kept as tab characters and
        ' the size differs from the stored value.
        If TabExpand = False And txtSpaces.Text <> Str_Config(21) Then
            Assign_RTF_header(Font_Name_SessionFixed, Font_Size_SessionFixed)
            MsgBox("Tab spacing changes will take effect when ProgramEdit is restarted")
        End If

        ' Update Str_Config
        Str_Config(19) = txtLHmargin.Text
        Str_Config(20) = CStr(cbTabExpand.Checked)
        Str_Config(21) = txtSpaces.Text   'space between two tab stops
        Str_Config(22) = txtRHmargin.Text

        Str_Config(23) = CStr(cbPreviewHex.Checked)
        Str_Config(28) = CStr(cbAutoIndent.Checked)
        Str_Config(29) = txtDateFormat.Text
        Str_Config(70) = CStr(txtDateTimeFormat.SelectedIndex)

        ' Get spell checker dictionary setting
        If Spell_Enable = True Then
            Str_Config(79) = CStr(txtSpellDictionary.SelectedIndex)
            ' Compares index strings, so re-selecting the original dictionary gives no notice.
            If Str_Config(79) <> SC79_init Then
                MsgBox("Spell Check Dictionary change will take effect when ProgramEdit is restarted")
            End If
        End If

        Str_Config(84) = CStr(cbOverwrite.Checked)

        ' Written back with the same "0"/"1" and "0"/"1"/"2" codes that Load reads.
        If rbBuiltIn.Checked = True Then Str_Config(71) = "0" Else Str_Config(71) = "1"
        Str_Config(72) = CStr(cbVersionCheckEna.Checked)
        Str_Config(73) = Trim(txtDays.Text)

        If rbBackupOff.Checked = True Then
            Str_Config(74) = "0"
        ElseIf rbFirstSave.Checked = True Then
            Str_Config(74) = "1"
        Else : Str_Config(74) = "2"
        End If

        If rbBackupFilesFolder.Checked = True Then
            Str_Config(75) = "0"
        Else : Str_Config(75) = "1"
        End If
        Str_Config(76) = txtSettingsBackups.Text
        Str_Config(77) = txtFileBackups.Text
        ' Change markers are redrawn only when the maximum actually changed.
        If Str_Config(78) <> txtChangesMax.Text Then
            Str_Config(78) = txtChangesMax.Text
            Refresh_File_LineChange_Bars(False)  '<change indicators display>
        End If

        '**************** Font calculations for word wrap and file size

        Example_rtb.Text = font_example_text
        ' Font_Calc fills save_fontSz and fs_14char by reference; both start at zero here.
        Font_Calc(Example_rtb, save_fontSz, fs_14char)  'save_fontSz & fs_14char have point values
        ' Keeps the layout Load expects: doubled size first, then the two computed values,
        ' separated by single spaces.
        Str_Config(26) = CStr(fs_font_sz_up_down) & " " & save_fontSz & " " & fs_14char

        Str_Config(27) = FontDialog_font_name

        ' Reissue the user msg font change take effect when ProgramEdit is restarted
        If fs_font_sz_up_down <> Font_Size_SessionFixed OrElse _
           FontDialog_font_name <> Font_Name_SessionFixed Then
            MsgBox("Font name/size changes will take effect when ProgramEdit is restarted")
        End If
        ' Return user entered values back to callng routine
        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        lblDate.Text = Get_Date_Text(txtDateFormat.Text)
    End Sub

    ''' <summary>
    ''' Formats today's date with the user's d-m-y code. Lower-case m is turned into M because in
    ''' .NET date formats m means minutes; D and Y become d and y. So "m-dd-yy" turns into "M-dd-yy"
    ''' and "mm" into "MM". An empty code returns the default date text.
    ''' </summary>
    Friend Function Get_Date_Text(ByVal date_text As String) As String
        ' The Office date_text format is mm/dd/yy or m/d/yy etc.  Although other determination/checking code 
        '      uses m for month, d for day, and y for years
        Dim DateStr As String

        On Error GoTo err_trap
        If Trim(date_text) = "" Then
            Get_Date_Text = Format(Today)       ' default standard date value
            Exit Function
        End If

        DateStr = date_text
        DateStr = Replace(DateStr, "m", "M")
        DateStr = Replace(DateStr, "D", "d")
        DateStr = Replace(DateStr, "Y", "y")

        Get_Date_Text = Format(Today, Prepend_single_Mdy(DateStr))
        Exit Function

err_trap:
        ' After the message the function returns without a result, so the caller receives an empty
        ' value.
        MsgBox("Date Format error: " & Err.Description)
        Exit Function
    End Function
    ''' <summary>
    ''' A .NET format string of one character is read as a standard format, so a lone M, d or y gets
    ''' a "%" in front to be read as a custom one. For example, "d" becomes "%d" and gives the day
    ''' number, not the short date.
    ''' </summary>
    Private Function Prepend_single_Mdy(ByVal date_text As String) As String
        If Len(Trim(date_text)) = 1 AndAlso InStr("Mdy", date_text) >= 1 Then
            Prepend_single_Mdy = "%" & date_text
        Else
            Prepend_single_Mdy = date_text
        End If

    End Function
    Private Sub cbVersionCheckEna_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVersionCheckEna.CheckedChanged
        ' Ignored until Load has finished, which sets the enabled state itself.
        If form_loaded Then txtDays.Enabled = cbVersionCheckEna.Checked
    End Sub

End Class
#End Region
