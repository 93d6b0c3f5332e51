' Handles closing, saving and several menu commands for the tabbed editor form. Each open file
' occupies a numbered slot shared by parallel arrays (RTB_Array, TS_MenuItem, Tag_Loaded,
' Spec_Text_after_Load_or_Save and others), and the loops here start at slot 1 while RTB_Array(0)
' becomes Current_rtb once no file is left. A slot counts as open only while its TS_MenuItem
' exists with a non-empty Name. Saving writes through File_Save_based_on_format, records the file
' time and stores the text as the baseline that FileSaveAll compares to find modified tabs. Macro
' recording joins keystrokes that are later replayed either through SendKeys or as a paste,
' depending on whether TRFP_delim appears.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form

    '======================
    'Close a Requested Tab (non-selected tab)
    '======================
    Private Sub CloseRTBox(ByVal rtb_number As Integer, ByVal hdr As String, ByRef cancel As Boolean)
        ' Guards against re-entry while a close is under way. Every exit path must reset the flag,
        ' or all later closes would be silently ignored.
        If close_rtb_in_process = True Then Exit Sub
        close_rtb_in_process = True

        ' Counts the open tabs, meaning a named menu item and a non-empty Tag_Loaded. When none
        ' are open, the whole close is skipped and only the guard flag is reset.
        Dim num_rtb_visible As Integer = 0
        For i = 1 To tab_num_UB
            If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then Continue For

            If Tag_Loaded(i) = "" Then Continue For

            num_rtb_visible += 1
        Next i

        gx = Panel1.CreateGraphics

        If num_rtb_visible > 0 Then '## >= 1 rtb files are loaded

            ' Only a slot tagged "loaded" owns a live RichTextBox. Other non-empty tags skip the
            ' query and disposal, but the tab and bookmarks are still removed below.
            If Tag_Loaded(rtb_number) = "loaded" Then
                ' Save_Changes_Query may save or discard the text. A "cancel" reply aborts the
                ' close and reports it through the ByRef flag, so mnuCloseAll can stop.
                Dim save_changes_result As String = Save_Changes_Query(rtb_number, hdr)
                If save_changes_result = "cancel" Then
                    cancel = True

                    close_rtb_in_process = False
                    Exit Sub
                End If

                ' Detaches every handler added for this editor before the control is taken off
                ' Panel1 and disposed, so the form's handlers no longer reference the disposed
                ' control.
                RemoveHandler RTB_Array(rtb_number).DragEnter, AddressOf Current_rtb_DragEnter
                RemoveHandler RTB_Array(rtb_number).DragDrop, AddressOf Current_rtb_DragDrop
                RemoveHandler RTB_Array(rtb_number).LinkClicked, AddressOf Link_Clicked
                RemoveHandler RTB_Array(rtb_number).Enter, AddressOf Current_rtb_Enter
                RemoveHandler RTB_Array(rtb_number).Leave, AddressOf Current_rtb_Leave
                RemoveHandler RTB_Array(rtb_number).KeyDown, AddressOf Current_rtb_KeyDown
                RemoveHandler RTB_Array(rtb_number).MouseDown, AddressOf Current_rtb_MouseDown
                RemoveHandler RTB_Array(rtb_number).MouseUp, AddressOf Current_rtb_MouseUp
                RemoveHandler RTB_Array(rtb_number).SelectionChanged, AddressOf Current_rtb_SelectionChanged
                RemoveHandler RTB_Array(rtb_number).TextChanged, AddressOf Current_rtb_TextChanged
                RemoveHandler RTB_Array(rtb_number).MouseEnter, AddressOf Current_rtb_MouseEnter
                RemoveHandler RTB_Array(rtb_number).VScroll, AddressOf Current_rtb_VScroll
                RemoveHandler RTB_Array(rtb_number).HScroll, AddressOf Current_rtb_HScroll
                Panel1.Controls.Remove(CType(RTB_Array(rtb_number), RichTextBox))
                RTB_Array(rtb_number).Dispose()
            End If

            Dim str_item_chk As String = ""
            ' Bookmark buttons are the toolbar items whose text is a single character '1'–'9' or
            ' 'A'–'F' (character codes 49–57 or 65–70). Any bookmark pointing at the file being
            ' closed is cleared.
            For Each tsb As ToolStripItem In ToolStrip1.Items
                str_item_chk = tsb.Text

                If Not (Len(str_item_chk) = 1 AndAlso _
                  ((Asc(str_item_chk) >= 49 And Asc(str_item_chk) <= 57) Or (Asc(str_item_chk) >= 65 And Asc(str_item_chk) <= 70))) Then
                    Continue For
                End If

                Dim bmk_num As Integer

                ' Letters map to 10–15. For example, "C" has code 67, and 67 − 55 gives bookmark
                ' 12. Digits convert directly.
                If Not IsNumeric(str_item_chk) Then str_item_chk = CStr(Asc(str_item_chk) - 55)

                bmk_num = CInt(str_item_chk)

                ' File names are compared case-insensitively. The tab's Name is still the full
                ' file name here, because it is blanked only after this loop.
                If LCase(TS_MenuItem(rtb_number).Name) = LCase(Get_Bookmark_File_Name(bmk_num)) Then
                    frmBookmarkClr.Clear_MainBookmark(bmk_num)
                End If
            Next

            RemoveHandler TS_MenuItem(rtb_number).MouseDown, AddressOf TSn_MouseDown
            RemoveHandler TS_MenuItem(rtb_number).MouseUp, AddressOf TSn_MouseUp
            MenuStrip2.Items.Remove(TS_MenuItem(rtb_number))

            ' An empty Name marks the slot as free. Every loop in this form uses that test to skip
            ' unused slots.
            TS_MenuItem(rtb_number).Name = ""

            ' Clear text base on file load or result of Save (Name)
            Spec_Text_after_Load_or_Save(rtb_number) = ""

            'Reduce the AccessOrder list by 1
            RTB_AccessOrder_List.Replace(" " & CStr(rtb_number) & " ", "")
            ' The access-order list holds slot numbers separated by spaces, and the closed slot
            ' has just been removed from it. The text after the last double space, trimmed, is
            ' taken as the most recently used remaining tab.
            Dim ord_string As String = RTB_AccessOrder_List.ToString
            'Find last file accessed (in Access Order)
            Dim inx As Integer = InStrRev(ord_string, "  ")
            If inx >= 1 Then
                ' The trimmed string is assigned to the numeric tab_num_sel through implicit
                ' conversion, which Option Strict Off allows.
                tab_num_sel = Trim(Mid(ord_string, inx))
                DeSelect_Current_RTB()
                Select_Next_RTB(tab_num_sel, False, "0 0 0 0")
                Current_rtb.Focus()
            Else

                ' No entry remains to select, so the form is reset to its no-file state. The
                ' hex-view flag is cleared for the index still held in tab_num_sel, before that
                ' index becomes 0.
                Hex_View_rtb(tab_num_sel) = False
                tab_num_sel = 0
                'remove Status Bar - File Name
                StatusBar_Win.Text = ""
                StatusBar_UTF.Text = ""
                mnuHexView.Checked = False
                mnuLock.Checked = False

                ' Repointing Current_rtb at the slot-0 editor is done with TextChanged_Inhibit
                ' set, so text-change handling ignores the swap.
                TextChanged_Inhibit = True
                Current_rtb = New RichTextBox
                Current_rtb = RTB_Array(0)
                TextChanged_Inhibit = False
                'make the toolbar - copy/paste/save icons disabled
                Save_ena_Refresh = True
                Text = ""
                FileListBox.Visible = False
                Current_rtb_InFocus = False
                Disable_Shortcuts()
                LineNumber_rtb.Text = ""
            End If

            Update_File_ListBox()

        End If

        close_rtb_in_process = False

    End Sub

    ''' <summary>
    ''' Closes each open slot in index order through CloseRTBox. The first cancelled save query
    ''' stops the loop, and the remaining tabs stay open.
    ''' </summary>
    Private Sub mnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click
        '==================================================
        'close all tabs - including the currently selected tab
        'make currently selected tab the last to be closed
        'If the "save" queries are not cancelled, then
        'eventually the last tab will close
        '==================================================

        For i = 1 To tab_num_UB 'num_tabs
            If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then Continue For

            Dim cancel As Boolean = False
            CloseRTBox(i, "Close All", cancel)
            If cancel Then
                Exit Sub

            End If
        Next i

    End Sub

    Private Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click, SaveToolStripButton.Click
        ' Saves the currently selected tab.
        FileSave(tab_num_sel)
    End Sub

    ''' <summary>
    ''' Untitled tabs have names beginning "New?" and have no path, so they go through Save As. On
    ''' any error, the handler shows the message and the timestamp and baseline are left unchanged.
    ''' </summary>
    Private Sub FileSave(ByVal rtb_number As Integer)
        On Error GoTo FileSaveHandler
        Dim file_name As String = TS_MenuItem(rtb_number).Name

        If Microsoft.VisualBasic.Left(file_name, 4) = "New?" Then

            FileSaveAs(rtb_number)


        Else

            File_Save_based_on_format(rtb_number, file_name, File_Format(rtb_number))

            ' Stores the file's write time in ticks, read back from disk right after the write.
            FileDateTime_Ticks(rtb_number) = FileDateTime(TS_MenuItem(rtb_number).Name).Ticks

            ' This text becomes the unmodified baseline. FileSaveAll skips a tab whose text still
            ' equals it.
            Spec_Text_after_Load_or_Save(rtb_number) = RTB_Array(rtb_number).Text

            SaveToolStripButton.Enabled = False
            mnuSave.Enabled = False
            ' The timer then shows the tab unchanged and clears its change bars.
            Save_ena_Refresh = True
            Show_Background_Tab_Saved(rtb_number)
        End If
        Exit Sub

FileSaveHandler:
        MsgBox("Save Error: " & Err.Description)

    End Sub

    ' A tab saved in the background (tab strip menu, Save All) loses the bold pink title
    ' DeSelect_Current_RTB gave it; the selected tab is shown by the timer.
    Private Sub Show_Background_Tab_Saved(ByVal rtb_number As Integer)
        If rtb_number <> tab_num_sel Then
            ' Restores the regular title style for a non-selected tab. The selected tab's
            ' appearance is left to the timer driven by Save_ena_Refresh.
            TS_MenuItem(rtb_number).Font = New Font("Segoe UI", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            TS_MenuItem(rtb_number).ForeColor = Color.White
        End If
    End Sub

    '===================================================================
    'Save All modified files
    '===================================================================
    Private Sub mnuSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAll.Click, SaveAllToolStripButton.Click
        Dim status_cancel As Boolean

        ' conditional_save is left at False here, so only untitled tabs get a save query. The
        ' cancel flag returned is not used by this handler.
        FileSaveAll(status_cancel)
    End Sub

    Private Sub FileSaveAll(ByRef status_cancel As Boolean, Optional ByVal conditional_save As Boolean = False)
        On Error GoTo FileSaveAllHandler

        '===================================================================
        'Save All modified files
        '===================================================================
        Dim save_sel_num As Integer = tab_num_sel 'initially saved RTB
        ' Holds the reply from Save_Changes_Query: "yes", "cancel" or another value.
        Dim ret_status As String
        Dim file_name As String = ""

        For i = 1 To tab_num_UB 'num_tabs

            If IsNothing(TS_MenuItem(i)) OrElse TS_MenuItem(i).Name = "" Then Continue For

            ' Skips slots with no loaded editor. The next test skips tabs whose text still matches
            ' the saved baseline, so only modified files are written.
            If Tag_Loaded(i) = "" Then Continue For

            If Spec_Text_after_Load_or_Save(i) = RTB_Array(i).Text Then Continue For

            file_name = TS_MenuItem(i).Name

            'If untitled file or file must be saved - conditional save
            If Microsoft.VisualBasic.Left(file_name, 4) = "New?" Or conditional_save Then
                ' Only switches tabs when this one is not already selected, so the query shows the
                ' file it asks about.
                If tab_num_sel = i Then
                Else
                    DeSelect_Current_RTB()
                    Select_Next_RTB(i, True, "0 0 0 0") 'select the RTB to be closed
                End If

                ' A "cancel" reply stops the whole pass and exits through status_cancel. Any other
                ' reply moves on to the next tab without the direct write below.
                ret_status = Save_Changes_Query(i, "Save All")
                If ret_status = "yes" Then
                ElseIf ret_status = "cancel" Then
                    status_cancel = True
                    Exit Sub
                End If
                Continue For
            End If

            'overwrite the orig file
            File_Save_based_on_format(i, file_name, File_Format(i))

            ' Records the new file time and baseline exactly as FileSave does, then restores the
            ' background tab's normal title.
            FileDateTime_Ticks(i) = FileDateTime(TS_MenuItem(i).Name).Ticks

            Spec_Text_after_Load_or_Save(i) = RTB_Array(i).Text
            Show_Background_Tab_Saved(i)
        Next i

        ' If queries switched tabs, the originally selected tab is reselected. Otherwise
        ' Save_ena_Refresh lets the timer refresh the toolbar state.
        If tab_num_sel <> save_sel_num Then
            DeSelect_Current_RTB()
            Select_Next_RTB(save_sel_num, True, "0 0 0 0")
        Else
            'make the toolbar - copy/paste/save icons disabled
            Save_ena_Refresh = True
        End If

        Exit Sub

FileSaveAllHandler:
        MsgBox("Save Error: " & Err.Description)

    End Sub

    Private Sub mnuSaveAs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSaveAs.Click
        FileSaveAs(tab_num_sel)
    End Sub

    ''' <summary>
    ''' Asks for a target name and writes the tab there, then renames the tab, updates the caption,
    ''' the recent-files list and bookmarks, and re-colours the tab if the keyword set changes.
    ''' </summary>
    Private Sub FileSaveAs(ByVal rtb_number As Integer)
        On Error GoTo FileSaveAsHandler

        Dim ret As Integer

        ' The name suggested, the hex view check and the colours below are those of the selected
        ' tab, so a tab saved from the background (tab menu, Close All) is selected first.
        If rtb_number <> tab_num_sel Then
            DeSelect_Current_RTB()
            Select_Next_RTB(rtb_number, True, "0 0 0 0")
        End If

        CommonDialog1Save.Filter = "All files (*.*)|*.*"

        Dim orig_file_name As String = TS_MenuItem(rtb_number).Name
        Dim orig_file_ext As String = LCase(IO.Path.GetExtension(orig_file_name))

        Dim file_name As String = orig_file_name

        ' For an untitled tab, the suggested name is the first non-blank line with each character
        ' in illegal_chars replaced by "-". If ':' were in illegal_chars, "a:b" would become
        ' "a-b". An empty line gives "New ".
        If Microsoft.VisualBasic.Left(orig_file_name, 4) = "New?" Then
            Dim firstline As String = Get_First_non_blank_line()
            If Not firstline = "" Then
                For cnt = 1 To Len(illegal_chars)
                    firstline = Replace(firstline, Mid(illegal_chars, cnt, 1), "-")
                Next
                file_name = firstline
            Else
                file_name = "New "
            End If
        End If

        'Check if Hexadecimal view is on
        If Hex_View_rtb(tab_num_sel) Then
            MsgBox("This will save the Hexadecimal view of the file - NOT """ & IO.Path.GetFileName(file_name) & """")
            file_name = file_name & ".hex"
            'Disable the Hexadecimal view
            If File_Format(tab_num_sel) = 4 Then
                File_Format(tab_num_sel) = 0
                File_UTF(tab_num_sel) = 0
            End If
            Hex_View_rtb(tab_num_sel) = False
            mnuHexView.Checked = False
            mnuLock.Checked = False

        End If

        CommonDialog1Save.FileName = file_name

        ret = CommonDialog1Save.ShowDialog()
        ' A result of 2 is DialogResult.Cancel, which leaves everything unchanged.
        If ret = 2 Then
            Exit Sub
        Else
            file_name = CommonDialog1Save.FileName

            Dim save_file_ext As String = LCase(IO.Path.GetExtension(file_name))

            ' Changing the extension to ".rtf" writes rich text and exits at once. The tab keeps
            ' its old name, baseline and timestamp.
            If save_file_ext <> orig_file_ext AndAlso save_file_ext = ".rtf" Then
                'Save as RTF file - (rich text format) 
                RTB_Array(rtb_number).SaveFile(file_name, RichTextBoxStreamType.RichText)
                Exit Sub
            End If

            ' A target already open in a tab is refused, unless it is this tab's own existing
            ' file. In that case it is a plain FileSave.
            If TabFileName_Exists(file_name) Then
                If File.Exists(file_name) AndAlso LCase(file_name) = LCase(orig_file_name) Then
                    'Save changes - file name did not actually change
                    FileSave(tab_num_sel)
                    Exit Sub
                Else
                    MsgBox("File " & file_name & " is already loaded in PgmEdit.", MsgBoxStyle.Critical, "Save As Error")
                    Exit Sub
                End If

            End If

            ' From here on, the tab is rebound to the new name. The baseline and timestamp are
            ' taken from the new file.
            File_Save_based_on_format(rtb_number, file_name, File_Format(rtb_number))

            FileDateTime_Ticks(rtb_number) = FileDateTime(file_name).Ticks

            Spec_Text_after_Load_or_Save(rtb_number) = RTB_Array(rtb_number).Text


            SaveToolStripButton.Enabled = False
            mnuSave.Enabled = False
            ' The timer then shows the tab unchanged and clears its change bars.
            Save_ena_Refresh = True
            Update_Form_Caption(file_name, rtb_number)
            TS_MenuItem(rtb_number).Text = IO.Path.GetFileName(file_name)
            TS_MenuItem(rtb_number).Name = file_name
            Add_Recent_Doc(file_name, Recent_Doc_Start)


            Dim orig_keyword_file As String
            Dim save_as_file_ext As String
            orig_keyword_file = GetExt_with_KeyWord_file(orig_file_ext)
            save_as_file_ext = GetExt_with_KeyWord_file(save_file_ext)
            ' Language and colouring are redone only when the old and new extensions map to
            ' different keyword files. The selection and scroll position are captured first and
            ' restored afterwards.
            If orig_keyword_file <> save_as_file_ext Then
                'If the "save as" type is previously supported
                Dim selected_pos As String = Get_Current_Positions(Current_rtb)
                Set_Language_and_Color(file_name)
                mnuComment.Enabled = Not Current_Language_Name = "none"

                Update_Colors()

                'Gets the selected pos - scroll right/down, shows selected text
                Restore_Selection_and_ScrollPosition(Current_rtb, selected_pos, True)
            End If
            Update_File_ListBox()

            TS_MenuItem(rtb_number).ToolTipText = file_name

            'check if bookmarked line in the selected file - if so, update bmk name in config file
            Dim str_item_chk As String = ""
            ' Bookmarks stored for the old name are moved to the new one. Config entry 50 + n
            ' holds bookmark n: for example, bookmark 3 is entry 53. Only the part before
            ' TRFP_delim is replaced, and the rest is kept.
            For Each tsb As ToolStripItem In ToolStrip1.Items
                str_item_chk = tsb.Text
                If Not (Len(str_item_chk) = 1 AndAlso _
                  ((Asc(str_item_chk) >= 49 And Asc(str_item_chk) <= 57) Or (Asc(str_item_chk) >= 65 And Asc(str_item_chk) <= 70))) Then Continue For

                Dim bmk_num As Integer

                If Not IsNumeric(str_item_chk) Then str_item_chk = CStr(Asc(str_item_chk) - 55)
                bmk_num = CInt(str_item_chk)

                ' Matches against the name before renaming, case-insensitively.
                If LCase(orig_file_name) = LCase(Get_Bookmark_File_Name(bmk_num)) Then
                    Dim str_config2 As String = Str_Config(50 + bmk_num)

                    Dim inx2 As Integer = InStr(str_config2, TRFP_delim) 'Get index of delimter between filename and directory
                    Dim inx_chk As String = Mid(str_config2, inx2)    'save "/ind=  inx" string

                    Str_Config(50 + bmk_num) = file_name & inx_chk

                    tsb.ToolTipText = IO.Path.GetFileName(file_name)

                End If
            Next


        End If
        Exit Sub

FileSaveAsHandler:
        MsgBox("Save Error: " & Err.Description)

    End Sub

    ''' <summary>
    ''' Rebuilds Current_rtb in two passes: first a plain base RTF, then, when Add_Color_to_Rtf is
    ''' set, a coloured RTF of the whole text. Both Rtf assignments run with TextChanged_Inhibit
    ''' set, so they are not treated as user edits.
    ''' </summary>
    Private Sub Update_Colors()

        Dim rtb_text As String = Current_rtb.Text

        Generate_Minimal_RTF(rtb_text)  'generate the base RTF for the file

        TextChanged_Inhibit = True
        Dim tmp_rtf As String = RTF_string & RTF_end
        Current_rtb.Rtf = tmp_rtf
        TextChanged_Inhibit = False

        If Add_Color_to_Rtf Then
            Update_Visible_Text_Color()
            ' Regenerates RTF_string for the saved text with colouring. The argument 1 is
            ' commented as covering the whole text.
            Text_to_RTF(rtb_text, 1) 'for all

            TextChanged_Inhibit = True
            tmp_rtf = RTF_string & RTF_end
            Current_rtb.Rtf = tmp_rtf
            TextChanged_Inhibit = False
        End If


    End Sub


    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    '=================================================================
    'Set the configuration for background, left margin
    Private Sub mnuColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColors.Click, ColorsToolStripButton.Click
        ' Snapshots the colour settings before the dialog, so the checks after OK can tell whether
        ' any of them changed.
        Dim background_color As String = Str_Config(30), _
        margin_marg_color As String = Str_Config(31), _
        line_num_color As String = Str_Config(32), _
        line_num_highlight_center_color As String = Str_Config(33), _
        warning_color As String = Str_Config(34), _
        Text_highlight_delim_color As String = Str_Config(39)

        Dim rslt As Integer = frmColor.ShowDialog()
        If rslt = vbOK Then
            'Config color has been updated
            'Update the background of all loaded files

            Dim refresh_color As Boolean
            ' Any difference in the six entries triggers re-applying the language and colour
            ' settings of the selected tab.
            refresh_color = background_color <> Str_Config(30) Or margin_marg_color <> Str_Config(31) Or _
            line_num_color <> Str_Config(32) Or line_num_highlight_center_color <> Str_Config(33) Or _
            warning_color <> Str_Config(34) Or Text_highlight_delim_color <> Str_Config(39)

            If refresh_color Then

                'Update the color specifications for the selected RTB
                Set_Language_and_Color(TS_MenuItem(tab_num_sel).Name)
                If Add_Color_to_Rtf Then
                ElseIf Not (CBool(Str_Config(35)) And CBool(Str_Config(36)) And CBool(Str_Config(37))) Then
                    MsgBox("Keyword/Comment/String Color is only used for files with a file-name extension or a corresponding Keyword file")
                End If

                MsgBox("Keyword/Comment/String Color changes will take effect when ProgramEdit is restarted")


            End If
            ' Runs after any OK, whether or not the colours changed.
            Refresh_Rectangle()

        End If

    End Sub

    '===========================================================
    'Set Options
    'Configuration options can be updated thru here
    '==========================================================
    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuOptions.Click, OptionsToolStripButton.Click
        Dim rslt As Integer
        rslt = frmOptions.ShowDialog()
    End Sub

    Private Sub mnuCustomize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustomize.Click
        Dim rslt As Integer = frmShortcuts.ShowDialog()
    End Sub

    Private Sub mnuLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLanguage.Click
        Dim rslt As Integer = frmLanguageSettings.ShowDialog()
    End Sub

    Private Sub mnuSortLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSortLines.Click
        ' Column-edit selections are rejected. Otherwise a tab must be selected, editable and
        ' contain text other than spaces and line feeds.
        If MM_Mode(tab_num_sel) Then
            MsgBox("Sort Lines cannot be used with a Column Edit selection")
        ElseIf tab_num_sel > 0 AndAlso Current_rtb.Text <> "" AndAlso _
            Not Trim(Replace(Current_rtb.Text, vbLf, "")) = "" AndAlso Not Current_rtb.ReadOnly Then
            Dim rslt As Integer = frmSortLines.ShowDialog()
        End If
    End Sub

    Private Sub mnuTidy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTidy.Click
        Dim rslt As Integer = frmTidy.ShowDialog
    End Sub

    Private Sub mnuTrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTrim.Click
        If MM_Mode(tab_num_sel) Then
            MsgBox("Trim Trailing Whitespace cannot be used with a Column Edit selection")
        ElseIf tab_num_sel > 0 AndAlso Current_rtb.Text <> "" AndAlso Not Current_rtb.ReadOnly Then
            Trim_Trailing_Spaces()
        End If
    End Sub

    Private Sub mnuASCII_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuASCII.Click
        Open_ASCII_Table()
    End Sub

    Private Sub mnuCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCalculator.Click
        ' A failed start is reported by name, without the underlying error text.
        On Error GoTo CalcError
        Process.Start("calc.exe")
        Exit Sub

CalcError:
        MsgBox("""calc.exe"" not found")
    End Sub
    Private Sub mnuNotepad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNotepad.Click

        On Error GoTo NotepadError
        Process.Start("notepad.exe")
        Exit Sub

NotepadError:
        MsgBox("""notepad.exe"" not found")

    End Sub

    Private Sub mnuW3schools_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuW3schools.Click
        SubCommon.Open_with_System("https://www.w3schools.com/")

    End Sub

    Private Sub mnuRecordMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecordMacro.Click
        ' Toggles recording. Starting allocates two arrays of 10001 slots (indexes 0–10000), and
        ' an index of -1 means nothing has been recorded yet.
        RecordMode = Not RecordMode
        If RecordMode Then
            mnuRecordMacro.Text = "Stop recording"
            mnuRecordMacro.ToolTipText = "Stop recording keystrokes"
            mnuPlayMacro.Enabled = False
            mnuSaveRecording.Enabled = False
            mnuSavedMacros.Enabled = False
            ReDim RecordText(10000)
            ReDim RecordText_raw(10000)
            RecordText_inx = -1
        Else
            mnuRecordMacro.Text = "Record Keystrokes"
            mnuRecordMacro.ToolTipText = "Record keystrokes for a new Macro"
            ' On stop, the recorded pieces are joined only if at least one was captured, and only
            ' then are Play and Save enabled.
            If RecordText_inx >= 0 Then
                mnuPlayMacro.Enabled = True
                mnuSaveRecording.Enabled = True
                Keystrokes_to_Send = ""
                Keystrokes_to_Send_raw = ""
                For inx = 0 To RecordText_inx
                    'Combine past recorded keys
                    Keystrokes_to_Send &= RecordText(inx)
                    Keystrokes_to_Send_raw &= RecordText_raw(inx)
                Next

                'Check if a search pattern was used in the recording
                If InStr(Keystrokes_to_Send_raw, TRFP_delim) < 1 Then
                    Keystrokes_to_Send = Keystrokes_to_Send_raw & TRFP_delim   'add the illegal character to the raw string - indicate end of string
                End If

            End If
            mnuSavedMacros.Enabled = True
        End If

    End Sub

    Private Sub mnuPlayMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlayMacro.Click
        SendKeys_or_Paste(Keystrokes_to_Send)

    End Sub

    ''' <summary>
    ''' Strings without TRFP_delim are sent as keystrokes. Strings that contain it are pasted
    ''' through the normal Paste action, or through column editing in column-edit mode.
    ''' </summary>
    Private Sub SendKeys_or_Paste(ByVal macro_string As String)
        If Current_rtb.ReadOnly Then Exit Sub

        If tab_num_sel = 0 Then
            MsgBox("No files are open")
            Exit Sub
        End If

        Dim char_string As String

        On Error GoTo PlayMacroError

        If InStr(macro_string, TRFP_delim) = 0 Then 'if there is no use of the series of characters for search function
            ' In column-edit mode, keystroke macros are not replayed. SendKeys goes to the active
            ' window, so the form must be active.
            If MM_Mode(tab_num_sel) Then Exit Sub 'break if in MM mode
            If Form_Active Then
                SendKeys.SendWait(macro_string)
            End If
            Exit Sub
        Else
            char_string = macro_string
        End If

        If char_string <> "" Then

            ' Normalises CRLF and lone CR to LF, the line ending the editor text uses.
            char_string = Replace(char_string, vbCrLf, vbLf)
            char_string = Replace(char_string, vbCr, vbLf)
        End If
        ' Drops the final character. For example, "abc" followed by a one-character delimiter
        ' pastes "abc".
        Paste_str = Microsoft.VisualBasic.Left(char_string, Len(char_string) - 1) 'remove the delim character (replaced by a newline char)


        If MM_Mode(tab_num_sel) Then
            Edit_Columns("Paste_Date")
            Exit Sub
        End If

        ' Sets up the same state a user paste needs (action, selection start and selected text)
        ' before Process_ActionName performs it. Any error ends playback without a message.
        ActionName = Action.Paste
        SelectionStart_initial = Current_rtb.SelectionStart
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Selected_Text_KeyDown = Current_rtb.SelectedText
        Process_ActionName()

        Exit Sub
PlayMacroError:

    End Sub

    Private Sub mnuSaveRecording_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveRecording.Click
        Dim rslt As Integer = frmMacrosSR.ShowDialog()
    End Sub

    Private Sub mnuSavedMacros_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSavedMacros.Click
        Dim rslt As Integer = frmMacros.ShowDialog()
    End Sub

    Private Sub mnuTitlePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTitlePath.Click
        mnuTitlePath.Checked = Not mnuTitlePath.Checked

        UpdateTitleConfig()

    End Sub

    Private Sub mnuTitleFirstLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTitleFirstLine.Click
        mnuTitleFirstLine.Checked = Not mnuTitleFirstLine.Checked

        UpdateTitleConfig()

    End Sub

    Private Sub UpdateTitleConfig()

        ' Packs both title options into one number: path adds 1 and first line adds 2. For
        ' example, both checked stores "3", and neither stores "0". The caption is then redrawn.
        Dim num As Integer = 0
        If mnuTitlePath.Checked Then
            num += 1
        End If
        If mnuTitleFirstLine.Checked Then
            num += 2
        End If
        Str_Config(45) = CStr(num)

        Update_Form_Caption(TS_MenuItem(tab_num_sel).Name, tab_num_sel)
    End Sub

End Class
