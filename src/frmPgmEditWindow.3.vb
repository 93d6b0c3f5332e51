Option Explicit On
Option Strict On

Imports System.IO

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form


#Region "Menu Items Sub Section"

    Private Sub mnuProperCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.ProperCase
        Process_ActionName()
    End Sub
    ''' <summary>
    ''' Uses the same guards and hand-off as proper case, with the Action.InvertCase value.
    ''' </summary>
    Private Sub mnuInvertCase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.InvertCase
        Process_ActionName()
    End Sub
    ''' <summary>
    ''' Unlike the case commands, there is no numeric-selection check here, so the delete runs
    ''' whatever is selected.
    ''' </summary>
    Private Sub mnuDeleteToWordEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.DeleteToWordEnd
        Process_ActionName()
    End Sub
    Private Sub mnuDeleteToLineEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.DeleteToLineEnd
        Process_ActionName()
    End Sub
    Private Sub mnuDeleteLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub

        ' Captured before Process_ActionName runs, so it holds the caret position from before the
        ' line is removed.
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        ActionName = Action.DeleteLine
        Process_ActionName()

    End Sub
    Private Sub mnuComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.Comment
        Process_ActionName()
    End Sub
    ''' <summary>
    ''' Only the selection changes, so a read-only box is allowed; MM_Mode still blocks it.
    ''' </summary>
    Private Sub mnuSelectLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If MM_Mode(tab_num_sel) Then Exit Sub

        ' With no selection, the whole current line is selected. Example: if the line starts at
        ' index 10 and Get_Next_Line_New sets nextstart to 21, the selection is SelectionStart 10
        ' with length 21 - 1 - 10 = 10.
        If Current_rtb.SelectionLength = 0 Then
            Dim selstart As Integer
            Dim nextstart As Integer

            ' selstart is a 0-based character index; selstart + 1 is the 1-based form that the
            ' InStr call below also uses.
            selstart = Current_rtb.GetFirstCharIndexOfCurrentLine
            nextstart = selstart + 1
            Get_Next_Line_New(Current_rtb.Text, selstart + 1, nextstart)

            Current_rtb.SelectionStart = selstart
            Current_rtb.SelectionLength = nextstart - 1 - selstart

        Else
            Dim selstrt As Integer
            Dim selline As Integer
            Dim selstart As Integer
            Dim nextstart As Integer

            ' Takes the last selected character, not the caret, so the line found is the last line
            ' the selection touches.
            selstrt = Current_rtb.SelectionStart + Current_rtb.SelectionLength - 1
            selline = Current_rtb.GetLineFromCharIndex(selstrt)
            selstart = Current_rtb.GetFirstCharIndexFromLine(selline)
            nextstart = selstart + 1
            Get_Next_Line_New(Current_rtb.Text, selstart + 1, nextstart)

            ' True when the selection starts at or before that last line and already ends exactly
            ' where a full-line selection of it would end. In that case the selection already
            ' covers whole lines, and the command grows it by one more line.
            Dim is_single_line As Boolean = False
            If (Current_rtb.SelectionStart <= selstart) And _
                    (Current_rtb.SelectionLength = nextstart - 1 - Current_rtb.SelectionStart) Then
                is_single_line = True
            End If

            If Not is_single_line Then
                ' For a partial selection, the start is moved back to the first line's start and
                ' the end is moved to the end of the last line.
                Current_rtb.SelectionStart = Current_rtb.GetFirstCharIndexFromLine(Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart))
                Current_rtb.SelectionLength = nextstart - 1 - Current_rtb.SelectionStart
            Else
                Dim next_linefeed As Integer
                ' InStr is 1-based and returns 0 when no line feed follows. That means the last
                ' line is the final line of the text, so the selection is left unchanged.
                next_linefeed = InStr(selstart + 1, Current_rtb.Text, vbLf)
                If next_linefeed > 0 Then
                    selstart = Current_rtb.GetFirstCharIndexFromLine(selline + 1)
                    nextstart = selstart + 1
                    Get_Next_Line_New(Current_rtb.Text, selstart + 1, nextstart)
                    ' Math.Min keeps the existing start, so each repeat of Select Line extends the
                    ' selection downward by one line.
                    Current_rtb.SelectionStart = Math.Min(selstart, Current_rtb.SelectionStart)
                    Current_rtb.SelectionLength = nextstart - 1 - Current_rtb.SelectionStart
                End If
            End If

        End If

    End Sub
    Private Sub mnuTranspose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        ActionName = Action.Transpose
        Process_ActionName()
    End Sub
    Private Sub mnuWordWrap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        ' The selected text is stored, along with the caret position, before Process_ActionName
        ' replaces it with the wrapped form.
        Selected_Text_KeyDown = Current_rtb.SelectedText
        ActionName = Action.WordWrap
        Process_ActionName()
    End Sub
    Private Sub mnuInsertChar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Then Exit Sub
        ' Opens a modal dialog. Only ReadOnly blocks it; MM_Mode does not.
        Dim rtn As Integer = frmInsertChar.ShowDialog()

    End Sub
    Private Sub mnuUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Undo has no ReadOnly or MM_Mode guard. The caret position is recorded before the undo
        ' changes the text.
        ActionName = Action.UnDo
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Dim text_before_undo As String = Current_rtb.Text
        Current_rtb.Undo()
        Dim text_after_undo As String = Current_rtb.Text
        ' The net line change is the line-feed count after the undo minus the count before it.
        ' Example: undoing the deletion of 3 lines gives +3, and undoing a paste of 2 lines gives
        ' -2. The same figure shifts the bookmarks and the change bars.
        Dim linechange As Integer = frmFindAll.Count_Items(text_after_undo, vbLf) - frmFindAll.Count_Items(text_before_undo, vbLf)
        ' The following 2 statements are necessary in case a bookmark line has been deleted, or a "bookmarked line" has been undone.
        Adjust_Bookmark_Line(linechange)
        Adjust_LineChange_Bars(linechange)
        If MM_Mode(tab_num_sel) Then
            ' In MM_Mode the column block is repainted to match the restored text.
            Paint_Column_Block("Refresh_Column")
        End If
        ' The selection is collapsed after an undo; the redo handler below leaves whatever
        ' selection Redo produces.
        Current_rtb.SelectionLength = 0
    End Sub
    Private Sub mnuRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ActionName = Action.ReDo
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Dim text_before_redo As String = Current_rtb.Text
        Current_rtb.Redo()
        Dim text_after_redo As String = Current_rtb.Text
        ' The line delta is computed the same way as for undo, so bookmarks follow lines that the
        ' redo inserts or removes.
        Dim linechange As Integer = frmFindAll.Count_Items(text_after_redo, vbLf) - frmFindAll.Count_Items(text_before_redo, vbLf)
        ' The following 2 statements are necessary in case a bookmark line has been deleted, or a "bookmarked line" has been redone.
        Adjust_Bookmark_Line(linechange)
        Adjust_LineChange_Bars(linechange)
        If MM_Mode(tab_num_sel) Then
            Paint_Column_Block("Refresh_Column")
        End If
    End Sub
#End Region

#Region "MDI Menu Items Sub Section"

    Private Sub mnuNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Create_New()
    End Sub
    Friend Sub Create_New()
        ' New tabs are named with the "New?" prefix. TSn_MouseDown checks that prefix to label the
        ' close item "Close window".
        Create_Tab("New?")
        DeSelect_Current_RTB()
        Select_Next_RTB(tab_num_UB, False, "0 0 0 0")
        ' The current text becomes the baseline for detecting changes, so an untouched new tab
        ' counts as unmodified and Save stays disabled.
        Spec_Text_after_Load_or_Save(tab_num_sel) = Current_rtb.Text
        SaveToolStripButton.Enabled = False
        mnuSave.Enabled = False
        Current_rtb.Focus()
    End Sub
    Private Sub mnuOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        menu_OpenFile(CommonDialog1Open)
    End Sub
    Private Sub menu_OpenFile(ByRef openDialog As OpenFileDialog)
        On Error GoTo ErrorHandler
        ' Holding Alt while the dialog opens turns off DereferenceLinks, so a shortcut file is
        ' opened as itself rather than its target.
        openDialog.DereferenceLinks = Not My.Computer.Keyboard.AltKeyDown
        openDialog.Filter = "All Files (*.*)|*.*" 'Set file type
        openDialog.FileName = ""
        Dim dialogOk As DialogResult = openDialog.ShowDialog
        ' Any result other than Cancel goes on to process the chosen files.
        If dialogOk <> System.Windows.Forms.DialogResult.Cancel Then
            Dim myStrings As String() = openDialog.FileNames
            ' Files are handled in alphabetical order, so last_file_opened ends up as the
            ' alphabetically last file that was not already open.
            Array.Sort(myStrings)
            Dim last_file_opened As String = ""
            Dim i_tab_num As Integer
            Dim i As Integer
            Dim Tab_FileName_exists As Boolean
            For i = 0 To UBound(myStrings)
                ' InitialDirectory follows each file, so the next Open dialog starts in the folder
                ' of the last file handled.
                openDialog.InitialDirectory = IO.Path.GetDirectoryName(myStrings(i))
                i_tab_num = Get_RtbTab_Number(myStrings(i))
                Tab_FileName_exists = TabFileName_Exists(myStrings(i))
                ' When a file is already in a tab, that tab is brought forward, hex view is turned
                ' off, and the user is asked whether to reload.
                If Tab_FileName_exists Then
                    Move_Tab_and_Select_if_Needed(i_tab_num, False)
                    If mnuHexView.Checked Then Process_HexView_Click()
                    Dim query_reload As String = ReLoad_Query(myStrings(i))
                    ' On "yes", the Tag is set to the tab number and the tab is moved again with
                    ' True. On "cancel", the remaining files are skipped, and any other answer
                    ' goes on to the next file.
                    If query_reload = "yes" Then
                        TS_MenuItem(i_tab_num).Tag = CStr(i_tab_num)
                        Move_Tab_and_Select_if_Needed(i_tab_num, True)
                    ElseIf query_reload = "cancel" Then
                        Exit For
                    End If
                Else
                    ' A new tab is only created here; selecting it afterwards is left to the block
                    ' below.
                    Create_Tab(myStrings(i))
                    last_file_opened = myStrings(i)
                End If
            Next
            If last_file_opened <> "" Then
                i_tab_num = Get_RtbTab_Number(last_file_opened)

                ' An empty Tag_Loaded sends the tab through DeSelect_Current_RTB and
                ' Select_Next_RTB with positions "0 0 0 0"; otherwise only focus is restored.
                If Tag_Loaded(i_tab_num) = "" Then
                    DeSelect_Current_RTB()
                    Select_Next_RTB(i_tab_num, False, "0 0 0 0")
                Else
                    Current_rtb.Focus()
                End If
            End If

        End If
        ' Put back the Dereference Link property - L&F and Execution both use Shortcuts that change this property
        openDialog.DereferenceLinks = True
        Exit Sub
ErrorHandler:
        ' Any runtime error in the method ends here, skipping the later reset of DereferenceLinks.
        MsgBox("menu_OpenFile Error: " & Err.Description)
    End Sub
    Private Sub convertWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertWin.Click
        ConvertWUM(save_formats.Win)
    End Sub
    Private Sub convertUnix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertUnix.Click
        ConvertWUM(save_formats.Unix)
    End Sub
    Private Sub convertMac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertMac.Click
        ConvertWUM(save_formats.Mac)
    End Sub
    ''' <summary>
    ''' The click handlers pass 0 for Windows, 1 for Unix and 2 for Mac line endings. The file is
    ''' rewritten at the path held in the tab's Name.
    ''' </summary>
    Private Sub ConvertWUM(ByVal save_format_in As Integer)
        File_Save_based_on_format(tab_num_sel, TS_MenuItem(tab_num_sel).Name, save_format_in)
        ' The stored timestamp ticks are refreshed from the file just written, and the baseline
        ' text is reset, so the tab again counts as saved.
        FileDateTime_Ticks(tab_num_sel) = FileDateTime(TS_MenuItem(tab_num_sel).Name).Ticks
        Spec_Text_after_Load_or_Save(tab_num_sel) = RTB_Array(tab_num_sel).Text
        SaveToolStripButton.Enabled = False
        mnuSave.Enabled = False
    End Sub
    Private Sub mnuOpenBackupFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oldInitial As String = CommonDialog1Open.InitialDirectory
        ' InitialDirectory is pointed at App_root\BackupFiles only for this one dialog. The old
        ' value is put back afterwards, overriding the folder that menu_OpenFile set from the
        ' chosen files.
        CommonDialog1Open.InitialDirectory = App_root & "\BackupFiles"
        menu_OpenFile(CommonDialog1Open)
        CommonDialog1Open.InitialDirectory = oldInitial

    End Sub
    Private Sub mnuOpenKeywords_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oldInitial As String = CommonDialog1Open.InitialDirectory
        ' This is the same temporary redirect, using App_root\KeyWords.
        CommonDialog1Open.InitialDirectory = App_root & "\KeyWords"
        menu_OpenFile(CommonDialog1Open)
        CommonDialog1Open.InitialDirectory = oldInitial

    End Sub
    Private Sub mnuExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim file_name As String
        file_name = TS_MenuItem(tab_num_sel).Name
        ' The tab's Name holds the full path (CopyFileName copies the shorter Text). The
        ' "/select," switch makes Explorer open the folder with the file highlighted.
        Process.Start("explorer.exe", "/select, " & file_name)

    End Sub
    Private Sub mnuOpenWith_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        Dim file_name As String
        file_name = TS_MenuItem(tab_num_sel).Name
        ' Process.Start on a file path opens it with its associated program. Failures, such as a
        ' missing association, reach the message box below.
        Process.Start(file_name)
        Exit Sub
ErrorHandler:
        MsgBox("Open With Error: " & Err.Description)
    End Sub

    Private Sub mnuLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim file_name As String
        file_name = TS_MenuItem(tab_num_sel).Name
        ' Locking is only offered for tab numbers above 0 whose file exists on disk.
        If tab_num_sel > 0 Then
            If File.Exists(file_name) Then
                ' The new state is the inverse of the current check mark.
                Dim lock_checked As Boolean = Not mnuLock.Checked
                If lock_checked Then
                    ' Before locking, the user is asked to save changes. Cancel leaves the tab
                    ' unlocked and unchecked.
                    Dim query_save_changes As String = Save_Changes_Query(tab_num_sel, "Save Changes")
                    If query_save_changes = "cancel" Then
                        mnuLock.Checked = False
                        Exit Sub
                    End If
                    File_Locked(tab_num_sel) = True
                    Current_rtb.ReadOnly = True
                Else
                    ' Unlocking clears File_Locked; the box stays read-only only for a hex view,
                    ' word-wrapped text or a file that is read-only or hidden on disk.
                    File_Locked(tab_num_sel) = False
                    Current_rtb.ReadOnly = Hex_View_rtb(tab_num_sel) OrElse Word_Wrap_rtb(tab_num_sel) OrElse Rd_only(file_name) OrElse File_Hidden(file_name)
                End If
                mnuLock.Checked = lock_checked
            End If
        End If

    End Sub
    Private Sub load_file(ByVal file_name As String, Optional ByVal positions As String = "0 0 0 0")

        If File.Exists(file_name) Then

            My.Application.DoEvents()

            'have to get configured first
            'So that we can read the file date time stamp as we save it
            FileDateTime_Ticks(tab_num_sel) = FileDateTime(TS_MenuItem(tab_num_sel).Name).Ticks

            Dim file_name_extension, File_Dirty_Read_Only As String
            file_name_extension = LCase(System.IO.Path.GetExtension(file_name))
            ' Returns "True" for text, "False" for binary, and any other string is an error
            ' message, which is shown in place of the content.
            File_Dirty_Read_Only = File_is_ASCII(file_name)
            If File_Dirty_Read_Only <> "True" And File_Dirty_Read_Only <> "False" Then
                ' TextChanged_Inhibit is raised around every programmatic content change here and
                ' lowered straight after.
                TextChanged_Inhibit = True
                Current_rtb.Text = "Error: " & File_Dirty_Read_Only
                TextChanged_Inhibit = False

            ElseIf File_Dirty_Read_Only = "False" Then
                ' Binary files open read-only as a hex view.
                Current_rtb.ReadOnly = True
                Hex_View_rtb(tab_num_sel) = True

                TextChanged_Inhibit = True
                Current_rtb.Rtf = RTF_header & "\par" & vbNewLine & "}"
                TextChanged_Inhibit = False

                TextChanged_Inhibit = True
                Current_rtb.Text = HexView.Load_Hex(file_name)
                TextChanged_Inhibit = False

                frmBookmarkSet.Add_Bookmark_Line_Text_to_ToolTip()
                Restore_Selection_and_ScrollPosition(Current_rtb, positions, True)

            Else
                ' Read-only or hidden files open read-only.
                If Rd_only(file_name) OrElse File_Hidden(file_name) Then Current_rtb.ReadOnly = True
                Dim file_all_text As String = ""

                If Add_Color_to_Rtf Then
                    TextChanged_Inhibit = True
                    Current_rtb.LoadFile(file_name, RichTextBoxStreamType.PlainText)
                    TextChanged_Inhibit = False

                    Update_Visible_Text_Color()
                    file_all_text = Current_rtb.Text

                    ' RTF_string is read right after this call to build the coloured content.
                    Text_to_RTF(file_all_text, 1)
                    TextChanged_Inhibit = True
                    Current_rtb.Rtf = RTF_string & "\par" & vbNewLine & "}"
                    TextChanged_Inhibit = False

                    frmBookmarkSet.Add_Bookmark_Line_Text_to_ToolTip()
                    Restore_Selection_and_ScrollPosition(Current_rtb, positions, True)

                Else
                    ' Encoding.Default reads with the system's ANSI code page.
                    file_all_text = My.Computer.FileSystem.ReadAllText(file_name, Encoding.Default)
                    TextChanged_Inhibit = True
                    Current_rtb.Rtf = RTF_header & "\par" & vbNewLine & "}"
                    TextChanged_Inhibit = False

                    If file_all_text <> "" Then
                        ' Collapses CR CR LF into one CRLF: "a" CR CR LF "b" becomes "a" CR LF
                        ' "b".
                        file_all_text = Replace(file_all_text, vbCr & vbCr & vbLf, vbCrLf)
                    End If

                    TextChanged_Inhibit = True
                    Current_rtb.Text = file_all_text
                    TextChanged_Inhibit = False

                    frmBookmarkSet.Add_Bookmark_Line_Text_to_ToolTip()
                    Restore_Selection_and_ScrollPosition(Current_rtb, positions, True)
                End If

            End If

            ' The loaded text becomes the unchanged baseline, so a fresh load counts as
            ' unmodified.
            Spec_Text_after_Load_or_Save(tab_num_sel) = Current_rtb.Text
            Me.SaveToolStripButton.Enabled = False
            Me.mnuSave.Enabled = False

            Current_rtb.Focus()
        Else
            MsgBox("File """ & file_name & """ not found")
        End If
    End Sub

    Private Sub ArrowDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FileListBox.Visible = Not FileListBox.Visible
    End Sub
    Private Sub FileListBox_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If form_loaded AndAlso FileListBox.Visible = False Then
            Refresh_Rectangle()
        End If

    End Sub
    Private Sub MenuStrip2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Me.MenuStrip2.ContextMenuStrip.Hide()

    End Sub
    Friend Sub TSn_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim eventSender1 As ToolStripMenuItem = eventSender
        Last_TS_MenuItem_MouseDownName = eventSender1.Name

        ' Tabs for unsaved documents show "Close window" instead of "Close".
        If Strings.Left(eventSender1.Name, 4) = "New?" Then
            MenuStrip2.ContextMenuStrip.Items(0).Text = "Close window"
        Else
            MenuStrip2.ContextMenuStrip.Items(0).Text = "Close"
        End If
        ' Items 2 to 5 appear only when the tab name is a path to an existing file.
        MenuStrip2.ContextMenuStrip.Items(2).Visible = File.Exists(eventSender1.Name)
        MenuStrip2.ContextMenuStrip.Items(3).Visible = File.Exists(eventSender1.Name)
        MenuStrip2.ContextMenuStrip.Items(4).Visible = File.Exists(eventSender1.Name)
        MenuStrip2.ContextMenuStrip.Items(5).Visible = File.Exists(eventSender1.Name)

    End Sub
    Friend Sub TSn_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        Dim my_TSi As ToolStripMenuItem = CType(eventSender, ToolStripMenuItem)
        ' The tab context commands below act on this last tab released under the mouse, which need
        ' not be the selected tab.
        Last_TS_MenuItem_MouseUpName = my_TSi.Name
    End Sub

    Private Sub TS_MenuItemExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If System.IO.File.Exists(Last_TS_MenuItem_MouseUpName) Then
            Process.Start("explorer.exe", "/select, " & Last_TS_MenuItem_MouseUpName)
        End If

    End Sub
    Private Sub TS_MenuItemOpenWith_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error GoTo ErrorHandler
        If IO.File.Exists(Last_TS_MenuItem_MouseUpName) Then
            Process.Start(Last_TS_MenuItem_MouseUpName)
        End If
        Exit Sub
ErrorHandler:
        MsgBox("Open With Error: " & Err.Description)
    End Sub
    Private Sub TS_MenuItemCopyFileName_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menui As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        ' Text is the tab's display name; the copy-path handler below copies Name, the full path.
        Dim filename As String = TS_MenuItem(menui).Text
        Clipboard.SetText(filename, TextDataFormat.UnicodeText)
        ' Copy_Columns_Text is emptied whenever these handlers put text on the clipboard.
        Copy_Columns_Text = ""
    End Sub
    Private Sub TS_MenuItemCopyPath_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menui As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        Dim filename As String = TS_MenuItem(menui).Name
        Clipboard.SetText(filename, TextDataFormat.UnicodeText)
        Copy_Columns_Text = ""
    End Sub
    Private Sub TS_MenuItemClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menui As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        Dim save_file_status As Boolean = False
        ' The save status flag is a local variable, and its value is not read after the call.
        CloseRTBox(menui, "Close File", save_file_status)
    End Sub
    Private Sub TS_MenuItemSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menui As Integer = Get_RtbTab_Number(Last_TS_MenuItem_MouseUpName)
        FileSave(menui)
    End Sub
    Private Sub BkMk_MouseDown(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' sender.ToString on a ToolStripButton gives its Text, so Bk_number holds the label of the
        ' last bookmark button pressed, with either mouse button.
        Bk_number = eventSender.ToString
        If eventArgs.Button = MouseButtons.Right Then
            Dim toobtnbm As ToolStripButton = CType(eventSender, ToolStripButton)
            ToolStrip1.ContextMenuStrip.Items(0).Visible = True
            ' Item 0 is always shown on a right click. Items 1 and 2 appear only when the button's
            ' BackColor is LightGreen.
            ToolStrip1.ContextMenuStrip.Items(1).Visible = (toobtnbm.BackColor = Color.LightGreen)
            ToolStrip1.ContextMenuStrip.Items(2).Visible = (toobtnbm.BackColor = Color.LightGreen)
        End If

    End Sub
    Private Sub ContextMenuStrip3_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' All three items are hidden again when the menu closes, so each right click recomputes
        ' them.
        ToolStrip1.ContextMenuStrip.Items(0).Visible = False
        ToolStrip1.ContextMenuStrip.Items(1).Visible = False
        ToolStrip1.ContextMenuStrip.Items(2).Visible = False
    End Sub
    Private Sub BkMk_MenuItemSet_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmBookmarkSet.Set_btn_Sub(Bk_number)
    End Sub
    Private Sub BkMk_MenuItemClear_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim bookmark_name As String = Bk_number
        If Not (IsNumeric(bookmark_name)) Then
            ' A letter label is mapped to a number by its character code minus 55. For example,
            ' "A" (65) gives 10 and "B" gives 11. Only the first character is used.
            bookmark_name = CStr(Asc(bookmark_name) - 55)
        End If
        frmBookmarkClr.Clear_MainBookmark(CInt(bookmark_name))
    End Sub
    Private Sub BkMk_MenuItemGoTo_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim bookmark_name As String = Bk_number
        If Not (IsNumeric(bookmark_name)) Then
            ' This is the same letter-to-number mapping, passed to GoToBookmark as a string.
            bookmark_name = CStr(Asc(bookmark_name) - 55)
        End If
        GoToBookmark(bookmark_name)
    End Sub
    Private Sub lblCloseRTB_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim save_file_status As Boolean = False
        ' Closes the selected tab rather than the last tab clicked in the strip.
        CloseRTBox(tab_num_sel, "Close File", save_file_status)
    End Sub
#End Region

End Class
