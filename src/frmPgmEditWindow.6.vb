' Handles the editor window's caption, the View and Help menu commands, zoom, hex view, printing
' and the keyboard handling of the current text box. Update_Form_Caption builds the title from the
' session, the tab's file state and a caption style setting, and it also sets the box's read-only
' flag. The view toggles flip their menu check, store "True" or "False" in a Str_Config slot and
' call a matching view routine. For a typed key, KeyDown runs before KeyPress: it records
' modifiers, records macro keys, routes column-edit and shortcut keys, and sets KeyDown_Recorded
' so that KeyPress records only keys KeyDown left alone. Hex view and Save_Changes_Query share the
' per-tab snapshot of the text as last loaded or saved.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The three dialog fields are handed to PageSetup, PrintPreview and PrintTxt together with
    ''' PrintDocument1. They are kept on the form so the same instances are used on each call.
    ''' </summary>
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Private Sub Update_Form_Caption(ByVal file_path As String, ByVal tab_number As Integer)

        ' Called with file_path as the tab name. If it is the Tab 0 Quickie Tab, file_path will be "". If not, the tab's file_path comes in

        ' The tab's current filepath is obtained. This is the full filepath as loaded. If the tab is a New? tab, the filepath
        '   would (should be) the same as the tab name.

        Dim caption As String = ""
        ' Every caption ends with this suffix. Tab 0 without a session shows only the suffix.
        Dim caption_end As String = "  -  ProgramEdit " & PgmEdit_Portable & "5.1.2"

        '  Form Caption

        If Command_Line_App Then
            caption = caption & " < * Command Line Instance >        "
        Else
            Dim Session_Loaded As Boolean = False
            ' A session counts as loaded only when Str_Config(2) names a folder under Sessions and
            ' that folder holds PgmEdit_Config.txt. An empty name skips the file check.
            Dim session_config_file As String = App_root & "\Sessions\" & Str_Config(2) & "\PgmEdit_Config.txt"
            If Str_Config(2) <> "" Then
                If File.Exists(session_config_file) Then Session_Loaded = True  'New user initial Sessionname is "Default Session"
            End If

            ' Tab 0 shows just the session name, cut to 40 characters, with the suffix. The
            ' file-state part below is skipped.
            If tab_number = 0 Then
                If Session_Loaded Then
                    Text = "  " & Strings.Left(Str_Config(2), 40) & caption_end      ' Sessionname as caption referring to current Tab0 Session Tab list access
                Else
                    Text = caption_end
                End If
                Exit Sub                    ' no further Form Caption processing unless tab_number <> 0
            Else
                If Session_Loaded Then
                    Dim shorter_session_name As String = Strings.Left(Str_Config(2), 45)
                    ' A session name of 45 or more characters is cut to 45, trimmed, and given
                    ' "...". For example, a 60-character name becomes its first 45 characters
                    ' followed by "...". A name of exactly 45 characters also gets the dots.
                    If Len(shorter_session_name) = 45 Then shorter_session_name = Trim$(shorter_session_name) & "..."
                    caption = caption & " " & shorter_session_name & "        "
                Else
                    caption = caption & "     "
                End If
            End If
        End If

        ' Current tab caption options 

        If file_path <> "" Then
            ' The flags below are read for tab_num_sel, while the file checks use file_path.
            If Word_Wrap_rtb(tab_num_sel) Then
                caption = caption & "  < Text is WordWrapped and Read-only >      "
            End If
            If File_Locked(tab_num_sel) Then
                caption = caption & "  < File is Locked >      "
            End If

            If File.Exists(file_path) Then
                If Rd_only(file_path) Then
                    caption = caption & "  < File is Read-only >      "
                End If
                If File_Hidden(file_path) Then
                    caption = caption & "  < File is Hidden - Text is Read-Only  >      "
                End If
            End If


            ' The two tests below are exact opposites, so when the file exists ReadOnly is always
            ' set one way or the other. When the file does not exist, as with a New? tab, ReadOnly
            ' keeps whatever value it already had.
            If File.Exists(file_path) Then
                If Rd_only(file_path) OrElse File_Hidden(file_path) OrElse File_Locked(tab_num_sel) OrElse Hex_View_rtb(tab_num_sel) OrElse Word_Wrap_rtb(tab_num_sel) Then
                    Current_rtb.ReadOnly = True
                End If


                If Not (Rd_only(file_path)) AndAlso Not (File_Hidden(file_path)) AndAlso Not (File_Locked(tab_num_sel)) AndAlso Not (Hex_View_rtb(tab_num_sel)) AndAlso Not (Word_Wrap_rtb(tab_num_sel)) Then
                    Current_rtb.ReadOnly = False
                End If
            End If

            If Hex_View_rtb(tab_num_sel) Then
                caption = caption & "  < View Hex - Text is Read-Only >      "
            End If

            Dim folder_file_subCaption As String = ""

            ' The first non-blank line is fetched on every call, even when the caption style does
            ' not use it.
            Dim first_full_text_line_Caption As String = Get_First_non_blank_line()

            ' A New? tab has no folder, so its tab name takes the folder's place in the caption.
            If Strings.Left(file_path, 4) = "New?" Then
                folder_file_subCaption = file_path
            Else
                folder_file_subCaption = Path.GetDirectoryName(file_path)
            End If

            ' Str_Config(45) picks the caption style: "1" shows the folder, "2" the first text
            ' line, and "3" both. Any other value adds neither.
            Select Case Str_Config(45)
                Case "1"
                    caption = caption & folder_file_subCaption
                Case "2"
                    caption = caption & first_full_text_line_Caption
                Case "3"
                    caption = caption & folder_file_subCaption & "        " & first_full_text_line_Caption
            End Select
        End If

        ' Trim removes the padding at the start and end of the assembled parts. For example, "
        ' MySession        < File is Locked >      C:\dir" becomes "MySession        < File is
        ' Locked >      C:\dir". Two spaces go in front and the suffix goes at the end.
        Text = "  " & Trim$(caption) & caption_end

    End Sub
    Private Sub mnuFileIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileIcons.Click
        ' Each view toggle works the same way. It inverts the menu check, stores the new state as
        ' "True" or "False" in its own Str_Config slot (85 here), and passes the state to the
        ' routine that shows or hides that toolbar.
        Dim tf As Boolean = Not (mnuFileIcons.Checked)
        mnuFileIcons.Checked = tf
        Str_Config(85) = CStr(tf)
        Call View_File(tf)
    End Sub
    Private Sub mnuPrintIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintIcons.Click
        Dim tf As Boolean = Not (mnuPrintIcons.Checked)
        mnuPrintIcons.Checked = tf
        Str_Config(49) = CStr(tf)
        Call View_Print(tf)
    End Sub
    Private Sub mnuFindReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindReplace.Click
        Dim tf As Boolean = Not (mnuFindReplace.Checked)
        mnuFindReplace.Checked = tf
        Str_Config(46) = CStr(tf)
        Call View_FindReplace(tf)
    End Sub
    Private Sub mnuEditIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditIcons.Click
        Dim tf As Boolean = Not (mnuEditIcons.Checked)
        mnuEditIcons.Checked = tf
        Str_Config(47) = CStr(tf)
        Call View_Edit(tf)
    End Sub
    Private Sub mnuLineNumbers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLineNumbers.Click
        Dim tf As Boolean = Not (mnuLineNumbers.Checked)
        mnuLineNumbers.Checked = tf
        Str_Config(48) = CStr(tf)
        ' Unlike the other toggles, the line-number routine takes no argument. It reads the new
        ' state from Str_Config(48), which is set just above.
        Line_Number_Show_Hide()
    End Sub
    Private Sub mnuA_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuA_F.Click
        Dim tf As Boolean = Not (mnuA_F.Checked)
        mnuA_F.Checked = tf
        Str_Config(50) = CStr(tf)
        Call View_AF(tf)
    End Sub

    Private Sub mnuZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomIn.Click
        ' Each click adds 0.1, starting from 1.0. Adding stops once the factor is no longer below
        ' 5.0, so the largest value is about 5.0.
        If Current_rtb.ZoomFactor < 5.0! Then Current_rtb.ZoomFactor += 0.1!
    End Sub
    Private Sub mnuZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomOut.Click
        ' A factor of 0.2 or more is lowered by 0.1, so 0.2 becomes about 0.1. Below 0.2 the click
        ' does nothing.
        If Current_rtb.ZoomFactor >= 0.2! Then Current_rtb.ZoomFactor -= 0.1!
    End Sub
    Private Sub mnuZoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoom100.Click
        Zoom_100()
    End Sub

    Private Sub Zoom_100()
        'reset zoomfactor to new font size after font change
        Current_rtb.ZoomFactor = 2.0
        ' Passing through 2.0 makes the final 1.0 a real change of value, even when the factor
        ' already reads 1.0.
        Current_rtb.ZoomFactor = 1.0
        ' The line-number box is reset the same way, so its lines stay level with the text lines.
        LineNumbers.LineNumber_rtb.ZoomFactor = 2.0
        LineNumbers.LineNumber_rtb.ZoomFactor = 1.0

        ' Bookmark positions and their rectangle are computed again because line positions on
        ' screen change with the zoom.
        BookMarks.Refresh_Bookmark_locations()
        BookMarks.Refresh_Rectangle()

    End Sub

    Private Sub mnuWordWrapAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWordWrapAuto.Click
        Dim tf As Boolean = Not (mnuWordWrapAuto.Checked)
        mnuWordWrapAuto.Checked = tf

        ' Turning wrap on also forces read-only and records the state per tab in Word_Wrap_rtb.
        ' Update_Form_Caption and KeyDown read that array. Turning wrap off leaves ReadOnly
        ' unchanged.
        If tf Then
            Word_Wrap_rtb(tab_num_sel) = True
            Current_rtb.WordWrap = True
            Current_rtb.ReadOnly = True
            MsgBox("Text is temporarily Word-Wrapped and Read-only")
        Else
            Word_Wrap_rtb(tab_num_sel) = False
            Current_rtb.WordWrap = False
        End If
    End Sub

    ''' <summary>
    ''' Set by the Enter handler and cleared by the Leave handler of the current text box.
    ''' </summary>
    Private Current_rtb_InFocus As Boolean
    Friend Save_ena_Refresh As Boolean
    ''' <summary>
    ''' While RecordMode is set, KeyDown and KeyPress append keys to the parallel arrays RecordText
    ''' and RecordText_raw. RecordText_inx is the last slot written, and both arrays must have the
    ''' same bounds.
    ''' </summary>
    Private RecordMode As Boolean
    Private RecordText() As String
    Private RecordText_raw() As String
    Private RecordText_inx As Integer

#Region "  Hex View Menu Item Click  "

    ''' <summary>
    ''' Set for the whole of Process_HexView_Click. A second call that arrives while the first is
    ''' still running returns at once.
    ''' </summary>
    Private hex_view_in_process As Boolean
    Private Sub mnuHexView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHexView.Click
        Process_HexView_Click()
    End Sub
    Private Sub Process_HexView_Click()
        If hex_view_in_process Then Exit Sub    '  prevents File Open Renamed Files from looping

        hex_view_in_process = True
        ' The tab's menu item name holds the file path that is checked and read below.
        Dim fn As String = TS_MenuItem(tab_num_sel).Name

        ' Hex view is offered only for a file tab (not tab 0) whose file exists, that
        ' File_is_ASCII reports as "True", and whose box holds text. In any other case the menu
        ' check is left unchanged.
        If tab_num_sel > 0 Then
            If File.Exists(fn) Then
                If File_is_ASCII(fn) = "True" Then
                    If Current_rtb.TextLength > 0 Then
                        Dim hex_selected As Boolean = Not (mnuHexView.Checked)
                        mnuHexView.Checked = hex_selected

                        If hex_selected Then

                            ' Unsaved edits are offered for saving first, because the box text is
                            ' about to be replaced. Cancel, or an empty file on disk, undoes the
                            ' check and resets the guard before returning.
                            Dim save_answer As String = Save_Changes_Query(tab_num_sel, "Save Changes")
                            If save_answer = "cancel" OrElse FileLen(fn) = 0 Then
                                mnuHexView.Checked = False
                                hex_view_in_process = False
                                Exit Sub
                            End If

                            Hex_View_rtb(tab_num_sel) = True

                            Current_rtb.ReadOnly = True
                            ' The inhibit flag is held only around the assignment, so loading the
                            ' dump is not handled as an edit.
                            TextChanged_Inhibit = True
                            Current_rtb.Text = Load_Hex(fn)
                            TextChanged_Inhibit = False

                            ' Syntax colouring is turned off for the dump by clearing the language
                            ' and its index.
                            Current_Language_Name = "none"
                            Current_Language_Type_per_Extension = "none"
                            CL_inx = 0

                            Add_Color_to_Rtf = False
                            Update_Colors()

                            ' The dump becomes the saved-text snapshot, so Save_Changes_Query sees
                            ' no unsaved change while hex view is shown.
                            Spec_Text_after_Load_or_Save(tab_num_sel) = Current_rtb.Text
                            Save_ena_Refresh = True

                        Else
                            Hex_View_rtb(tab_num_sel) = False
                            ' Turning hex view off restores the tab's Tag to its number. The tab
                            ' is then deselected and selected again, and the read-only and wrap
                            ' states are applied again afterwards.
                            TS_MenuItem(tab_num_sel).Tag = CStr(tab_num_sel)

                            Call DeSelect_Current_RTB()
                            Call Select_Next_RTB(tab_num_sel, False, "0 0 0 0")
                            If Rd_only(fn) OrElse File_Hidden(fn) OrElse File_Locked(tab_num_sel) Then
                                Current_rtb.ReadOnly = True
                            End If
                            If Word_Wrap_rtb(tab_num_sel) Then
                                Current_rtb.WordWrap = True
                                Current_rtb.ReadOnly = True
                            End If
                        End If
                    End If
                End If
            End If
        End If

        hex_view_in_process = False

    End Sub

    Friend Function Ping_OK() As Boolean

        ' Any exception from the ping, such as having no network, jumps to the label and gives
        ' False.
        On Error GoTo Ping_Err

        ' The result of the ping is returned as it is. Code after the label runs only after an
        ' error.
        If My.Computer.Network.Ping("www.editor-updates.example") = True Then
            Return True
        Else
            Return False
        End If

Ping_Err:

        Return False

    End Function
    Private Sub mnuPgmEditHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HelpToolStripButton.Click, mnuPgmEditHelp.Click
        Call Open_Help("Help_PE.html")
    End Sub

    Private Sub mnuBookMarkHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBookMarkHelp.Click
        Call Open_Bookmark_Help()
    End Sub

    Private Sub mnuFindReplaceHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFindReplaceHelp.Click
        Call Open_FindReplace_Help()
    End Sub

    Private Sub mnuRegExExamples_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegExExamples.Click
        Call Open_FindReplace_Help()
    End Sub

    Private Sub mnuShortcutKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShortcutKeys.Click
        Call Open_CustomizeShortcuts_Help()
    End Sub
    Private Sub mnuPgmEditWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPgmEditWeb.Click
        Call Open_Web_Home()

    End Sub
    Private Sub mnuUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdates.Click
        Call Open_Web_Download()

    End Sub
    Private Sub mnuTechSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTechSupport.Click
        Call Tech_support()

    End Sub
    Private Sub mnuCredits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCredits.Click
        Call Open_Credits()

    End Sub

    Private Sub mnuAboutEditor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAboutEditor.Click
        Call About_SS()

    End Sub

    Friend Sub Link_Clicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs)

        On Error GoTo Err_Hyperlink

        ' The caret is moved to the character under the mouse before the link is opened with
        ' the system's opener. A failure to start it is shown in a message box.
        Dim charpoint As Point = Current_rtb.PointToClient(MousePosition)
        ' The point from PointToClient is used unchanged to find the character index under the
        ' pointer.
        Current_rtb.SelectionStart = Current_rtb.GetCharIndexFromPosition(New Point(charpoint.X, charpoint.Y))
        SubCommon.Open_with_System(e.LinkText)
        Exit Sub

Err_Hyperlink:

        ' Err().Description carries the text of the error raised by the open call.
        MsgBox("Hyperlink Error: " & Err().Description)
    End Sub
    Friend Sub Current_rtb_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Entering the text box hides the file list box. KeyDown depends on this, because it
        ' swallows every key while that list is visible.
        Current_rtb_InFocus = True
        ' Hiding the list here also ends the key swallowing at the start of KeyDown.
        FileListBox.Visible = False

    End Sub

    Friend Sub Current_rtb_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Current_rtb_InFocus = False

    End Sub
#End Region

#Region "  Current_rtb procedures for MM mode  "

    ''' <summary>
    ''' The modifier fields are filled from the live keyboard state on each KeyDown. KeyPress and
    ''' KeyUp may run after them and read their values.
    ''' </summary>
    Private Ctrl_KeyDown As Boolean
    Friend Shift_KeyDown As Boolean
    Private Alt_KeyDown As Boolean
    Friend NumLock_On As Boolean
    ''' <summary>
    ''' Cleared on each KeyDown and set only when KeyDown writes a record entry. The following
    ''' KeyPress reads it.
    ''' </summary>
    Friend KeyDown_Recorded As Boolean
    Friend Sub Current_rtb_KeyPress(ByVal o As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        'retrieves the character for the keyboard event
        Dim StrKeyChar As String = e.KeyChar.ToString
        Dim CharAsc As Integer

        ' In column-edit mode the key is always marked handled, so the text box never inserts it
        ' itself. Only printable ASCII characters, codes 32 to 126, are passed to Edit_Columns.
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then

            e.Handled = True
            ' Asc gives the character code, so for example a typed "a" is 97 and goes to
            ' Edit_Columns, while Enter (13) is dropped.
            CharAsc = Asc(StrKeyChar)

            If CharAsc >= 32 And CharAsc <= 126 Then
                Call ColumnEdit_Arrows.Edit_Columns(StrKeyChar)
            End If

        ElseIf Overwrite_Mode(tab_num_sel) AndAlso AscW(e.KeyChar) >= 32 AndAlso Current_rtb.SelectionLength = 0 Then
            ' Mono's box has no overwrite mode: the character under the caret, unless it is a line
            ' feed, is selected so the typed one replaces it.
            If Mid$(Current_rtb.Text, Current_rtb.SelectionStart + 1, 1) <> vbLf Then Current_rtb.SelectionLength = 1
        End If

        ' KeyDown sets KeyDown_Recorded when it has already recorded this key, so here only
        ' characters that KeyDown left alone are added.
        If RecordMode And KeyDown_Recorded = False Then ' To preclude recording chars produced by keyboard.vb.type char subroutine
            ' Recording stops silently once RecordText_inx reaches the upper bound of RecordText.
            ' Later keys are dropped.
            If RecordText_inx < UBound(RecordText) Then
                ' The index moves forward before the write, so each entry goes into the slot after
                ' the last one written.
                RecordText_inx += 1
                RecordText(RecordText_inx) = ""
                RecordText(RecordText_inx) &= Format_Key_to_Send(StrKeyChar)
                ' RecordText_raw keeps the typed character itself, while RecordText keeps the form
                ' returned by Format_Key_to_Send.
                RecordText_raw(RecordText_inx) = StrKeyChar
            End If
        End If

    End Sub


    Friend Sub Current_rtb_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim StrKeyChar As String = e.KeyCode.ToString

        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then

            ' A Tab in column-edit mode repaints the column block only on key release, after the
            ' column edit done on KeyDown.
            If StrKeyChar = "Tab" Then
                Call ColumnEdit.Paint_Column_Block("KeyUp Tab")
            End If

        End If

    End Sub
    Friend Sub Current_rtb_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' While the file list is showing, every key is swallowed before any other handling or
        ' recording.
        If FileListBox.Visible Then
            e.SuppressKeyPress = True
            Exit Sub
        End If

        ' The action fields are reset for each key. Later branches set them, and
        ' Process_ActionName or other code reads them.
        ActionName = Action.None
        SubActionName = SubAction.None

        ' Modifiers are read from My.Computer.Keyboard rather than from e, and are stored in the
        ' fields shared with the other key handlers.
        Ctrl_KeyDown = My.Computer.Keyboard.CtrlKeyDown
        Shift_KeyDown = My.Computer.Keyboard.ShiftKeyDown
        Alt_KeyDown = My.Computer.Keyboard.AltKeyDown
        NumLock_On = My.Computer.Keyboard.NumLock
        KeyDown_Recorded = False

        ' Pressing Alt without Shift or Ctrl calls Smooth_Scroll_Align. This includes the press of
        ' Alt alone, before the exit for plain modifier keys below.
        If Alt_KeyDown AndAlso Not (Shift_KeyDown) AndAlso Not (Ctrl_KeyDown) Then Call Smooth_Scroll_Align(True, True, False)

        Dim key As String = e.KeyCode.ToString
        ' Keys.Menu is the Alt key, so a press of Shift, Ctrl or Alt alone goes no further and is
        ' not recorded.
        If key = "ShiftKey" Or key = "ControlKey" Or key = "Menu" Then Exit Sub

        If e.KeyCode = Keys.Escape Then  ' Clear MM_Mode style cursor
            If MM_Mode(tab_num_sel) And Not (Ctrl_KeyDown) And Not (Alt_KeyDown) Then e.SuppressKeyPress = True
        End If

        Dim arrow_key As Boolean = False
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then arrow_key = True

        ' Shift+Alt+arrow starts column edit. It is refused under word wrap and when the font is
        ' not fixed-width. In all cases the handler returns.
        If Shift_KeyDown AndAlso Alt_KeyDown AndAlso arrow_key Then

            If Word_Wrap_rtb(tab_num_sel) Then
                MsgBox("Column Edit cannot be used when View/Word Wrap Auto is Checked")
            Else
                If FixedWidthFont Then
                    Call Process_Current_rtb_Shift_Alt_ArrowKey(key)
                Else
                    MsgBox("The Font must be Fixed-width to enable PgmEdit's Column Edit functions")
                End If

            End If
            Exit Sub
        End If

        If MM_Mode(tab_num_sel) Then
            ' In column-edit mode, navigation keys end the mode (unless Ctrl is held) and the box
            ' then handles the move. A plain Delete is swallowed and sent to Edit_Columns.
            If arrow_key Or e.KeyCode = Keys.Home Or e.KeyCode = Keys.End Or e.KeyCode = Keys.PageUp Or e.KeyCode = Keys.PageDown Then
                If Not (Ctrl_KeyDown) Then Call Clear_MM_Mode(True)
                Exit Sub
            End If
            If e.KeyCode = Keys.Delete AndAlso Not (Shift_KeyDown) AndAlso Not (Ctrl_KeyDown) Then
                e.SuppressKeyPress = True
                Call Edit_Columns(key)
                Exit Sub
            End If
        End If

        If Not (Skip_Key(key)) Then

            ' Plain character keys are left for KeyPress to record. With KeyDown_Recorded still
            ' False, KeyPress adds them. The jump skips only the recording, not the handling
            ' below.
            If Not (Ctrl_KeyDown) AndAlso Not (Alt_KeyDown) AndAlso Use_KeyPress_Char(key) Then
                GoTo [Continue]
            End If

            ' A recorded key is the modifier prefixes "^" for Ctrl, "+" for Shift and "%" for Alt,
            ' followed by the key text. A single letter A to Z is lowercased, so if
            ' Format_Key_to_Send returns "S", Ctrl+Shift+S is stored as "^+s".
            If RecordMode Then
                If RecordText_inx < UBound(RecordText) Then
                    RecordText_inx += 1
                    Dim RecordText_Text As String = ""
                    If Ctrl_KeyDown Then RecordText_Text = RecordText_Text & "^"
                    If Shift_KeyDown Then RecordText_Text = RecordText_Text & "+"
                    If Alt_KeyDown Then RecordText_Text = RecordText_Text & "%"
                    Dim tempkey As String = Format_Key_to_Send(key)
                    If Len(tempkey) = 1 Then
                        If Asc(tempkey) >= Asc("A") AndAlso Asc(tempkey) <= Asc("Z") Then
                            RecordText_Text = RecordText_Text & LCase$(tempkey)
                        Else
                            RecordText_Text = RecordText_Text & tempkey
                        End If
                    Else                                    'tempkey is in brackets
                        RecordText_Text = RecordText_Text & tempkey
                    End If

                    RecordText(RecordText_inx) = RecordText_Text
                    ' For KeyDown entries the raw array holds TRFP_delim rather than a character.
                    RecordText_raw(RecordText_inx) = TRFP_delim   ' placeholder for bkmk index (prefixed with bmk type)
                    KeyDown_Recorded = True
                End If
            End If

        End If

[Continue]:

        ' Caret position and its 1-based line number are captured before the key changes the text.
        ' For example, a caret on the third line gives Line_Number_init_Bmk = 3.
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Line_Number_init_Bmk = Current_rtb.GetLineFromCharIndex(SelectionStart_init_Bmk) + 1

        ' The selected text and line delta are captured before the edit. Backspace and Delete fill
        ' in Line_delta_Keydown below.
        Selected_Text_KeyDown = Current_rtb.SelectedText
        Line_delta_Keydown = 0


        ' Insert alone switches the tab between overwrite and insert and updates the status bar.
        ' Str_Config(84) decides whether a message confirms overwrite. Shift+Insert pastes through
        ' the menu handler.
        If e.KeyCode = Keys.Insert Then
            If Not (Ctrl_KeyDown) And Not (Shift_KeyDown) Then
                Overwrite_Mode(tab_num_sel) = Not (Overwrite_Mode(tab_num_sel))
                If Overwrite_Mode(tab_num_sel) Then
                    StatusBar_Insert.Text = "Overwrite"
                    If CBool(Str_Config(84)) Then MsgBox("Overwrite text mode selected")
                Else
                    StatusBar_Insert.Text = "Insert"
                End If
            End If
            If Shift_KeyDown Then
                e.SuppressKeyPress = True
                mnuPaste_Click(Me, Nothing)
            End If

        ElseIf Ctrl_KeyDown AndAlso Shift_KeyDown AndAlso e.KeyCode = Keys.L Then
            e.SuppressKeyPress = True   'no key combination with Ctrl/Shift L in text
        ElseIf Ctrl_KeyDown Then
            ' These Ctrl combinations are swallowed so the box does nothing with them. Cut, copy,
            ' paste, select all, undo and redo go through the form's own menu handlers instead.
            If e.KeyCode = Keys.L Then          ' disable VS Ctrl+L (1 or 5) Key combinations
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
                e.SuppressKeyPress = True       ' eliminates a system click sound
                mnuCut_Click(Me, Nothing)       '  on VCW 64 bit desktop computers
            ElseIf e.KeyCode = Keys.C Then
                e.SuppressKeyPress = True
                mnuCopy_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.V Then
                e.SuppressKeyPress = True
                mnuPaste_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.A Then
                e.SuppressKeyPress = True
                mnuSelectAll_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.Z Then      ' modifies default Undo Character
                e.SuppressKeyPress = True
                mnuUndo_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.Y Then      ' modifies default Redo Action
                e.SuppressKeyPress = True
                mnuRedo_Click(Me, Nothing)
            ElseIf e.KeyCode = Keys.Back Then
                ActionName = Action.DeleteToWordStart
            ElseIf e.KeyCode = Keys.D0 Then
                e.SuppressKeyPress = True
                Zoom_100()
            End If
        ElseIf Alt_KeyDown And e.KeyCode = Keys.Back Then
            e.SuppressKeyPress = True
            mnuUndo_Click(Me, Nothing)

        ElseIf MM_Mode(tab_num_sel) Then
            If e.KeyCode = Keys.Back OrElse e.KeyCode = Keys.Return OrElse e.KeyCode = Keys.Tab Then
                e.SuppressKeyPress = True
            End If
            If key = "Back" Then Edit_Columns("Back")
            If key = "Tab" Then Edit_Columns("Tab")
        Else

            ' Ordinary keys are marked as Typing. Backspace and Delete also count the line breaks
            ' they will remove, in Line_delta_Keydown.
            ActionName = Action.Typing
            If e.KeyCode = Keys.Back Then
                SubActionName = SubAction.Backspace

                If Selected_Text_KeyDown <> "" Then
                    ' With a selection, the delta is the count of line feeds in it, so removing
                    ' "a\nb\nc" gives 2.
                    Line_delta_Keydown = Count_Items(Selected_Text_KeyDown, vbLf)
                Else
                    If Current_rtb.SelectionStart > 0 Then
                        ' With no selection, Mid$ at SelectionStart reads the character just
                        ' before the caret. For "ab\ncd" with the caret at 3, the start of the
                        ' second line, that character is the line feed and the delta is 1.
                        If Current_rtb.GetFirstCharIndexOfCurrentLine = Current_rtb.SelectionStart AndAlso Mid$(Current_rtb.Text, Current_rtb.SelectionStart, 1) = vbLf Then
                            Line_delta_Keydown = 1
                        End If
                    End If
                End If

            ElseIf Not (Shift_KeyDown) And Not (Alt_KeyDown) And e.KeyCode = Keys.Delete Then

                SubActionName = SubAction.Delete
                If Selected_Text_KeyDown <> "" Then
                    Line_delta_Keydown = Count_Items(Selected_Text_KeyDown, vbLf)
                Else
                    ' Mid$ at SelectionStart + 1 is the character under the caret. At position
                    ' 0 this is the first character of the text.
                    If Mid$(Current_rtb.Text, Current_rtb.SelectionStart + 1, 1) = vbLf Then
                        Line_delta_Keydown = 1
                    End If
                End If
            ElseIf Shift_KeyDown And e.KeyCode = Keys.Tab Then
                ' Tab and Shift+Tab never insert a character. They run Process_ActionName with
                ' TabRight or TabLeft.
                e.SuppressKeyPress = True
                ActionName = Action.TabLeft
                Call Process_ActionName()
            ElseIf e.KeyCode = Keys.Tab Then
                e.SuppressKeyPress = True
                ActionName = Action.TabRight
                Call Process_ActionName()
            ElseIf e.KeyCode = Keys.Return Then
                ActionName = Action.Enter
                Dim line_new As String = ""
                Dim first_char_inx_new As Integer = 0
                Dim line_num As Integer = 0
                ' The first-character index of the caret's line is kept in First_char_inx_initial
                ' before Enter changes the text.
                first_char_inx_new = Current_rtb.GetFirstCharIndexOfCurrentLine
                First_char_inx_initial = first_char_inx_new            ' used in ProcessCmd_new_MM_Edit_Text# to adjust Column_Start_col#

                Dim i As Integer

                line_new = PE_Get_word.Get_Next_Line_New(Current_rtb.Text, first_char_inx_new + 1, line_num + 1)

                Leading_Whitespace = ""
                ' When Str_Config(28) is "True", the spaces and tabs at the start of the current
                ' line are collected into Leading_Whitespace. For example, a line of tab, space,
                ' space, "x" gives tab, space, space. Otherwise Leading_Whitespace stays empty.
                If Str_Config(28) = "True" Then
                    Dim ch_test As String = ""
                    For i = 1 To Len(line_new)
                        ch_test = Mid$(line_new, i, 1)
                        If ch_test = " " OrElse ch_test = vbTab Then
                            Leading_Whitespace = Leading_Whitespace & ch_test
                        Else
                            Exit For
                        End If
                    Next
                End If

            End If

        End If

    End Sub

    Private Function Save_Changes_Query(ByVal rtb_number As Integer, Optional ByVal hdr As String = "Save") As String
        ' Unsaved changes are found by comparing the box text with the snapshot taken at the last
        ' load or save. When they match, the result is "" and no prompt is shown.
        If Spec_Text_after_Load_or_Save(rtb_number) <> RTB_Array(rtb_number).Text Then
            Dim answer As Integer
            Dim file_name As String = TS_MenuItem(rtb_number).Name
            ' Yes saves the tab before returning "yes". No returns "no" and Cancel returns
            ' "cancel", and callers act on these strings.
            answer = MsgBox(" Save changes to """ & file_name & """ ?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, hdr)
            If answer = MsgBoxResult.Yes Then
                FileSave(rtb_number)
                Return "yes"
            End If
            If answer = MsgBoxResult.No Then Return "no"
            If answer = MsgBoxResult.Cancel Then Return "cancel"
        End If
        Return ""
    End Function

    Private Sub mnuPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPageSetup.Click, PageSetupToolStripButton.Click

        Call PageSetup(PageSetupDialog1, PrintDocument1)

    End Sub
    Private Sub mnuPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintPreview.Click, PrintPreviewToolStripButton.Click
        ' Tab 0 is skipped for preview.
        If tab_num_sel = 0 Then Exit Sub
        Call PrintPreview(Current_rtb, PrintPreviewDialog1, PrintDialog1, PrintDocument1)
    End Sub
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        Call PrintTxt(Current_rtb, PrintDialog1, PrintDocument1)
    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        ' Tab 0 is skipped here too.
        If frmPgmEdit_RTB.tab_num_sel = 0 Then Exit Sub

        ' The toolbar is disabled while PrintTxt runs and enabled again when it returns.
        ToolStrip1.Enabled = False
        PrintTxt(Current_rtb, PrintDialog1, PrintDocument1)
        ToolStrip1.Enabled = True

    End Sub

    Private Sub SessionsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSessions.Click, SessionsToolStripButton.Click
        ' Transformation to manage multiple Sessions

        Dim dr As Integer = frmSessions.ShowDialog()

    End Sub

    Private Sub mnuDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDebug.Click
        frmDebug.Show()
    End Sub

    Private Sub mnuRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestore.Click

        Call Restore_Settings()
    End Sub

    Private Sub MainMenu1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu1.MouseEnter
        ' Moving the pointer over the menus or toolbar puts focus back on the text box and hides
        ' the file list. This happens only after the form has loaded and while it is active.
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()
            FileListBox.Visible = False

        End If
    End Sub

    Private Sub ToolStrip1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()
            FileListBox.Visible = False

        End If
    End Sub


    Private Sub MenuStrip2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuStrip2.MouseEnter
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Inside the #If Not Mono block, hovering over the box gives it focus once the form has loaded
    ''' and is active. When the Mono constant is set, this handler does nothing.
    ''' </summary>
    Friend Sub Current_rtb_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
#If Not Mono Then
        If form_loaded = True And Form_Active = True Then
            Current_rtb.Focus()

        End If
#End If

    End Sub

    ''' <summary>
    ''' Hovering over the file list moves focus to it rather than to the text box.
    ''' </summary>
    Private Sub FileListBox_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileListBox.MouseEnter
        If form_loaded = True And Form_Active = True Then
            FileListBox.Focus()

        End If

    End Sub
#End Region

End Class
