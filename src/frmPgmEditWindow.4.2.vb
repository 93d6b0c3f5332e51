' Handles the editor window's menu, toolbar and tab-strip commands: case changes, deletes,
' comments, transposes, word wrap, undo and redo, opening and converting files, locking, and the
' bookmark buttons. Most edit commands check that the current box is writable and that the
' selected tab is not in MM_Mode, then set the shared ActionName and call Process_ActionName. Tab
' context-menu actions depend on TSn_MouseDown and TSn_MouseUp having recorded the Name of the tab
' clicked. That Name is used as a file path and is looked up again with Get_RtbTab_Number.
' menu_OpenFile creates or reselects a tab for each chosen file, and load_file fills the selected
' tab's box, then resets its saved-text baseline and Save buttons. Bookmark button handlers store
' the button's text in Bk_number for the context-menu items that run next.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.IO
Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set in TSn_MouseDown to the Name of the tab item pressed. The context menu text and item
    ''' visibility are chosen from this same Name.
    ''' </summary>
    Dim Last_TS_MenuItem_MouseDownName As String
    ''' <summary>
    ''' Set in TSn_MouseUp. Every tab context-menu action below reads this Name, either checking
    ''' File.Exists on it or passing it to Get_RtbTab_Number. A mouse-up on a tab must therefore
    ''' happen before any of those items is clicked.
    ''' </summary>
    Dim Last_TS_MenuItem_MouseUpName As String

    ''' <summary>
    ''' Text of the last bookmark button pressed, taken from the button's ToString. The Clear and
    ''' GoTo items turn text that is not numeric into a number before using it.
    ''' </summary>
    Dim Bk_number As String

    ''' <summary>
    ''' mnuSave and SaveToolStripButton are disabled together each time a tab's baseline text is
    ''' reset: in Create_New, ConvertWUM and load_file.
    ''' </summary>
    Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Checked state is toggled only in mnuLock_Click, kept in step with File_Locked for the
    ''' selected tab.
    ''' </summary>
    Friend WithEvents mnuLock As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' When checked, menu_OpenFile calls Process_HexView_Click for each chosen file that already
    ''' has a tab, before asking whether to reload it.
    ''' </summary>
    Friend WithEvents mnuHexView As System.Windows.Forms.ToolStripMenuItem

    Private Sub mnuUpperCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpperCase.Click, UpperCaseToolStripMenuItem.Click
        ' Or evaluates both operands, so MM_Mode(tab_num_sel) is read even when the box is already
        ' read-only.
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.UpperCase
        Process_ActionName()
    End Sub

    ''' <summary>
    ''' Edit commands are refused when the box is read-only or MM_Mode is on for the selected tab. A
    ''' selection that IsNumeric accepts, such as "42", is also left alone. Otherwise the handler
    ''' only sets ActionName, and Process_ActionName carries out the edit.
    ''' </summary>
    Private Sub mnuProperCase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProperCase.Click, ProperCaseToolStripMenuItem.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.ProperCase
        Process_ActionName()
    End Sub

    Private Sub mnuInvertCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInvertCase.Click, InvertCaseToolStripMenuItem.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.InvertCase
        Process_ActionName()
    End Sub

    Private Sub mnuDeleteToWordEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteEndWordToolStripMenuItem.Click, mnuDeleteToWordEnd.Click
        ' Unlike the three case commands, no IsNumeric test is made here, so a numeric selection
        ' is still deleted.
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.DeleteToWordEnd
        Process_ActionName()
    End Sub

    Private Sub mnuDeleteToLineEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteEndLineToolStripMenuItem.Click, mnuDeleteToLineEnd.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.DeleteToLineEnd
        Process_ActionName()
    End Sub

    Private Sub mnuDeleteLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteLineToolStripMenuItem.Click, mnuDeleteLine.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ' The caret start is copied into the shared SelectionStart_init_Bmk before
        ' Process_ActionName runs, so it holds the position from before the line is removed.
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        ActionName = Action.DeleteLine
        Process_ActionName()
    End Sub

    Private Sub mnuComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommentToolStripMenuItem.Click, mnuComment.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.Comment
        Process_ActionName()
    End Sub
    ''' <summary>
    ''' The first use on a caret selects its whole line; each further use on a selection that
    ''' already covers whole lines grows it by one more line. Not guarded by ReadOnly, since it only
    ''' moves the selection.
    ''' </summary>
    Private Sub mnuSelectLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectLine.Click, SelectLineToolStripMenuItem.Click
        If MM_Mode(tab_num_sel) Then Exit Sub
        If Current_rtb.SelectionLength = 0 Then
            ' With no selection, end_line starts one past the line start and is handed to
            ' Get_Next_Line_New. The length is end_line - 1 - begin_line: if begin_line is 10 and
            ' end_line comes back as 16, characters 10 to 14 are selected.
            Dim begin_line As Integer = Current_rtb.GetFirstCharIndexOfCurrentLine()
            Dim end_line As Integer = begin_line + 1
            Get_Next_Line_New(Current_rtb.Text, begin_line + 1, end_line)
            Current_rtb.SelectionStart = begin_line
            Current_rtb.SelectionLength = end_line - 1 - begin_line
        Else
            ' The last selected character decides which line the selection is extended to, so a
            ' selection ending mid-line still reaches the end of that line.
            Dim word_position As Integer = Current_rtb.SelectionStart + Current_rtb.SelectionLength - 1
            Dim line_number As Integer = Current_rtb.GetLineFromCharIndex(word_position)
            Dim begin_line As Integer = Current_rtb.GetFirstCharIndexFromLine(line_number)
            Dim end_line As Integer = begin_line + 1
            Get_Next_Line_New(Current_rtb.Text, begin_line + 1, end_line)
            Dim position_at_start As Boolean = False
            ' position_at_start is True only when the selection starts at or before the start of
            ' its last line and ends exactly where a full-line selection would end, meaning it
            ' already covers whole lines.
            If Current_rtb.SelectionStart <= begin_line And Current_rtb.SelectionLength = end_line - 1 - Current_rtb.SelectionStart Then position_at_start = True
            If Not position_at_start Then
                ' The start goes back to the start of the first selected line.
                Current_rtb.SelectionStart = Current_rtb.GetFirstCharIndexFromLine(Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart))
                ' A partial selection is widened at both ends: the start snaps back to the start
                ' of its first line, and the end moves to end_line - 1 of its last line.
                Current_rtb.SelectionLength = end_line - 1 - Current_rtb.SelectionStart
            Else
                ' InStr is 1-based, so start position begin_line + 1 begins the search at the
                ' 0-based character begin_line. A result of 0 means no LF lies ahead, and the
                ' selection is left unchanged on the last line.
                Dim next_lf_position As Integer = InStr(begin_line + 1, Current_rtb.Text, vbLf)
                If next_lf_position > 0 Then
                    begin_line = Current_rtb.GetFirstCharIndexFromLine(line_number + 1)
                    end_line = begin_line + 1
                    Get_Next_Line_New(Current_rtb.Text, begin_line + 1, end_line)
                    ' Math.Min keeps the earlier start, so growing a multi-line selection never
                    ' drops its first lines.
                    Current_rtb.SelectionStart = Math.Min(begin_line, Current_rtb.SelectionStart)
                    Current_rtb.SelectionLength = end_line - 1 - Current_rtb.SelectionStart
                End If
            End If
        End If
    End Sub

    Private Sub mnuTranspose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTranspose.Click, TransposeToolStripMenuItem.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.Transpose
        Process_ActionName()

    End Sub

    Private Sub mnuWordWrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWordWrap.Click, WordWrapToolStripMenuItem.Click
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ' Both the caret start and the selected text are placed in shared fields before
        ' Process_ActionName, which gives them to the WordWrap action through those fields.
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Selected_Text_KeyDown = Current_rtb.SelectedText
        ActionName = Action.WordWrap
        Process_ActionName()
    End Sub

    Private Sub mnuInsertChar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInsertChar.Click, InsertCharToolStripMenuItem.Click
        ' Only ReadOnly is tested here; MM_Mode is not consulted before the modal frmInsertChar
        ' dialog opens.
        If Current_rtb.ReadOnly = True Then Exit Sub

        Dim dialog_result As Integer = frmInsertChar.ShowDialog()

    End Sub

    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnDoToolStripMenuItem.Click, mnuUndo.Click, UnDoToolStripButton.Click
        ' Undo and Redo have no ReadOnly or MM_Mode guard; they always reach Process_ActionName.
        ActionName = Action.UnDo
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Dim text_before As String = Current_rtb.Text
        Process_ActionName()
        Dim text_after As String = Current_rtb.Text

        Dim adjust_lines As Integer
        ' The change in LF count is the number of lines added or removed. For example, 10 LFs
        ' before and 12 after give 2; 12 before and 10 after give -2. Bookmark lines and change
        ' bars are shifted by this amount.
        adjust_lines = Count_Items(text_after, vbLf) - Count_Items(text_before, vbLf)
        Adjust_Bookmark_Line(adjust_lines)
        Adjust_LineChange_Bars(adjust_lines)
        ' In MM_Mode the column block is repainted, since the text under it may have moved.
        If MM_Mode(tab_num_sel) Then Paint_Column_Block("Refresh_Column")
        ' Undo collapses the selection afterwards; Redo leaves whatever selection
        ' Process_ActionName produced.
        Current_rtb.SelectionLength = 0
    End Sub

    Private Sub mnuRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReDoToolStripMenuItem.Click, mnuRedo.Click, ReDoToolStripButton.Click
        ActionName = Action.ReDo
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Dim text_before As String = Current_rtb.Text
        Process_ActionName()
        Dim text_after As String = Current_rtb.Text

        Dim adjust_lines As Integer
        adjust_lines = Count_Items(text_after, vbLf) - Count_Items(text_before, vbLf)
        Adjust_Bookmark_Line(adjust_lines)
        Adjust_LineChange_Bars(adjust_lines)
        If MM_Mode(tab_num_sel) Then Paint_Column_Block("Refresh_Column")
    End Sub

    Private Sub mnuNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNew.Click, NewToolStripButton.Click
        Create_New()
    End Sub
    ''' <summary>
    ''' Builds an empty tab and makes it current. The order matters: the baseline below is read from
    ''' Current_rtb only after Select_Next_RTB has switched to the new box.
    ''' </summary>
    Friend Sub Create_New()
        Create_Tab("New?")
        DeSelect_Current_RTB()
        ' tab_num_UB is passed as the tab to select, with the same "0 0 0 0" positions string that
        ' load_file uses as its default.
        Select_Next_RTB(tab_num_UB, False, "0 0 0 0")

        ' The baseline is the new box's text, so the empty tab counts as unchanged and Save stays
        ' disabled until an edit.
        Spec_Text_after_Load_or_Save(tab_num_sel) = Current_rtb.Text
        SaveToolStripButton.Enabled = False
        mnuSave.Enabled = False
        Current_rtb.Focus()
    End Sub
    Private Sub mnuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpen.Click, OpenToolStripButton.Click
        menu_OpenFile(CommonDialog1Open)
    End Sub

    Private Sub menu_OpenFile(ByRef openDialog As OpenFileDialog)
        ' Any error from the dialog or the tab calls jumps to L0 and is shown in a message box;
        ' the remaining files are not processed.
        On Error GoTo L0
        ' Holding Alt while choosing Open turns DereferenceLinks off, so a shortcut file itself is
        ' opened rather than its target.
        openDialog.DereferenceLinks = Not My.Computer.Keyboard.AltKeyDown

        openDialog.Filter = "All Files (*.*)|*.*"

        ' The name is cleared so the dialog does not offer the previous choice again.
        openDialog.FileName = ""

        ' The DialogResult is kept in a Short, which Option Strict Off allows. Any result other
        ' than Cancel is treated as a confirmed choice.
        Dim Found_Cancel As Short = openDialog.ShowDialog()
        If Found_Cancel <> System.Windows.Forms.DialogResult.Cancel Then

            Dim new_file_list() As String
            new_file_list = openDialog.FileNames
            ' Names are sorted and then walked from last to first, so last_file_loaded ends up as
            ' the alphabetically first newly created tab. For example, picking b.txt and a.txt
            ' creates b.txt's tab, then a.txt's, and a.txt is selected.
            Array.Sort(new_file_list)
            Dim last_file_loaded As String
            last_file_loaded = ""
            Dim loop_count, Tab_number As Integer
            For loop_count = UBound(new_file_list) To 0 Step -1

                ' Each file moves the dialog's starting folder to its own folder, so the next Open
                ' starts there.
                openDialog.InitialDirectory = System.IO.Path.GetDirectoryName(new_file_list(loop_count))

                Tab_number = Get_RtbTab_Number(new_file_list(loop_count))
                If TabFileName_Exists(new_file_list(loop_count)) Then
                    ' A file already open is brought to the front and selected, rather than
                    ' getting a second tab.
                    Move_Tab_and_Select_if_Needed(Tab_number, False)
                    If mnuHexView.Checked Then
                        Process_HexView_Click()
                    End If
                    ' The "yes" answer sets the tab's Tag to its own number and selects it again
                    ' with True. Any answer other than "yes" or "cancel" leaves the tab as it was
                    ' and goes on to the next file.
                    Dim Reload_Return As String = ReLoad_Query(new_file_list(loop_count))
                    If Reload_Return = "yes" Then
                        TS_MenuItem(Tab_number).Tag = CStr(Tab_number)
                        Move_Tab_and_Select_if_Needed(Tab_number, True)
                    ElseIf Reload_Return = "cancel" Then
                        ' "cancel" stops the loop, so files earlier in the sorted list are not
                        ' opened.
                        Exit For
                    End If

                Else

                    Create_Tab((new_file_list(loop_count)))
                    ' last_file_loaded is only set for newly created tabs; reselected ones do not
                    ' change it.
                    last_file_loaded = new_file_list(loop_count)

                End If

            Next

            If last_file_loaded <> "" Then
                Tab_number = Get_RtbTab_Number(last_file_loaded)
                ' A tab whose Tag_Loaded is still empty is selected with the default positions;
                ' otherwise the current box just takes focus.
                If Tag_Loaded(Tab_number) = "" Then
                    DeSelect_Current_RTB()
                    Select_Next_RTB(Tab_number, False, "0 0 0 0")
                Else
                    Current_rtb.Focus()
                End If
            End If

        End If

        ' The Alt override only lasts for this one dialog.
        openDialog.DereferenceLinks = True
        Exit Sub
L0:
        MsgBox("menu_OpenFile Error: " & Err.Description)

    End Sub

    Private Sub convertWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertWin.Click
        ConvertWUM(0)
    End Sub

    Private Sub convertUnix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertUnix.Click
        ConvertWUM(1)
    End Sub

    Private Sub convertMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertMac.Click
        ConvertWUM(2)
    End Sub

    ''' <summary>
    ''' save_format_in is 0, 1 or 2 from the three convert items. The tab is saved through
    ''' File_Save_based_on_format, then treated as freshly saved: disk time refreshed, baseline
    ''' reset and Save disabled.
    ''' </summary>
    Private Sub ConvertWUM(ByVal save_format_in As Integer)

        File_Save_based_on_format(tab_num_sel, TS_MenuItem(tab_num_sel).Name, save_format_in)
        ' The ticks are read back after the save so the stored time matches the file just written.
        FileDateTime_Ticks(tab_num_sel) = FileDateTime(TS_MenuItem(tab_num_sel).Name).Ticks
        Spec_Text_after_Load_or_Save(tab_num_sel) = RTB_Array(tab_num_sel).Text
        SaveToolStripButton.Enabled = False
        mnuSave.Enabled = False
        Save_ena_Refresh = True
    End Sub
    Private Sub mnuOpenBackupFiles_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenBackupFiles.Click
        Dim current_in As String = CommonDialog1Open.InitialDirectory
        ' The starting folder is switched only for this one Open. It is restored afterwards, which
        ' also undoes any folder menu_OpenFile set while opening.
        CommonDialog1Open.InitialDirectory = App_root & "\BackupFiles"
        menu_OpenFile(CommonDialog1Open)
        CommonDialog1Open.InitialDirectory = current_in
    End Sub
    Private Sub mnuOpenKeywords_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenKeywords.Click
        Dim current_in As String = CommonDialog1Open.InitialDirectory
        CommonDialog1Open.InitialDirectory = App_root & "\KeyWords"
        menu_OpenFile(CommonDialog1Open)
        CommonDialog1Open.InitialDirectory = current_in
    End Sub
    Private Sub mnuExplorer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExplorer.Click
        Dim file_full_path As String = TS_MenuItem(tab_num_sel).Name
        ' The path is wrapped in quotes after "/select," so paths containing spaces reach
        ' explorer.exe as one argument.
        System.Diagnostics.Process.Start("explorer.exe", "/select, """ & file_full_path & """")
    End Sub
    Private Sub mnuOpenWith_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenWith.Click
        On Error GoTo L0
        Dim file_full_path As String = TS_MenuItem(tab_num_sel).Name
        ' Errors from Open_with_System go to L0 and are shown in a message box.
        SubCommon.Open_with_System(file_full_path)
        Exit Sub
L0:
        MsgBox("Open With Error: " & Err.Description)

    End Sub
    Private Sub mnuLock_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuLock.Click
        Dim file_full_path As String = TS_MenuItem(tab_num_sel).Name
        ' Locking applies only to tab numbers above 0 whose Name is an existing file; otherwise
        ' the click changes nothing.
        If tab_num_sel > 0 AndAlso File.Exists(file_full_path) Then
            Dim set_lock As Boolean = Not mnuLock.Checked
            If set_lock Then
                ' Before locking, unsaved changes are offered for saving. Answering cancel leaves
                ' the tab unlocked and the box's ReadOnly unchanged.
                Dim save_return As String = Save_Changes_Query(tab_num_sel, "Save Changes")
                If save_return = "cancel" Then
                    mnuLock.Checked = False
                    Exit Sub
                End If
                File_Locked(tab_num_sel) = True
                Current_rtb.ReadOnly = True
            Else
                File_Locked(tab_num_sel) = False
                ' Unlocking does not simply clear ReadOnly: the box stays read-only if the file is
                ' read-only or hidden on disk, or if the tab is in hex view or word-wrap view.
                Current_rtb.ReadOnly = Rd_only(file_full_path) OrElse File_Hidden(file_full_path) OrElse Hex_View_rtb(tab_num_sel) OrElse Word_Wrap_rtb(tab_num_sel)
            End If
            ' The check mark is set only after the lock state and ReadOnly are settled, and is
            ' skipped on the cancel path above.
            mnuLock.Checked = set_lock
        End If
    End Sub
    ''' <summary>
    ''' positions is passed to Restore_Selection_and_ScrollPosition, and the default "0 0 0 0" is
    ''' used when none is given. The file's ticks are read through TS_MenuItem(tab_num_sel).Name
    ''' rather than file_name, so the tab for file_name must already be the selected one.
    ''' </summary>
    Private Sub load_file(ByVal file_name As String, Optional ByVal positions As String = "0 0 0 0")
        If File.Exists(file_name) Then
            ' Pending window messages are processed before the file is read.
            My.Application.DoEvents()
            ' The disk time is stored before the text is loaded, so a later comparison with
            ' FileDateTime sees this load as current.
            FileDateTime_Ticks(tab_num_sel) = FileDateTime(TS_MenuItem(tab_num_sel).Name).Ticks
            Dim fileextension As String = LCase(Path.GetExtension(file_name))

            ' File_is_ASCII returns "True" or "False", or some other string that is treated as an
            ' error message and shown in the box.
            Dim ascii_result As String = File_is_ASCII(file_name)
            If ascii_result <> "True" And ascii_result <> "False" Then
                ' Each programmatic assignment of Text or Rtf in this method is wrapped in
                ' TextChanged_Inhibit = True/False.
                TextChanged_Inhibit = True
                Current_rtb.Text = "Error: " & ascii_result
                TextChanged_Inhibit = False

            ElseIf ascii_result = "False" Then  ' read in as Hex then convert to text

                ' A file judged not ASCII is shown as a read-only hex dump and flagged in
                ' Hex_View_rtb for this tab.
                Current_rtb.ReadOnly = True
                Hex_View_rtb(tab_num_sel) = True

                TextChanged_Inhibit = True
                ' Assigning a bare RTF header with one empty paragraph clears any earlier
                ' formatting before the hex text goes in.
                Current_rtb.Rtf = RTF_header & RTF_end
                TextChanged_Inhibit = False

                TextChanged_Inhibit = True
                Current_rtb.Text = HexView.Load_Hex(file_name)
                TextChanged_Inhibit = False

                frmBookmarkSet.Add_Bookmark_Line_Text_to_ToolTip()
                Restore_Selection_and_ScrollPosition(Current_rtb, positions, True)

            Else    ' document is like text and is to be processed as text
                ' A file that is read-only or hidden on disk opens read-only.
                If (Rd_only(file_name) OrElse File_Hidden(file_name)) Then Current_rtb.ReadOnly = True
                Dim AscText As String = ""
                If Add_Color_to_Rtf Then
                    ' When a page is loaded, all of the visible text formatting happens, but in the formatting process - large colored blocks gets updated into RTF format.
                    '   After the blocks are set, they are read out of the RTF format so the blocks are not lost.
                    ' When loading and reloading (tab movement), the text formatting takes a substantial amount of time that is avoided using this implementation.
                    TextChanged_Inhibit = True
                    ' Read as the plain branch does: Mono's LoadFile drops the last line end, and a
                    ' Mac CR goes in as LF.
                    Current_rtb.Text = Regex.Replace(My.Computer.FileSystem.ReadAllText(file_name, System.Text.Encoding.Default), "\r(?!\r*\n)", vbLf)
                    TextChanged_Inhibit = False
                    ' Colouring runs on the plain text first, and the coloured text is then read
                    ' back into AscText.
                    Update_Visible_Text_Color()
                    AscText = Current_rtb.Text
                    'Do not use RTB_Array(tab_num_sel).Text after this point until after restore_selection_and_ScrollPosition
                    Text_to_RTF(AscText, 1)
                    TextChanged_Inhibit = True
                    ' Text_to_RTF(AscText, 1) runs before this line, and the box's Rtf is then
                    ' assigned from RTF_string & RTF_end.
                    Current_rtb.Rtf = RTF_string & RTF_end
                    TextChanged_Inhibit = False
                    frmBookmarkSet.Add_Bookmark_Line_Text_to_ToolTip()
                    Restore_Selection_and_ScrollPosition(Current_rtb, positions, True)
                Else
                    ' Encoding.Default is the system's ANSI code page.
                    AscText = My.Computer.FileSystem.ReadAllText(file_name, System.Text.Encoding.Default)
                    TextChanged_Inhibit = True
                    Current_rtb.Rtf = RTF_header & RTF_end
                    TextChanged_Inhibit = False
                    ' Collapses CR CR LF to CR LF. For example, "a" & vbCr & vbCr & vbLf & "b"
                    ' becomes "a" & vbCrLf & "b". Empty text skips the Replace.
                    If AscText <> "" Then AscText = Replace(AscText, vbCr & vbCr & vbLf, vbCr & vbLf)
                    ' Mono's RichTextBox breaks lines only at LF: a CR that no LF follows (Mac) goes in
                    ' as LF. Save writes the line ends of File_Format again.
                    AscText = Regex.Replace(AscText, "\r(?!\r*\n)", vbLf)
                    TextChanged_Inhibit = True
                    Current_rtb.Text = AscText
                    TextChanged_Inhibit = False
                    frmBookmarkSet.Add_Bookmark_Line_Text_to_ToolTip()
                    Restore_Selection_and_ScrollPosition(Current_rtb, positions, True)
                End If

            End If

            'Copy the current text for comparison to detect a change - the Text_Change handler will be called while loading the file
            'and reset the text change variable - so now it's reset so the file doesn't try to save itself.
            Spec_Text_after_Load_or_Save(tab_num_sel) = Current_rtb.Text
            ' Edit history is cleared only after the new text and baseline are in place.
            Clear_Edit_History(Current_rtb)
            ' Save is disabled on every branch that found the file, including the error-text
            ' branch, because the baseline was just taken from the box.
            SaveToolStripButton.Enabled = False
            mnuSave.Enabled = False
            Current_rtb.Focus()
        Else
            ' A missing file only produces a message; the tab's text, baseline and Save state are
            ' left as they were.
            MsgBox("File """ & file_name & """ not found")
        End If
    End Sub
    Private Sub ArrowDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_ArrowDown.Click
        ' The arrow image toggles the file list; hiding it triggers the VisibleChanged handler
        ' below.
        FileListBox.Visible = Not FileListBox.Visible
    End Sub
    Private Sub FileListBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileListBox.VisibleChanged
        ' Refresh_Rectangle runs only when the list is hidden and form_loaded is True.
        If form_loaded Then
            If Not FileListBox.Visible Then
                Refresh_Rectangle()
            End If

        End If
    End Sub

    Private Sub MenuStrip2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MenuStrip2.MouseUp
        'Provides to hide if the mouse is clicked on one of the tabs.
        ' Mono shows the context menu before this MouseUp (Windows after it), so a right click keeps it.
        If eventArgs.Button <> MouseButtons.Right Then MenuStrip2.ContextMenuStrip.Hide()
    End Sub
    Friend Sub TSn_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' The sender is cast with CType, so a sender that is not a ToolStripMenuItem raises
        ' InvalidCastException.
        Dim my_TSi As ToolStripMenuItem = CType(eventSender, ToolStripMenuItem)
        Last_TS_MenuItem_MouseDownName = my_TSi.Name
        ' Tabs still named "New?" get "Close window" as the first context item; saved files get
        ' "Close".
        If Strings.Left(my_TSi.Name, 4) = "New?" Then
            MenuStrip2.ContextMenuStrip.Items(0).Text = "Close window"
        Else
            MenuStrip2.ContextMenuStrip.Items(0).Text = "Close"
        End If
        ' Items 2 to 5 are shown only when the tab's Name is an existing file path.
        MenuStrip2.ContextMenuStrip.Items(2).Visible = System.IO.File.Exists(my_TSi.Name)
        MenuStrip2.ContextMenuStrip.Items(3).Visible = System.IO.File.Exists(my_TSi.Name)
        MenuStrip2.ContextMenuStrip.Items(4).Visible = System.IO.File.Exists(my_TSi.Name)
        MenuStrip2.ContextMenuStrip.Items(5).Visible = System.IO.File.Exists(my_TSi.Name)
    End Sub
    Friend Sub TSn_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Assigning an Object to a ToolStripMenuItem variable compiles because Option Strict is
        ' Off; the conversion happens at run time.
        Dim eventSender1 As ToolStripMenuItem = eventSender
        Last_TS_MenuItem_MouseUpName = eventSender1.Name

    End Sub

    Private Sub TS_MenuItemExplorer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_MenuItemExplorer.Click
        ' The File.Exists test makes this item do nothing for tabs whose Name is not an existing
        ' file, such as "New?" tabs.
        If File.Exists(Last_TS_MenuItem_MouseUpName) Then
            System.Diagnostics.Process.Start("explorer.exe", "/select, """ & Last_TS_MenuItem_MouseUpName & """")
        End If
    End Sub
    Private Sub TS_MenuItemOpenWith_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_MenuItemOpenWith.Click
        On Error GoTo L0
        If File.Exists(Last_TS_MenuItem_MouseUpName) Then
            SubCommon.Open_with_System(Last_TS_MenuItem_MouseUpName)
        End If
        Exit Sub
L0:
        MsgBox("Open With Error: " & Err.Description)

    End Sub
    Private Sub TS_MenuItemCopyFileName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_MenuItemCopyFileName.Click
        ' The clicked tab is found again from its Name. Its Text is copied, whereas Copy Path
        ' copies its Name.
        Dim select_tab As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        Dim Copy_file_text As String = TS_MenuItem(select_tab).Text
        Clipboard.SetText(Copy_file_text, System.Windows.Forms.TextDataFormat.UnicodeText)
        ' Copy_Columns_Text is cleared after each clipboard write in these two items.
        Copy_Columns_Text = ""

    End Sub
    Private Sub TS_MenuItemCopyPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_MenuItemCopyPath.Click
        Dim select_tab As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        Dim Copy_file_text As String = TS_MenuItem(select_tab).Name
        Clipboard.SetText(Copy_file_text, System.Windows.Forms.TextDataFormat.UnicodeText)
        Copy_Columns_Text = ""

    End Sub
    Private Sub TS_MenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_MenuItemClose.Click
        Dim select_tab As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        ' The save option is False, passed with the "Close File" label to CloseRTBox.
        Dim save_option_in As Boolean = False
        CloseRTBox(select_tab, "Close File", save_option_in)

    End Sub
    Private Sub TS_MenuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TS_MenuItemSave.Click
        Dim select_tab As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        ' Saves the tab that was right-clicked, which need not be the selected tab.
        FileSave(select_tab)

    End Sub
    Private Sub BkMk_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) _
        Handles Bk3ToolStripButton.MouseDown, Bk2ToolStripButton.MouseDown, Bk1ToolStripButton.MouseDown, _
Bk4ToolStripButton.MouseDown, Bk5ToolStripButton.MouseDown, _
Bk6ToolStripButton.MouseDown, Bk7ToolStripButton.MouseDown, _
Bk8ToolStripButton.MouseDown, Bk9ToolStripButton.MouseDown, _
Bk10ToolStripButton.MouseDown, Bk11ToolStripButton.MouseDown, _
Bk12ToolStripButton.MouseDown, Bk13ToolStripButton.MouseDown, _
Bk14ToolStripButton.MouseDown, Bk15ToolStripButton.MouseDown
        ' ToolStripItem.ToString returns the item's Text, so Bk_number receives the button's
        ' caption.
        Bk_number = eventSender.ToString
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            Dim ts_btn As ToolStripButton = eventSender
            ' On a right click, item 0 is always shown. Items 1 and 2 are shown only when the
            ' button's BackColor is LightGreen.
            ToolStrip1.ContextMenuStrip.Items(0).Visible = True
            ToolStrip1.ContextMenuStrip.Items(1).Visible = (ts_btn.BackColor = Color.LightGreen)
            ToolStrip1.ContextMenuStrip.Items(2).Visible = (ts_btn.BackColor = Color.LightGreen)

        End If

    End Sub
    Private Sub ContextMenuStrip3_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip3.Closed
        ' All three items are hidden again each time the menu closes, so the next right click
        ' starts from a hidden state.
        ToolStrip1.ContextMenuStrip.Items(0).Visible = False
        ToolStrip1.ContextMenuStrip.Items(1).Visible = False
        ToolStrip1.ContextMenuStrip.Items(2).Visible = False
    End Sub
    Private Sub BkMk_MenuItemSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BkMk_MenuItemSet.Click
        ' Set passes the raw button text, while Clear and GoTo convert text that is not numeric
        ' first.
        frmBookmarkSet.Set_btn_Sub(Bk_number)
    End Sub
    Private Sub BkMk_MenuItemClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BkMk_MenuItemClear.Click
        Dim Bk_number_local As String = Bk_number
        ' Text that is not numeric is turned into a number as Asc minus 55. For example, "A" gives
        ' 65 - 55 = 10, and "F" gives 70 - 55 = 15. Asc looks only at the first character.
        If Not IsNumeric(Bk_number_local) Then Bk_number_local = CStr(Asc(Bk_number_local) - 55)
        frmBookmarkClr.Clear_MainBookmark(CInt(Bk_number_local))
    End Sub
    Private Sub BkMk_MenuItemGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BkMk_MenuItemGoTo.Click
        Dim Bk_number_local As String = Bk_number
        If Not IsNumeric(Bk_number_local) Then Bk_number_local = CStr(Asc(Bk_number_local) - 55)
        ' GoTo receives the converted value as a string, whereas Clear receives it as an Integer
        ' through CInt.
        GoToBookmark(Bk_number_local)
    End Sub
    Private Sub lblCloseRTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCloseRTB.Click, mnuClose.Click
        Dim save_option_in As Boolean = False
        ' Closes the selected tab with the same arguments the tab context menu uses for its Close
        ' item.
        CloseRTBox(tab_num_sel, "Close File", save_option_in)
    End Sub
End Class
