#Region "Imports statements"
Option Strict Off
Option Explicit On

Imports System.IO
#End Region


Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the editor window's caption, its view toggles, the hex view, help and print
    ''' commands, and the keyboard and mouse events of the current text box. Most handlers flip a
    ''' menu check mark, store the new state as "True" or "False" in Str_Config, and then call a
    ''' routine that applies it. Per-tab state sits in lists indexed by frmPgmEdit_RTB.tab_num_sel:
    ''' word wrap, file lock, hex view, the text as last loaded or saved, and column-edit (MM_Mode)
    ''' state. Update_Form_Caption reads that state and also sets Current_rtb.ReadOnly from it.
    ''' KeyDown snapshots modifier keys, the caret and the selection before the control changes the
    ''' text, sets ActionName and SubActionName for the text-changed processing, and records
    ''' keystrokes; KeyPress relies on the KeyDown_Recorded flag so that a key is never recorded
    ''' twice.
    ''' </summary>
    Private Sub Update_Form_Caption(ByVal file_path As String, ByVal tab_number As Integer) 'CALLED

        Dim FormCaption As String = ""
        ' App_Full_Name is appended to every caption this method builds, including the early exit
        ' for tab 0.
        Dim App_Full_Name As String = "  -  ProgramEdit " & PgmEdit_Portable & "5.1.2"

        ' A command-line instance shows only its marker and skips the session lookup entirely.
        If Command_Line_App = True Then

            FormCaption = FormCaption & " < * Command Line Instance >        "

        Else

            Dim Session_open As Boolean = False
            ' A session counts as open only when Str_Config(2) names a folder under Sessions that
            ' holds a PgmEdit_Config.txt file.
            Dim Session_sav_file_Path As String = App_root & "\Sessions\" & Str_Config(2) & "\PgmEdit_Config.txt"

            If Str_Config(2) <> "" Then
                If File.Exists(Session_sav_file_Path) Then Session_open = True
            End If

            ' Tab 0 sets a caption with no file details and returns at once, so the read-only
            ' handling below never runs for it.
            If tab_number = 0 Then
                If Session_open = True Then
                    Me.Text = "  " & Strings.Left(Str_Config(2), 40) & App_Full_Name
                Else
                    Me.Text = App_Full_Name
                End If
                Exit Sub
            Else

                If Session_open = True Then
                    Dim short_str As String = Strings.Left(Str_Config(2), 45)
                    ' A name cut to 45 characters gets "..." appended: a 50-character name keeps
                    ' its first 45 characters, trimmed, plus "...". A name of exactly 45
                    ' characters also gets "...".
                    If Len(short_str) = 45 Then short_str = Trim(short_str) & "..."
                    FormCaption = FormCaption & " " & short_str & "        "
                Else
                    FormCaption = FormCaption & "     "
                End If

            End If

        End If

        ' An empty path leaves only the session part and the application name in the caption.
        If file_path <> "" Then

            If frmPgmEdit_RTB.Word_Wrap_rtb.Item(frmPgmEdit_RTB.tab_num_sel) Then FormCaption = FormCaption & "  < Word Wrap Auto >      "

            If frmPgmEdit_RTB.File_Locked.Item(frmPgmEdit_RTB.tab_num_sel) Then FormCaption = FormCaption & "  < File is Locked >      "

            ' Rd_only and File_Hidden are only asked about files that exist on disk. This also
            ' covers unsaved "New?" names, which never exist as files.
            If File.Exists(file_path) Then
                If Rd_only(file_path) Then FormCaption = FormCaption & "  < File is Read-only >      "
                If File_Hidden(file_path) Then FormCaption = FormCaption & "  < File is Hidden - Text is Read-Only  >      "
            End If

            'caption sets Current_rtb.ReadOnly?
            If File.Exists(file_path) Then
                ' Both conditions are exact opposites, so for an existing file ReadOnly is always
                ' set one way or the other. For a path that does not exist, the control's current
                ' ReadOnly value is left as it was.
                If Rd_only(file_path) = True OrElse File_Hidden(file_path) = True OrElse frmPgmEdit_RTB.File_Locked.Item(frmPgmEdit_RTB.tab_num_sel) OrElse Hex_View_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = True Then
                    Current_rtb.ReadOnly = True
                End If
                If Rd_only(file_path) = False AndAlso File_Hidden(file_path) = False AndAlso frmPgmEdit_RTB.File_Locked.Item(frmPgmEdit_RTB.tab_num_sel) = False AndAlso Hex_View_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = False Then
                    Current_rtb.ReadOnly = False
                End If
            End If

            If Hex_View_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = True Then FormCaption = FormCaption & "  < View Hex - Text is Read-Only >      "

            Dim caption_path As String = ""
            ' The first non-blank line is fetched whatever the setting, even though only settings
            ' "2" and "3" use it.
            Dim first_non_blank_line As String = Get_First_non_blank_line()
            ' Unsaved buffers are named "New?...". That name has no directory, so it is shown
            ' whole instead of through Path.GetDirectoryName.
            If Strings.Left(file_path, 4) = "New?" Then
                caption_path = file_path

            Else
                caption_path = Path.GetDirectoryName(file_path)
            End If ' Left(file_path, 4) = "New?" Then

            ' Str_Config(45) picks the caption detail: "1" shows the folder, "2" the first
            ' non-blank line, "3" both. Any other value shows neither.
            If Str_Config(45) = "1" Then FormCaption = FormCaption & caption_path

            If Str_Config(45) = "2" Then FormCaption = FormCaption & first_non_blank_line

            If Str_Config(45) = "3" Then FormCaption = FormCaption & caption_path & "        " & first_non_blank_line

        End If
        ' Trim removes the padding at both ends of the collected text, and two spaces are put in
        ' front of it.
        Me.Text = "  " & Trim(FormCaption) & App_Full_Name
    End Sub
    Private Sub mnuFileIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each view toggle inverts the check mark and stores the new state as the text "True" or
        ' "False" in its Str_Config slot. It then calls the routine that shows or hides that part
        ' of the window.
        Dim FileIcons As Boolean = Not (mnuFileIcons.Checked)
        mnuFileIcons.Checked = FileIcons
        Str_Config(85) = CStr(FileIcons)
        View_File(FileIcons)
    End Sub
    Private Sub mnuPrintIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim PrintIcons As Boolean = Not (mnuPrintIcons.Checked)
        mnuPrintIcons.Checked = PrintIcons
        Str_Config(49) = CStr(PrintIcons)
        Call View_Print(PrintIcons)
    End Sub
    Private Sub mnuFindReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim FindReplaceMenu As Boolean = Not (mnuFindReplace.Checked)
        mnuFindReplace.Checked = FindReplaceMenu
        Str_Config(46) = CStr(FindReplaceMenu)
        View.View_FindReplace(FindReplaceMenu)
    End Sub
    Private Sub mnuEditIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim EditIcons As Boolean = Not (mnuEditIcons.Checked)
        mnuEditIcons.Checked = EditIcons
        Str_Config(47) = CStr(EditIcons)
        View_Edit(EditIcons)
    End Sub
    Private Sub mnuLineNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim LineNumber As Boolean = Not (mnuLineNumbers.Checked)
        mnuLineNumbers.Checked = LineNumber
        Str_Config(48) = CStr(LineNumber)
        ' Line_Number_Show_Hide gets no argument and must read the new state from the menu or from
        ' Str_Config(48), which is why both are set first.
        Call Line_Number_Show_Hide()
    End Sub
    Private Sub mnuA_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim A_F_Menu As Boolean = Not (mnuA_F.Checked)
        mnuA_F.Checked = A_F_Menu
        Str_Config(50) = CStr(A_F_Menu)
        View_AF(A_F_Menu)
    End Sub
    Private Sub mnuZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each step changes the zoom by 0.1, up to about 5.0; for example, 1.0 becomes 1.1.
        If Current_rtb.ZoomFactor < 5.0F Then
            Current_rtb.ZoomFactor += 0.1F
        End If
    End Sub
    Private Sub mnuZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Zoom-out stops once the factor drops below 0.2, so the smallest factor reached is about
        ' 0.1.
        If Current_rtb.ZoomFactor >= 0.2F Then
            Current_rtb.ZoomFactor -= 0.1F
        End If
    End Sub
    Private Sub mnuZoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Zoom_100()

    End Sub
    Private Sub Zoom_100()
        ' Setting 2.0 first makes the next assignment a real change, so 1.0 takes effect even when
        ' the control already reports 1.0.
        Current_rtb.ZoomFactor = 2.0! : Current_rtb.ZoomFactor = 1.0!
        LineNumber_rtb.ZoomFactor = 2.0! : LineNumber_rtb.ZoomFactor = 1.0!
        ' Bookmark marks and the column rectangle depend on the zoom and are redrawn after it
        ' changes.
        Call Refresh_Bookmark_locations()
        Call Refresh_Rectangle()
    End Sub
    Private Sub mnuWordWrapAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim WordWrapAuto As Boolean = Not (mnuWordWrapAuto.Checked)
        mnuWordWrapAuto.Checked = WordWrapAuto

        If WordWrapAuto = True Then

            ' The per-tab flag is what Update_Form_Caption and the hex-view restore read later.
            ' Current_rtb.WordWrap only affects the tab that is open now.
            frmPgmEdit_RTB.Word_Wrap_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = True
            Current_rtb.WordWrap = True
            MsgBox("Text lines will be Auto Word-Wrapped at the right-hand margin")

        Else

            frmPgmEdit_RTB.Word_Wrap_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = False
            Current_rtb.WordWrap = False

        End If
    End Sub
    Private Sub mnuHexView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Process_HexView_Click()

    End Sub
    Private Sub Process_HexView_Click()

        ' hex_view_in_process blocks a second entry while a toggle is running. Every path that
        ' leaves the method after setting it must clear it again.
        If hex_view_in_process = True Then Exit Sub

        hex_view_in_process = True

        ' The tab's menu item Name holds the file path.
        Dim path As String = frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Name

        ' Tab 0, missing files, files that File_is_ASCII does not report as "True", and empty text
        ' boxes leave the menu and the view unchanged.
        If frmPgmEdit_RTB.tab_num_sel > 0 Then
            If File.Exists(path) Then
                If File_is_ASCII(path) = "True" Then
                    If Current_rtb.TextLength > 0 Then

                        ' The check mark is flipped first, and its new state decides whether hex
                        ' view is turned on or off.
                        Dim HexViewMenu As Boolean = Not (mnuHexView.Checked)
                        mnuHexView.Checked = HexViewMenu
                        If HexViewMenu = True Then

                            Dim reply As String = Save_Changes_Query(frmPgmEdit_RTB.tab_num_sel, "Save Changes")
                            ' A cancelled save prompt, or a file that is empty on disk, undoes the
                            ' check mark and leaves the text view in place.
                            If reply = "cancel" OrElse FileLen(path) = 0 Then
                                mnuHexView.Checked = False
                                hex_view_in_process = False
                                Exit Sub
                            Else
                                Hex_View_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = True
                                Current_rtb.ReadOnly = True
                                ' The inhibit flag is raised only while the hex dump replaces the
                                ' text, so code that reads it can tell this change from a user
                                ' edit.
                                TextChanged_Inhibit = True
                                Current_rtb.Text = HexView.Load_Hex(path)
                                TextChanged_Inhibit = False

                                ' Hex text gets no syntax language and no colouring.
                                Current_Language_Name = "none"
                                Current_Language_Type_per_Extension = "none"
                                CL_inx = 0
                                Add_Color_to_Rtf = False
                                Update_Colors()
                                ' Storing the hex text as the saved snapshot makes
                                ' Save_Changes_Query find no unsaved changes while hex view is
                                ' shown.
                                frmPgmEdit_RTB.Spec_Text_after_Load_or_Save.Item(frmPgmEdit_RTB.tab_num_sel) = Current_rtb.Text
                                Save_ena_Refresh = True

                            End If

                        Else

                            Hex_View_rtb.Item(frmPgmEdit_RTB.tab_num_sel) = False
                            ' Turning hex view off sets the tab's Tag to its own number, then
                            ' deselects the text box and selects the same tab again.
                            frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Tag = CStr(frmPgmEdit_RTB.tab_num_sel)
                            Call DeSelect_Current_RTB()
                            Select_Next_RTB(frmPgmEdit_RTB.tab_num_sel, False, "0 0 0 0")

                            ' After the tab is selected again, read-only and word wrap are set
                            ' back from the file's attributes and the per-tab flags.
                            If Rd_only(path) = True OrElse File_Hidden(path) = True OrElse frmPgmEdit_RTB.File_Locked.Item(frmPgmEdit_RTB.tab_num_sel) Then
                                Current_rtb.ReadOnly = True
                            End If
                            If frmPgmEdit_RTB.Word_Wrap_rtb.Item(frmPgmEdit_RTB.tab_num_sel) Then
                                Current_rtb.WordWrap = True 'May not be set correctly when Hex_View toggled
                            End If

                        End If
                    End If 'Current_rtb.TextLength > 0 Then
                End If 'File_is_ASCII(path) = "True" Then
            End If 'File.Exists(path) Then
        End If ' tab_num_sel > 0 Then

        hex_view_in_process = False

    End Sub
    Friend Function Ping_OK() As Boolean
        ' This function pings the program's web server to see if a connection to the server exists.
        ' If so, it returns True. If not, it returns False
        On Error GoTo ErrHand
        ' Ping throws when the host cannot be reached or resolved, and the handler turns that into
        ' False. A plain False from Ping reaches Exit Function, which returns the default False.
        If My.Computer.Network.Ping("www.editor-home.example") Then Return True
        Exit Function
ErrHand:
        Return False

    End Function
    Private Sub mnuPgmEditHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call Open_Help("Help_PE.html")

    End Sub
    Private Sub mnuBookMarkHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Open_Bookmark_Help()

    End Sub
    Private Sub mnuFindReplaceHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Open_FindReplace_Help()

    End Sub
    Private Sub mnuRegExExamples_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Open_FindReplace_Help()

    End Sub
    Private Sub mnuShortcutKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Open_CustomizeShortcuts_Help()

    End Sub
    Private Sub mnuPgmEditWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Open_Web_Home()
    End Sub
    Private Sub mnuUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Open_Web_Download()
    End Sub
    Private Sub mnuTechSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Tech_support()
    End Sub
    Private Sub mnuCredits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call Open_Credits()
    End Sub
    Private Sub mnuAboutEditor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Call About_SS()
    End Sub
    Friend Sub Link_Clicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs)
        On Error GoTo ErrHand
        ' Moves the caret to the clicked point before the link text is started through the shell.
        ' Any failure is shown in a message box.
        Dim p As Point = Current_rtb.PointToClient(Control.MousePosition)
        Current_rtb.SelectionStart = Current_rtb.GetCharIndexFromPosition(New Point(p.X, p.Y))
        Process.Start(e.LinkText)
        Exit Sub
ErrHand:
        MsgBox("Hyperlink Error: " & Err.Description)
    End Sub
    Friend Sub Current_rtb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Current_rtb_InFocus = True
        FileListBox.Visible = False
    End Sub
    Friend Sub Current_rtb_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Current_rtb_InFocus = False
    End Sub
    ''' <summary>
    ''' In MM mode every character is swallowed, and only printable ASCII 32-126 reaches
    ''' Edit_Columns.
    ''' </summary>
    Friend Sub Current_rtb_KeyPress(ByVal o As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As String = e.KeyChar.ToString

        If MM_Mode(tab_num_sel) Then
            e.Handled = True
            Dim ascii As Integer = Asc(key)
            If ascii >= 32 And ascii <= 126 Then Edit_Columns(key)
        End If

        ' Records only keystrokes that KeyDown did not already record. KeyDown_Recorded is reset
        ' on every KeyDown. Recording stops without notice once RecordText is full.
        If RecordMode And Not (KeyDown_Recorded) Then
            If RecordText_inx < UBound(RecordText) Then
                RecordText_inx += 1
                Dim RecordText_Text As String = ""
                RecordText_Text = RecordText_Text & Format_Key_to_Send(key)
                RecordText(RecordText_inx) = RecordText_Text
                RecordText_raw(RecordText_inx) = key
            End If
        End If

    End Sub
    Friend Sub Current_rtb_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim key As String = e.KeyCode.ToString

        If MM_Mode(tab_num_sel) Then
            If key = "Tab" Then
                Call Paint_Column_Block("KeyUp Tab")
            End If
        End If

    End Sub
    Friend Sub Current_rtb_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'stops the system alert sound
        If FileListBox.Visible = True Then
            e.SuppressKeyPress = True
            Exit Sub
        End If
        ' Both action fields are reset on each key, so a key that sets neither is treated as no
        ' action by the text-changed handling.
        ActionName = Action.None
        SubActionName = SubAction.None

        Ctrl_KeyDown = My.Computer.Keyboard.CtrlKeyDown
        Shift_KeyDown = My.Computer.Keyboard.ShiftKeyDown
        Alt_KeyDown = My.Computer.Keyboard.AltKeyDown
        NumLock_On = My.Computer.Keyboard.NumLock

        ' The flag is cleared before each key so that KeyPress records the character unless this
        ' KeyDown records the key itself.
        KeyDown_Recorded = False 'Flag to inhibit adding RecordText entry, if previous KeyPress event recorded

        ' Alt pressed on its own first runs Smooth_Scroll_Align. Processing then goes on.
        If Alt_KeyDown = True And Shift_KeyDown = False And Ctrl_KeyDown = False Then
            Call BookMarks.Smooth_Scroll_Align(True, True, False)
        End If

        'retrieves the character for the keyboard event
        Dim StrKeyChar As String = e.KeyCode.ToString

        ' Keys that are only modifiers end processing here. Alt's key code is named "Menu".
        If StrKeyChar = "ShiftKey" Or StrKeyChar = "ControlKey" Or StrKeyChar = "Menu" Then Exit Sub

        If e.KeyCode = Keys.Escape Then
            ' Escape is swallowed in column-edit mode unless Ctrl or Alt is held.
            If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) And Ctrl_KeyDown = False And Alt_KeyDown = False Then
                e.SuppressKeyPress = True
            End If
        End If

        Dim Arrow_Key As Boolean = (e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right)

        ' Shift+Alt+arrow starts column selection. It works only with a fixed-width font, because
        ' columns are counted in characters.
        If Shift_KeyDown = True And Alt_KeyDown = True Then

            If Arrow_Key = True Then
                If FixedWidthFont = True Then
                    Call ColumnEdit_Arrows.Process_Current_rtb_Shift_Alt_ArrowKey(StrKeyChar)
                Else
                    MsgBox("The Font must be Fixed-width to enable PgmEdit's Column Edit functions")
                End If
                Exit Sub
            End If ' Arrow_Key = True Then

        End If ' Shift_KeyDown = True And Alt_KeyDown = True Then

        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then

            'process Home, End, PgUp, PgDn arrow keys out of the Call ColumnEdit_Arrows.Process_Current_rtb_Shift_Alt_ArrowKey coz it delays this - OK cause not precise playback required for these keys
            'CAN'T figure how to detect when Home, End, PgUp, PgDn is released to put Call ColumnEdit_Arrows.Paint_Column_Block event here
            If Arrow_Key = True Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Then

                If Ctrl_KeyDown = False Then
                    Call ColumnEdit.Clear_MM_Mode(True)
                End If
                Exit Sub

            ElseIf e.KeyCode = Keys.Delete Then

                ' A plain Delete in column-edit mode edits the column block instead of the text
                ' box.
                If Shift_KeyDown = False And Ctrl_KeyDown = False Then
                    e.SuppressKeyPress = True 'MM_Mode with selected columns do not cause sound
                    Call ColumnEdit_Arrows.Edit_Columns(StrKeyChar)
                    Exit Sub
                End If
            End If

        End If ' MM_Mode(tab_num_sel) = True Then

        ' Keys that Skip_Key accepts, and keys without Ctrl or Alt that Use_KeyPress_Char accepts,
        ' are not recorded here. The second group is left for KeyPress.
        If Skip_Key(StrKeyChar) = True Then
            'no flag set in ActionName
        ElseIf Ctrl_KeyDown = False AndAlso Alt_KeyDown = False AndAlso Use_KeyPress_Char(StrKeyChar) = True Then
            'no flag set in ActionName
        Else
            If RecordMode = True Then
                If RecordText_inx < UBound(RecordText) Then
                    RecordText_inx += 1
                    RecordText(RecordText_inx) = ""
                    ' The modifier prefixes follow SendKeys notation: ^ for Ctrl, + for Shift, %
                    ' for Alt. For example, Ctrl+Shift+A is recorded as "^+a".
                    If Ctrl_KeyDown = True Then RecordText(RecordText_inx) &= "^"
                    If Shift_KeyDown = True Then RecordText(RecordText_inx) &= "+"
                    If Alt_KeyDown = True Then RecordText(RecordText_inx) &= "%"

                    Dim tmp_key As String = Format_Key_to_Send(StrKeyChar)
                    'convert letters "A" to "Z" to lowercase
                    If Len(tmp_key) = 1 Then
                        ' KeyCode names letters in upper case even when Shift is up. Only single
                        ' letters A to Z are lowered, so Shift is expressed only through the "+"
                        ' prefix.
                        If Asc(tmp_key) >= Asc("A") Then
                            If Asc(tmp_key) <= Asc("Z") Then
                                RecordText(RecordText_inx) &= LCase(tmp_key)
                            Else
                                RecordText(RecordText_inx) &= tmp_key
                            End If
                        Else
                            RecordText(RecordText_inx) &= tmp_key
                        End If
                    Else
                        RecordText(RecordText_inx) &= tmp_key
                    End If

                    ' Entries recorded here store the TRFP_delim marker in RecordText_raw instead
                    ' of a typed character.
                    RecordText_raw(RecordText_inx) = TRFP_delim
                    KeyDown_Recorded = True
                End If ' RecordText_inx < UBound(RecordText) Then

            End If ' RecordMode = True Then

        End If ' Skip_Key(StrKeyChar) = True Then

        ' The caret position and its 1-based line number are taken before the control applies the
        ' key, as the starting point for bookmark updates.
        RTBox_TextChanged.SelectionStart_init_Bmk = Current_rtb.SelectionStart
        RTBox_TextChanged.Line_Number_init_Bmk = Current_rtb.GetLineFromCharIndex(RTBox_TextChanged.SelectionStart_init_Bmk) + 1

        Selected_Text_KeyDown = Current_rtb.SelectedText
        Line_delta_Keydown = 0

        If e.KeyCode = Keys.Insert Then
            If Ctrl_KeyDown = False And Shift_KeyDown = False Then
                ' Overwrite mode is kept per tab. Insert toggles it only when neither Ctrl nor
                ' Shift is held.
                frmPgmEdit_RTB.Overwrite_Mode(frmPgmEdit_RTB.tab_num_sel) = Not frmPgmEdit_RTB.Overwrite_Mode(frmPgmEdit_RTB.tab_num_sel)

                If frmPgmEdit_RTB.Overwrite_Mode(frmPgmEdit_RTB.tab_num_sel) = True Then
                    StatusBar_Insert.Text = "Overwrite"
                    If CBool(Str_Config(84)) Then MsgBox("Overwrite text mode selected")
                Else
                    StatusBar_Insert.Text = "Insert"
                End If

            End If
            ' Shift+Insert is turned into this editor's own paste, and the text box's own handling
            ' is suppressed.
            If Shift_KeyDown = True Then
                e.SuppressKeyPress = True
                Call mnuPaste_Click(Me, Nothing)
            End If

        ElseIf Ctrl_KeyDown = True And Shift_KeyDown = True And e.KeyCode = Keys.L Then
            ' Ctrl+Shift+L is swallowed with no action here.
            e.SuppressKeyPress = True

        ElseIf Ctrl_KeyDown = True Then
            ' These Ctrl keys (L, E, R, I, J, 2, 5) are only suppressed, so the text box takes no
            ' action of its own on them.
            If e.KeyCode = Keys.L Then
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.E Then
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.R Then
                e.SuppressKeyPress = True

            ElseIf e.KeyCode = Keys.I Then
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.J Then
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.D2 Then
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.D5 Then
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.X Then
                ' Clipboard, select-all, undo and redo shortcuts are sent to the menu handlers, so
                ' keyboard and menu follow the same path.
                e.SuppressKeyPress = True
                Call mnuCut_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.C Then
                e.SuppressKeyPress = True
                Call mnuCopy_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.V Then
                e.SuppressKeyPress = True
                Call mnuPaste_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.A Then
                e.SuppressKeyPress = True
                Call mnuSelectAll_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.Z Then
                e.SuppressKeyPress = True
                Call mnuUndo_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.Y Then
                e.SuppressKeyPress = True
                Call mnuRedo_Click(Me, Nothing)

            ElseIf e.KeyCode = Keys.Back Then ' ctrl-alt-backspace are reserved keys
                ' Ctrl+Backspace is not suppressed. The text box still does the deletion, and
                ' ActionName tells the text-changed handling what happened.
                ActionName = Action.DeleteToWordStart

            ElseIf e.KeyCode = Keys.D0 Then
                e.SuppressKeyPress = True
                Call Zoom_100()

            End If


        ElseIf Alt_KeyDown = True And e.KeyCode = Keys.Back Then
            ' Alt+Backspace is treated as undo.
            e.SuppressKeyPress = True
            Call mnuUndo_Click(Me, Nothing)

        Else

            ' In column-edit mode, Backspace, Enter and Tab are kept from the text box. Only
            ' Backspace and Tab are passed on as column edits.
            If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
                If e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Tab Then e.SuppressKeyPress = True
                If StrKeyChar = "Back" Then Call ColumnEdit_Arrows.Edit_Columns("Back")
                If StrKeyChar = "Tab" Then Call ColumnEdit_Arrows.Edit_Columns("Tab")
            Else

                ' Any other key counts as typing. The cases below only add a sub-action, or the
                ' number of lines the key will remove.
                ActionName = Action.Typing
                If e.KeyCode = Keys.Back Then
                    SubActionName = SubAction.Backspace
                    If Selected_Text_KeyDown <> "" Then
                        ' With a selection, the line change is the number of line feeds inside it.
                        Line_delta_Keydown = frmFindAll.Count_Items(Selected_Text_KeyDown, vbLf)
                    Else
                        If Current_rtb.SelectionStart > 0 Then
                            ' With no selection and the caret at the start of a line other than
                            ' the first, Mid is 1-based, so it reads the character just before the
                            ' caret. For text "ab" & vbLf & "cd" with the caret at 3, Mid(text, 3,
                            ' 1) is the line feed, so the change is 1.
                            If Current_rtb.GetFirstCharIndexOfCurrentLine = Current_rtb.SelectionStart Then
                                If Mid(Current_rtb.Text, Current_rtb.SelectionStart, 1) = vbLf Then
                                    Line_delta_Keydown = 1
                                End If
                            End If
                        End If
                    End If

                ElseIf Shift_KeyDown = False And Alt_KeyDown = False And e.KeyCode = Keys.Delete Then
                    SubActionName = SubAction.Delete
                    If Selected_Text_KeyDown <> "" Then
                        Line_delta_Keydown = frmFindAll.Count_Items(Selected_Text_KeyDown, vbLf)
                    Else
                        ' With no selection, Mid(text, SelectionStart + 1, 1) is the character
                        ' at the caret. For "ab" & vbLf & "cd" with the caret at 2 it is the
                        ' line feed, so the change is 1.
                        If Mid(Current_rtb.Text, Current_rtb.SelectionStart + 1, 1) = vbLf Then
                            Line_delta_Keydown = 1
                        End If
                    End If

                ElseIf Shift_KeyDown And e.KeyCode = Keys.Tab Then
                    ' Tab and Shift+Tab never reach the text box. The indent action is carried out
                    ' right away through Process_ActionName, not after a text change.
                    e.SuppressKeyPress = True
                    ActionName = Action.TabLeft
                    Call RTBox_TextChanged.Process_ActionName()

                ElseIf e.KeyCode = Keys.Tab Then
                    e.SuppressKeyPress = True
                    ActionName = Action.TabRight
                    Call RTBox_TextChanged.Process_ActionName()

                ElseIf e.KeyCode = Keys.Return Then

                    ActionName = Action.Enter
                    Dim Stor_word As String = ""

                    Dim Stor_inx As Integer = 0
                    ' inx is copied before Stor_inx is reassigned, so the third argument below is
                    ' always 1.
                    Dim inx As Integer = Stor_inx
                    Stor_inx = Current_rtb.GetFirstCharIndexOfCurrentLine 'ABOVE line first char inx

                    RTBox_TextChanged.First_char_inx_initial = Stor_inx
                    ' Stor_inx is the first character of the caret's line, before the new line
                    ' break goes in. Get_Next_Line_New reads the text from the position after it.
                    Stor_word = PE_Get_word.Get_Next_Line_New(Current_rtb.Text, Stor_inx + 1, inx + 1)

                    RTBox_TextChanged.Leading_Whitespace = ""

                    ' When Str_Config(28) is "True", the spaces and tabs at the start of
                    ' Stor_word, up to the first other character, are kept as the indent for the
                    ' new line. For example, "  " & vbTab & "x" gives two spaces and a tab.
                    If Str_Config(28) = "True" Then

                        Dim str_chr As String = ""
                        Dim inx_1 As Integer
                        For inx_1 = 1 To Len(Stor_word)
                            str_chr = Mid(Stor_word, inx_1, 1)

                            If str_chr = " " OrElse str_chr = vbTab Then
                                RTBox_TextChanged.Leading_Whitespace = RTBox_TextChanged.Leading_Whitespace & str_chr
                            Else
                                Exit For
                            End If

                        Next

                    End If 'Str_Config(28) = "True" Then

                End If ' Keys.Back Then
            End If ' frmPgmEdit.MM_Mode.Item(tab_num_sel) = True Then

        End If
    End Sub

    Private Function Save_Changes_Query(ByVal rtb_number As Integer, Optional ByVal hdr As String = "Save") As String

        ' The prompt appears only when the tab's text differs from the snapshot taken at load or
        ' save. With no change, the result is "".
        If frmPgmEdit_RTB.Spec_Text_after_Load_or_Save.Item(rtb_number) <> frmPgmEdit_RTB.RTB_Array.Item(rtb_number).Text Then

            Dim answer As Integer
            Dim fname As String = frmPgmEdit_RTB.TS_MenuItem.Item(rtb_number).Name
            ' The results are "yes" after FileSave has run, "no", or "cancel". Callers act on
            ' these exact lower-case strings.
            answer = MsgBox(" Save changes to """ & fname & """ ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, hdr)

            If answer = vbYes Then
                Call FileSave(rtb_number)
                Return "yes"

            ElseIf answer = vbNo Then
                Return "no"

            ElseIf answer = vbCancel Then
                Return "cancel"

            End If

        End If

        Return ""

    End Function
    Private Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call PageSetup(PageSetupDialog1, PrintDocument1)
    End Sub
    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Tab 0 has nothing to print, so preview and the toolbar button return at once.
        If frmPgmEdit_RTB.tab_num_sel = 0 Then Exit Sub

        PrintPreview(Current_rtb, PrintPreviewDialog1, PrintDialog1, PrintDocument1)

    End Sub
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        PrintTxt(Current_rtb, PrintDialog1, PrintDocument1)

    End Sub
    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If tab_num_sel = 0 Then Exit Sub
        ToolStrip1.Enabled = False  ' After clicking PrintToolStripButton, the printer did not work without pressing another form buttom first
        Call PrintTxt(Current_rtb, PrintDialog1, PrintDocument1)     ' ToolStrip1.Enabled was added to force the focus to leave the PrintToolStripButton
        ToolStrip1.Enabled = True
    End Sub
    Private Sub SessionsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmSessions.ShowDialog()

    End Sub
    Private Sub mnuRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Restore_Settings()
    End Sub
    Private Sub MainMenu1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Focus moves only once form_loaded and Form_Active are both True.
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()

            FileListBox.Visible = False

        End If

    End Sub
    Private Sub ToolStrip1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()
            FileListBox.Visible = False
        End If
    End Sub
    Private Sub MenuStrip2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()

        End If
    End Sub
    Friend Sub Current_rtb_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()
        End If
    End Sub
    Private Sub FileListBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If form_loaded = True And Form_Active = True Then
            FileListBox.Focus()
        End If
    End Sub
	Friend Sub Current_rtb_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

		' Alt-click with a fixed-width font shows no context menu; all other clicks get
		' ContextMenuStrip1.
		If My.Computer.Keyboard.AltKeyDown AndAlso (ColumnEdit_Arrows.FixedWidthFont) Then
			Current_rtb.ContextMenuStrip = Nothing
		Else
			Current_rtb.ContextMenuStrip = ContextMenuStrip1
		End If

		' Records the selection before any edit, so RTBox_TextChanged can compare against it once
		' the text changes.
		PgmEdit_Globals_h.ActionName = Action.Move
		RTBox_TextChanged.SelectionStart_initial = Current_rtb.SelectionStart
		RTBox_TextChanged.SelectionStart_init_Bmk = Current_rtb.SelectionStart
		RTBox_TextChanged.SelectedText_Line_count_init = frmFindAll.Count_Items(Current_rtb.SelectedText, vbLf)
		RTBox_TextChanged.Line_Num_init_Bmk_From = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart) + 1
		RTBox_TextChanged.Line_Number_init_Bmk = Current_rtb.GetLineFromCharIndex(RTBox_TextChanged.SelectionStart_init_Bmk) + 1

		If eventArgs.Button = System.Windows.Forms.MouseButtons.Left And eventArgs.Clicks = 1 Then ' save 1st click information
			Clear_MM_Mode(True)
			SelectionStart_1_Click = Current_rtb.SelectionStart
			SelStart_CenterPoint = SelectionStart_1_Click
		ElseIf eventArgs.Button = System.Windows.Forms.MouseButtons.Left And eventArgs.Clicks = 2 Then ' Select the Word clicked

			MouseClick2x()
		End If

	End Sub

End Class
