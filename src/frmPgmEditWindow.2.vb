Partial Friend Class frmPgmEditWindow
    Inherits System.Windows.Forms.Form
    '
    Friend Sub Select_Next_RTB(ByVal tab_number As Integer, Optional ByVal append_access_order As Boolean = True, Optional ByVal positions As String = "0 0 0 0")
        ' Marks a tab switch as in progress for the whole method; the flag is cleared again only
        ' on the last line, after the new box, status bar and menu checks are all set up.
        Select_next_rtb_in_process = True
        ' Resets the previous-selection trackers so nothing carries over from the tab being left;
        ' a start line of -1 can never equal a real line index, so the first comparison after the
        ' switch always sees a change.
        sel_start_line_prev = -1
        line_number_prev = 0
        sel_len_prev = 1
        frmPgmEdit_RTB.tab_num_sel = tab_number
        ' Restyles the selected tab's menu item (regular Segoe UI, black on AliceBlue) to show
        ' which tab is active.
        frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).ForeColor = System.Drawing.Color.Black
        frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).BackColor = System.Drawing.Color.AliceBlue
        If append_access_order Then
            ' Each visit is appended as a space-padded tab number, so selecting tab 3 adds " 3 ".
            ' Callers pass False when the selection should not be recorded, as the drop handler
            ' does after creating tabs.
            RTB_AccessOrder_List.Append(" " & CStr(frmPgmEdit_RTB.tab_num_sel) & " ")
        End If
        ' Hides every control in Panel2 whose name starts with "pb" before the new tab's state is
        ' drawn.
        For Each ctrl As System.Windows.Forms.Control In Panel2.Controls
            If Microsoft.VisualBasic.Left(ctrl.Name, 2) = "pb" Then
                ctrl.Visible = False
            End If
        Next
        ' A menu item name starting with "New?" is a document that was never saved, so it has no
        ' extension to pick a language from; colouring is switched off and CL_inx goes to 0.
        If Microsoft.VisualBasic.Left(frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Name, 4) = "New?" Then
            Current_Language_Name = "none"
            Current_Language_Type_per_Extension = "none"
            CL_inx = 0
            Add_Color_to_Rtf = False
        Else
            Set_Language_and_Color(frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Name)
        End If

        If Tag_Loaded(frmPgmEdit_RTB.tab_num_sel) = "" Then
            ' Tab boxes are created lazily: an empty load tag means this tab's RichTextBox and its
            ' event handlers do not exist yet, so they are built before the box is fetched from
            ' RTB_Array.
            frmPgmEdit_RTB.Create_RTB_Array_Item_and_Add_Handlers((frmPgmEdit_RTB.tab_num_sel))
        End If
        Current_rtb = New System.Windows.Forms.RichTextBox

        ' Current_rtb is the box that all the editing, scroll and drag handlers below act on, so
        ' it must point at the selected tab's box before any of them run.
        Current_rtb = frmPgmEdit_RTB.RTB_Array(frmPgmEdit_RTB.tab_num_sel)
        gx = Current_rtb.CreateGraphics()

        ' The tab's box is placed in Panel1 so it becomes the visible editor.
        Panel1.Controls.Add(Current_rtb)
        'Handles tab_num_sel = not loaded (tag = "")  
        If Tag_Loaded(frmPgmEdit_RTB.tab_num_sel) = "" Then
            ' The menu item's Name holds the full path of the file, or a name starting with "New?"
            ' for an unsaved document.
            Dim w_sFileName As String = frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Name

            ' set all the colorings for this file type = the proper flags and colors
            Select Case Microsoft.VisualBasic.Left(w_sFileName, 4)
                Case "New?"
                    ' TextChanged_Inhibit is held True while the empty RTF body is assigned, so
                    ' the load itself is not handled as an edit.
                    TextChanged_Inhibit = True
                    Current_rtb.Rtf = RTF_header & RTF_end
                    TextChanged_Inhibit = False
                    ' Spec_Text_after_Load_or_Save holds the text as last loaded or saved; at
                    ' close it is compared with the box's text to decide whether the tab has
                    ' unsaved changes.
                    frmPgmEdit_RTB.Spec_Text_after_Load_or_Save(frmPgmEdit_RTB.tab_num_sel) = ""
                Case Else
                    ' Tabs opened at startup get the caret and scroll positions saved in the
                    ' configuration, stored in reverse order. With Initial_Load_Tab_Count = 5, tab
                    ' 5 reads entry 0 and tab 1 reads entry 4. Entries still at "0 0 0 0" and
                    ' command-line runs use the caller's positions instead.
                    If Not Command_Line_App AndAlso frmPgmEdit_RTB.tab_num_sel <= frmPgmEdit_RTB.Initial_Load_Tab_Count AndAlso Str_Config_list_8(frmPgmEdit_RTB.Initial_Load_Tab_Count - frmPgmEdit_RTB.tab_num_sel) <> "0 0 0 0" Then
                        load_file(w_sFileName, Str_Config_list_8(frmPgmEdit_RTB.Initial_Load_Tab_Count - frmPgmEdit_RTB.tab_num_sel))
                        ' The entry is cleared after use, so the saved positions are applied only
                        ' on the first load; a later reload of the same tab uses the caller's
                        ' positions.
                        Str_Config_list_8(frmPgmEdit_RTB.Initial_Load_Tab_Count - frmPgmEdit_RTB.tab_num_sel) = "0 0 0 0"
                    Else
                        load_file(w_sFileName, positions) 'Not restoring - user has selected from menu
                    End If
                    Add_Recent_Doc(w_sFileName, Recent_Doc_Start)
            End Select
            ' Appends " loaded" to the tab number in the tag, so later selections take the
            ' already-loaded branch and do not read the file again.
            frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Tag = CStr(frmPgmEdit_RTB.tab_num_sel) & " loaded"
        Else 'file is already loaded
            ' For a tab that is already loaded, the current caret position becomes the point the
            ' view is centred on, so the user returns to where they left off.
            SelStart_CenterPoint = Current_rtb.SelectionStart    ' center the loaded file on the Cursor Position
        End If

        Refresh_Bookmark_locations() 'Do this afer loading existing file due to Scrolling
        Refresh_Rectangle()
        Refresh_File_LineChange_Bars(True)
        ' Line Number Changes:
        Update_LN_Text(True, "")
        LineNumber_rtb.Visible = True
        ' The text length is recorded at selection time; the resize and vertical-scroll handlers
        ' use it to skip rebuilding line numbers for texts of rtbLen_2MB or more.
        Current_rtb_TextLengthIni = Current_rtb.TextLength

        ' Zoom is shared across tabs: whichever zoom was used most recently is applied to the tab
        ' being shown.
        If Current_rtb.ZoomFactor <> Most_Recent_ZoomFactor Then
            Current_rtb.ZoomFactor = Most_Recent_ZoomFactor
        End If

        ' Save_ena_Refresh is set once the new tab's content and view are in place.
        Save_ena_Refresh = True

        ' set selection to beginning of this 1st selected text box
        ' after all the initialization has occurred.

        Current_rtb.Focus()
        ' The caption is built from the menu item's Name, which is the file path or a "New?" name.
        Update_Form_Caption(frmPgmEdit_RTB.TS_MenuItem(frmPgmEdit_RTB.tab_num_sel).Name, frmPgmEdit_RTB.tab_num_sel)
        ' Refreshes the Edit menu items for the new box's read-only state, selection and column
        ' mode.
        Enable_Shortcuts()

        ' Overwrite mode is stored per tab, so the status bar has to be set again on every switch.
        If frmPgmEdit_RTB.Overwrite_Mode(frmPgmEdit_RTB.tab_num_sel) Then 'Change status bar to Overwrite = true
            StatusBar_Insert.Text = "Overwrite"
        Else
            StatusBar_Insert.Text = "Insert"
        End If
        ' File_Format and File_UTF hold per-tab codes that index the display-string arrays for the
        ' status bar.
        StatusBar_Win.Text = frmPgmEdit_RTB.File_Format_Str(frmPgmEdit_RTB.File_Format(frmPgmEdit_RTB.tab_num_sel))
        StatusBar_UTF.Text = frmPgmEdit_RTB.File_UTF_Str(frmPgmEdit_RTB.File_UTF(frmPgmEdit_RTB.tab_num_sel))

        ' Calls the selection-changed handler directly, with Nothing as its event data, so that
        ' whatever it updates reflects the newly selected box.
        Current_rtb_SelectionChanged(Me, Nothing)

        ' In column mode (MM_Mode) the normal selection length is switched off and the column
        ' block is repainted for this tab.
        MM_SelectionLength_Enable = Not frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel)
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
            Paint_Column_Block("Refresh_Column")
        End If

        'Set Dynamic checked items, based on previous setting.
        mnuWordWrapAuto.Checked = frmPgmEdit_RTB.Word_Wrap_rtb(frmPgmEdit_RTB.tab_num_sel)
        ' Word wrap, hex view and lock are kept per tab, so their menu checks are reloaded here
        ' from the tab's stored values.
        mnuHexView.Checked = Hex_View_rtb(frmPgmEdit_RTB.tab_num_sel)
        mnuLock.Checked = frmPgmEdit_RTB.File_Locked(frmPgmEdit_RTB.tab_num_sel)
        Select_next_rtb_in_process = False
    End Sub


	Private Sub Panel1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Panel1.DragEnter
		
		' The selection is recorded on entry so that Restore_DragDrop_Selection can put it back
		' after the drop moves the caret.
		DragEnter_rtb_number = tab_num_sel
		DragEnter_sel_start = Current_rtb.SelectionStart
		DragEnter_sel_len = Current_rtb.SelectionLength
		
		e.Effect = System.Windows.Forms.DragDropEffects.Copy
	End Sub
	Friend Sub Current_rtb_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
		
        DragEnter_rtb_number = tab_num_sel
        DragEnter_sel_start = Current_rtb.SelectionStart
        DragEnter_sel_len = Current_rtb.SelectionLength

        e.Effect = DragDropEffects.All
	End Sub

    ''' <summary>
    ''' Text drops only record the drop point for bookmark tracking and leave the insertion to the
    ''' control. File drops open files, folders or shortcuts as tabs, with Effect set to None so the
    ''' dropped paths are not inserted as text. Anything else restores the selection and shows a
    ''' message.
    ''' </summary>
    Friend Sub Current_rtb_DragDrop(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Dim isText As Boolean = e.Data.GetDataPresent(DataFormats.Text)
        Dim isFile As Boolean = e.Data.GetDataPresent(DataFormats.FileDrop)

        If isText Then
            Sel_Start_init_Bmk_To = Current_rtb.SelectionStart
            Line_Num_init_Bmk_To = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart) + 1
        ElseIf isFile Then
            ' Holding Alt while dropping turns off link dereferencing, so the dialog returns the
            ' .lnk file itself rather than its target. The normal path and both the
            ' folder-cancel and shortcut-cancel paths set it back to True.
            CommonDialog1Open.DereferenceLinks = Not My.Computer.Keyboard.AltKeyDown
            Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' The list is sorted ascending and then walked from the end, so tabs are created in
            ' descending order. Dropping a.txt, b.txt and c.txt creates c, then b, then a, and
            ' a.txt, the last one created, is the file shown afterwards.
            System.Array.Sort(files) 'Do in Ascending order
            Dim x_ext As String = ""
            Dim tab_num_temp As Integer
            Dim file_to_show_after_loading As String = ""
            Dim ctr As Integer
            For ctr = UBound(files) To 0 Step -1
                x_ext = LCase(System.IO.Path.GetExtension(files(ctr)))
                ' For a dropped folder the open dialog starts in that folder and the user picks
                ' the files to open. Cancelling aborts the rest of the drop, including any dropped
                ' items not yet handled.
                If System.IO.Directory.Exists(files(ctr)) Then 'it is a directory

                    CommonDialog1Open.InitialDirectory = files(ctr)
                    CommonDialog1Open.Filter = ""
                    CommonDialog1Open.FileName = ""
                    Dim result As Integer = CommonDialog1Open.ShowDialog()
                    If result = System.Windows.Forms.DialogResult.Cancel Then
                        e.Effect = DragDropEffects.None
                        Restore_DragDrop_Selection()
                        CommonDialog1Open.DereferenceLinks = True
                        Exit Sub
                    End If
                    Dim dir_files() As String = CommonDialog1Open.FileNames
                    Array.Sort(dir_files) 'Do in Ascending order
                    For ctr2 As Integer = UBound(dir_files) To 0 Step -1
                        e.Effect = DragDropEffects.None 'Not copying the text to Current_rtb when Drop on Menu
                        ' The tab number is looked up before the existence check; it is used only
                        ' when the file already has a tab.
                        tab_num_temp = Get_RtbTab_Number((dir_files(ctr2)))
                        ' A file that already has a tab gets no second tab. Its tab is selected
                        ' instead, and the user is asked whether to reload it from disk.
                        If TabFileName_Exists(dir_files(ctr2)) Then 'Does not add currently added file, rather selects the tab.
                            Move_Tab_and_Select_if_Needed(tab_num_temp, False)
                            ' When hex view is checked, Process_HexView_Click is called before the
                            ' reload question is asked.
                            If mnuHexView.Checked Then
                                Process_HexView_Click()
                            End If
                            Dim response_ As String = ReLoad_Query((dir_files(ctr2)))
                            If response_ = "yes" Then 'Loads the file fresh
                                ' Setting the tag back to just the tab number removes the "
                                ' loaded" marker written when the tab was first shown, so
                                ' reselecting the tab with True loads the file again.
                                frmPgmEdit_RTB.TS_MenuItem(tab_num_temp).Tag = CStr(tab_num_temp)
                                Move_Tab_and_Select_if_Needed(tab_num_temp, True)
                            ElseIf response_ = "cancel" Then
                                ' Cancel stops handling the rest of this folder's selection; the
                                ' outer loop still goes on to the remaining dropped items.
                                Exit For
                            Else
                                ' Do nothing
                            End If
                        Else
                            frmPgmEdit_RTB.Create_Tab((dir_files(ctr2)))
                            ' Only the most recently created tab is remembered; after the loop it
                            ' is the one brought into view.
                            file_to_show_after_loading = dir_files(ctr2)
                        End If

                    Next

                ElseIf x_ext = ".lnk" Then 'If Link to an individual file or folder
                    CommonDialog1Open.InitialDirectory = System.IO.Path.GetDirectoryName(files(ctr))
                    CommonDialog1Open.Filter = ""
                    Dim s As String = System.IO.Path.GetFileName(files(ctr))
                    ' The dialog is pre-filled with the shortcut's name minus its last four
                    ' characters, so "notes.txt.lnk" becomes "notes.txt", in the shortcut's own
                    ' folder.
                    CommonDialog1Open.FileName = Microsoft.VisualBasic.Left(s, Len(s) - 4)
                    Dim result As Integer = CommonDialog1Open.ShowDialog()
                    If result = System.Windows.Forms.DialogResult.Cancel Then
                        e.Effect = DragDropEffects.None
                        Restore_DragDrop_Selection()
                        ' This cancel path puts link dereferencing back before leaving, because
                        ' the normal reset after the loop is skipped.
                        CommonDialog1Open.DereferenceLinks = True
                        Exit Sub
                    End If
                    Dim lnk_files() As String = CommonDialog1Open.FileNames
                    Array.Sort(lnk_files) 'Do in Ascending order
                    For ctr2 As Integer = UBound(lnk_files) To 0 Step -1
                        e.Effect = DragDropEffects.None
                        tab_num_temp = Get_RtbTab_Number((lnk_files(ctr2)))
                        If TabFileName_Exists(lnk_files(ctr2)) Then
                            Move_Tab_and_Select_if_Needed(tab_num_temp, False)
                            If mnuHexView.Checked Then
                                Process_HexView_Click()
                            End If
                            Dim response_ As String = ReLoad_Query((lnk_files(ctr2)))
                            If response_ = "yes" Then
                                frmPgmEdit_RTB.TS_MenuItem(tab_num_temp).Tag = CStr(tab_num_temp)
                                Move_Tab_and_Select_if_Needed(tab_num_temp, True)
                            ElseIf response_ = "cancel" Then
                                Exit For
                            Else
                                ' Do nothing
                            End If
                        Else
                            frmPgmEdit_RTB.Create_Tab((lnk_files(ctr2)))
                            file_to_show_after_loading = lnk_files(ctr2)
                        End If
                    Next
                Else 'Else If Link to an individual file or folder
                    ' A plain file is opened directly without a dialog. A cancel on the reload
                    ' question only returns focus to the editor and does not stop the loop.
                    e.Effect = DragDropEffects.None
                    tab_num_temp = Get_RtbTab_Number((files(ctr)))
                    If TabFileName_Exists(files(ctr)) Then
                        Move_Tab_and_Select_if_Needed(tab_num_temp, False)
                        If mnuHexView.Checked Then
                            Process_HexView_Click()
                        End If
                        Dim response_ As String = ReLoad_Query((files(ctr)))
                        If response_ = "yes" Then
                            frmPgmEdit_RTB.TS_MenuItem(tab_num_temp).Tag = CStr(tab_num_temp)
                            Move_Tab_and_Select_if_Needed(tab_num_temp, True)
                        ElseIf response_ = "cancel" Then
                            Current_rtb.Focus()
                        End If
                    Else
                        frmPgmEdit_RTB.Create_Tab((files(ctr)))
                        file_to_show_after_loading = files(ctr)
                        ' Brings this window to the front by its caption after a dropped file gets
                        ' a new tab.
                        AppActivate(Me.Text)
                    End If
                End If

            Next
            CommonDialog1Open.DereferenceLinks = True

            If file_to_show_after_loading <> "" Then
                tab_num_temp = Get_RtbTab_Number(file_to_show_after_loading)
                ' The last created tab is shown only if its content has not been loaded yet.
                ' DeSelect_Current_RTB runs first, and the access order is not appended because
                ' the user did not pick this tab.
                If Tag_Loaded(tab_num_temp) = "" Then
                    DeSelect_Current_RTB()
                    Select_Next_RTB(tab_num_temp, False)
                Else
                    Current_rtb.Focus()
                End If
            End If
            ' The drop may have moved the caret or selection of the tab that was active at
            ' DragEnter, so it is restored.
            Restore_DragDrop_Selection()
        Else
            Restore_DragDrop_Selection()
            MsgBox("Item must be a file,  folder or link (.lnk)")
            Exit Sub
        End If
    End Sub

	Private Sub Restore_DragDrop_Selection()
		' Tab numbers start at 1, so 0 means no selection was recorded.
		If DragEnter_rtb_number > 0 Then
			RTB_Array(DragEnter_rtb_number).SelectionStart = DragEnter_sel_start
			RTB_Array(DragEnter_rtb_number).SelectionLength = DragEnter_sel_len
		End If
	End Sub


	Friend Sub Current_rtb_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
		If form_loaded Then
			' Alt with a left-button drag starts column editing. This needs word wrap off and a
			' fixed-width font.
			If eventArgs.Button = System.Windows.Forms.MouseButtons.Left AndAlso My.Computer.Keyboard.AltKeyDown Then 'Alt key pressed
				If Word_Wrap_rtb(tab_num_sel) Then
					MsgBox("Column Edit cannot be used when View/Word Wrap Auto is Checked")
				ElseIf FixedWidthFont Then
					
					Dim ptClicked As New Point(eventArgs.X, eventArgs.Y)
					Call Process_Current_rtb_Alt_MouseMove(ptClicked, "", "MouseMove")
				Else
					MsgBox("The Font must be Fixed-width to enable PgmEdit's Column Edit functions")
				End If
			End If
		End If
	End Sub

    ''' <summary>
    ''' After a resize the bookmark markers, rectangle, change bars and line numbers are
    ''' recalculated for the new visible area.
    ''' </summary>
    Private Sub frmPgmEditWindow_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        If form_loaded Then
            ' Size is saved to configuration only in the normal window state, so minimising or
            ' maximising never overwrites the restore size.
            If Not WindowState = System.Windows.Forms.FormWindowState.Minimized And Not WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                Str_Config(153) = CStr(Width)
                Str_Config(154) = CStr(Height)
            End If

            Refresh_Bookmark_locations()
            Refresh_Rectangle()
            Refresh_File_LineChange_Bars(True)
            ' Line Number Changes:
            '- LineNumber_rtb parent is Me.Me for easy dock/undock & fewer events
            '- so changes to the form height do not require resize being sent to the form
            '  LineNumber_rtb is an overlay on the form's visible area vice a part of
            '  the form's Client area. This avoids being concerned with Form
            '  properties - Padding & Margin>
            If Current_rtb_TextLengthIni < rtbLen_2MB Then Update_LN_Text(False, "")
            ' The column block is repainted when this tab is in column mode.
            If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
                Paint_Column_Block("Refresh_Column")
            End If
        End If
    End Sub

    Private Sub frmPgmEditWindow_Move(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Move
        If form_loaded Then
            If Me.WindowState <> FormWindowState.Minimized And Me.WindowState <> FormWindowState.Maximized Then
                'save normal size
                Str_Config(151) = CStr(Me.Left)
                Str_Config(152) = CStr(Me.Top)
            End If
        End If
    End Sub

    Friend Sub Current_rtb_VScroll(ByVal sender As Object, ByVal e As System.EventArgs)
        ' VScroll_in_process stays True while the bookmark, change-bar and line-number overlays
        ' are redrawn for the new scroll position.
        VScroll_in_process = True
        If form_loaded Then
            Refresh_Bookmark_locations()
            Refresh_Rectangle()
            Refresh_File_LineChange_Bars(True)
            ' Line Number Changes:
            If Current_rtb_TextLengthIni < rtbLen_2MB Then Update_LN_Text(False, "")

            If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
                Paint_Column_Block("Refresh_Column")
            End If
        End If
        VScroll_in_process = False
    End Sub

    Friend Sub Current_rtb_HScroll(ByVal sender As Object, ByVal e As System.EventArgs)
        If form_loaded Then
            If Mod_Y1_ext <> 0 Then
                Refresh_Bookmark_locations()
                Refresh_Rectangle()
                Refresh_File_LineChange_Bars(True)
            End If

            If MM_Mode(tab_num_sel) Then
                Paint_Column_Block("Refresh_Column")
            End If

        End If
    End Sub
    Private Sub frmPgmEditWindow_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
	
        Dim Cancel As Boolean = False

		' When this flag is set, the save prompt and the config save are skipped. The flag is
		' cleared once the close goes ahead.
		If frmPgmEditWindow_Close_in_Process Then
			Cancel = False
		Else
			Cancel = Me.Save_modified_files_and_Return_Cancel_Operation ' when returns, value = TRUE - cancel = Yes, FALSE - cancel = No
		End If
		
		If Cancel = False Then
			If Not Command_Line_App And Not frmPgmEditWindow_Close_in_Process Then
				Update_Str_Config()
				Save_Config()
				Backup_Config_files()
			End If
			frmPgmEditWindow_Close_in_Process = False
		End If
		' True aborts the close, either after a cancelled save or a Cancel answer.
		eventArgs.Cancel = Cancel

    End Sub
    ''' <summary>
    ''' Returns True when the close must be cancelled. Tabs that have no item, no name or were never
    ''' loaded are skipped, since an unloaded tab cannot have edits. A loaded tab counts as modified
    ''' when its text differs from the text recorded at its last load or save.
    ''' </summary>
    Friend Function Save_modified_files_and_Return_Cancel_Operation() As Boolean
        Dim Cancel_Operation As Boolean = False
        Dim modified_cnt As Integer = 0
        Dim modified_file_names As String = ""
        For k As Integer = 1 To frmPgmEdit_RTB.tab_num_UB
            If IsNothing(frmPgmEdit_RTB.TS_MenuItem(k)) Then
            ElseIf frmPgmEdit_RTB.TS_MenuItem(k).Name = "" Then
            ElseIf Tag_Loaded(k) = "" Then 'Not loaded and no changes
            ElseIf frmPgmEdit_RTB.Spec_Text_after_Load_or_Save(k) <> frmPgmEdit_RTB.RTB_Array(k).Text Then
                modified_cnt += 1
                ' Each modified file's name goes on its own indented line of the prompt.
                modified_file_names = modified_file_names & vbCrLf & "   " & frmPgmEdit_RTB.TS_MenuItem(k).Name
            End If
        Next
        Dim Response_value As Integer
        If modified_cnt > 0 Then
            If modified_cnt = 1 Then
                ' With exactly one modified file there is no prompt: 6 is the Yes result, so it is
                ' saved straight away. Two or more files get a Yes/No/Cancel box listing them.
                Response_value = 6
            Else
                Response_value = MsgBox("Save modified files?" & modified_file_names, MsgBoxStyle.YesNoCancel, "Exit")
            End If
            ' The cases use the MsgBox result codes: 6 is Yes, 7 is No and 2 is Cancel.
            Select Case Response_value
                Case 6
                    Dim dont_select_current_tab As Boolean = False
                    ' The close is cancelled only if dont_select_current_tab is True once
                    ' FileSaveAll returns.
                    FileSaveAll(dont_select_current_tab, True)
                    If dont_select_current_tab Then Cancel_Operation = True
                ' Choosing No closes the window without saving the listed files.
                Case 7 ' No
                    ' do nothing
                Case 2 ' Cancel
                    Cancel_Operation = True
            End Select
        End If
        Return Cancel_Operation
    End Function

    Private Sub mnuEdit_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.DropDownOpened
		
		If form_loaded Then
			
			If Current_rtb_InFocus Then
				' Edit items stay enabled only while the editor has focus, so their shortcut keys
				' do not act on it while another control is active.
				Enable_Shortcuts()
			Else
				Disable_Shortcuts()
			End If
			
		End If
		
	End Sub
	Private Sub mnuEdit_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuView.DropDownClosed, mnuFile.DropDownClosed, mnuEdit.DropDownClosed, mnuHelp.DropDownClosed
		If form_loaded Then
			' Mono closes the menu before the item's Click, and its SelectionStart setter drops the
			' selection: select the same span again instead.
			Current_rtb.Select(Current_rtb.SelectionStart, Len(Current_rtb.SelectedText))
		End If
	End Sub
    Private Sub Enable_Shortcuts()
        Dim readonly_ As Boolean = Current_rtb.ReadOnly
        Dim m_mode As Boolean = frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel)
        Dim sel_len As Integer = Current_rtb.SelectionLength

        ' In VB, And binds tighter than Or, so this reads selection > 0 Or (column mode And rectW
        ' >= 2). In column mode with no selection and rectW = 1, Cut and Copy stay disabled.
        mnuCut.Enabled = Not readonly_ And (sel_len > 0 Or m_mode And rectW >= 2)
        mnuCopy.Enabled = (sel_len > 0 Or m_mode And rectW >= 2)
        mnuPaste.Enabled = Not readonly_
        mnuSelectAll.Enabled = Not m_mode
        mnuDate.Enabled = Not readonly_
        mnuDateTime.Enabled = Not readonly_
        mnuMatchBrackets.Enabled = Not Hex_View_rtb(frmPgmEdit_RTB.tab_num_sel) And Not m_mode
        mnuDeleteToWordEnd.Enabled = Not readonly_ And Not m_mode
        mnuDeleteToLineEnd.Enabled = Not readonly_ And Not m_mode
        mnuDeleteLine.Enabled = Not readonly_ And Not m_mode

        ' The label says "line" with no selection and "selection" otherwise.
        If sel_len = 0 Then
            mnuComment.Text = "Co&mment/UnComment line"
        Else : mnuComment.Text = "Co&mment/UnComment selection"

        End If
        ' Commenting needs a known language, so it is never available on a "New?" tab, whose
        ' language is "none".
        mnuComment.Enabled = Not readonly_ And Not m_mode _
            And Current_Language_Name <> "none"
        mnuSelectLine.Enabled = Not m_mode
        mnuTranspose.Enabled = Not readonly_ And Not m_mode
        mnuWordWrap.Enabled = Not readonly_ And Not m_mode
        mnuInsertChar.Enabled = Not readonly_
        ' Undo and Redo follow the engine's record of the box's edits.
        mnuUndo.Enabled = Can_Undo()
        mnuRedo.Enabled = Can_Redo()
    End Sub
	Private Sub Disable_Shortcuts()
		
		mnuCut.Enabled = False
		mnuCopy.Enabled = False
		mnuPaste.Enabled = False
		mnuSelectAll.Enabled = False
		mnuDate.Enabled = False
		mnuDateTime.Enabled = False
		MatchBracketsToolStripButton.Enabled = False
		mnuLowerCase.Enabled = False
		mnuUpperCase.Enabled = False
		mnuProperCase.Enabled = False
		mnuInvertCase.Enabled = False
		
		mnuDeleteToWordEnd.Enabled = False
		mnuDeleteToLineEnd.Enabled = False
		mnuDeleteLine.Enabled = False
		mnuComment.Enabled = False
		mnuCommentSeparator.Visible = False
		mnuSelectLine.Enabled = False
		mnuTranspose.Enabled = False
		mnuWordWrap.Enabled = False
		mnuInsertChar.Enabled = False
		mnuUndo.Enabled = False
		mnuRedo.Enabled = False
		
	End Sub
    Private Sub mnuCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCut.Click, CutToolStripButton.Click, CutToolStripMenuItem.Click
        ' Records where the cut starts so bookmarks can be adjusted afterwards.
        SelectionStart_init_Bmk = Current_rtb.SelectionStart
        Dim selected_txt As String = ""

        ' In column mode with a block at least 2 wide, the block is copied and then deleted;
        ' otherwise the plain selection is cut.
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) And rectW >= 2 Then
            Copy_Columns()
            Edit_Columns("Delete")
        ElseIf Current_rtb.SelectionLength > 0 Then
            ActionName = Action.Cut
            Selected_Text_KeyDown = Current_rtb.SelectedText
            ' The line delta is the number of line feeds in the cut text; "a\nb" gives 1.
            Line_delta_Keydown = frmFindAll.Count_Items(Selected_Text_KeyDown, vbLf)
            selected_txt = Current_rtb.SelectedText
            ' The box separates lines with LF only, so the text is converted to CRLF for the
            ' clipboard, and "a\nb" is copied as "a\r\nb".
            selected_txt = Replace(selected_txt, vbLf, vbCrLf)
            Clipboard.SetText(selected_txt, TextDataFormat.UnicodeText)
            ' Clearing Copy_Columns_Text means a later paste uses this plain text instead of an
            ' earlier column copy.
            Copy_Columns_Text = ""
            ' Assigning an empty SelectedText removes the cut text from the box.
            Current_rtb.SelectedText = ""
        End If

    End Sub
	Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click, CopyToolStripButton.Click, CopyToolStripMenuItem.Click
		Dim paste_str_Copy As String = ""
		If Current_rtb_InFocus Then
			If MM_Mode(tab_num_sel) And rectW >= 2 Then
				Copy_Columns()
			Else
				If Current_rtb.SelectionLength > 0 Then
					paste_str_Copy = Current_rtb.SelectedText
					paste_str_Copy = Replace(paste_str_Copy, vbLf, vbCrLf)
					Clipboard.SetText(paste_str_Copy, TextDataFormat.UnicodeText)
					Copy_Columns_Text = ""
				End If
			End If
		End If
	End Sub
    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click, PasteToolStripButton.Click, PasteToolStripMenuItem.Click
        If Current_rtb.ReadOnly Then Exit Sub
        If Not Clipboard.ContainsText Then Exit Sub
        ' The paste is ignored while Process_ActionName is still running from an earlier action.
        If Process_ActionName_in_Process Then Exit Sub
        ' In column mode the clipboard text is pasted by the column editor.
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
            Edit_Columns("Paste")

        Else
            ActionName = Action.Paste
            SelectionStart_initial = Current_rtb.SelectionStart
            SelectionStart_init_Bmk = Current_rtb.SelectionStart
            Selected_Text_KeyDown = Current_rtb.SelectedText
            Dim clipboard_txt As String = Clipboard.GetText(System.Windows.Forms.TextDataFormat.UnicodeText)
            If clipboard_txt <> "" Then
                ' Line endings are normalised to the box's LF form. CR CR LF is folded to CRLF
                ' first so it does not become two breaks, then CRLF and any lone CR become LF;
                ' "a\r\r\nb\rc" ends up as "a\nb\nc".
                clipboard_txt = Replace(clipboard_txt, vbCr & vbCrLf, vbCrLf)
                clipboard_txt = Replace(clipboard_txt, vbCrLf, vbLf)
                clipboard_txt = Replace(clipboard_txt, vbCr, vbLf)
            End If
            ' Process_ActionName reads Paste_str and the start, bookmark and replaced-text values
            ' set above.
            Paste_str = clipboard_txt

            Process_ActionName()
        End If

    End Sub

	Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectAll.Click, SelectAllToolStripMenuItem.Click
		
		If MM_Mode(tab_num_sel) Then Exit Sub
		
		If Current_rtb_InFocus Then
            Current_rtb.SelectionStart = 0
            Current_rtb.SelectionLength = Current_rtb.TextLength
        End If
		
	End Sub
	Private Sub mnuDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateToolStripButton.Click, mnuDate.Click, DateToolStripMenuItem.Click
		
		If Current_rtb.ReadOnly Then Exit Sub
		Dim paste_str_Date As String
		paste_str_Date = frmOptions.Get_Date_Text(Str_Config(29))
		Paste_str = paste_str_Date
        If MM_Mode(tab_num_sel) Then
            Edit_Columns("Paste_Date")
        Else
            ActionName = Action.Paste
            SelectionStart_initial = Current_rtb.SelectionStart
            SelectionStart_init_Bmk = Current_rtb.SelectionStart
            Selected_Text_KeyDown = Current_rtb.SelectedText
            Process_ActionName()
		End If
	End Sub
	Private Sub mnuDateTime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimeToolStripButton.Click, mnuDateTime.Click, DateTimeToolStripMenuItem.Click
		If Current_rtb.ReadOnly Then Exit Sub
		Dim paste_str_DateTime As String = ""
		Dim DateTimeFormatSpecifiers() As String = {"g", "G", "f", "F", "s"}
		' Str_Config(70) must be 0 to 4 and picks a standard format. For example, 2 gives "f". Any
		' other value gives the default format.
		If In_Range(Str_Config(70), 0, 4) = False Then
			paste_str_DateTime = Format(Now, "")
		Else
			paste_str_DateTime = Format(Now, DateTimeFormatSpecifiers(CInt(Str_Config(70))))
		End If
		
		Paste_str = paste_str_DateTime
		If MM_Mode(tab_num_sel) Then
            Edit_Columns("Paste_Date")
        Else
            ActionName = Action.Paste
            SelectionStart_initial = Current_rtb.SelectionStart
            SelectionStart_init_Bmk = Current_rtb.SelectionStart
            Selected_Text_KeyDown = Current_rtb.SelectedText
            Process_ActionName()
		End If
	End Sub
	' True when the setting is a whole number from low_val to high_val.
	Private Function In_Range(ByVal setting As String, ByVal low_val As Integer, ByVal high_val As Integer) As Boolean
		Dim n As Integer
		Return Integer.TryParse(setting, n) AndAlso n >= low_val AndAlso n <= high_val
	End Function
    Private Sub mnuLowerCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLowerCase.Click, LowerCaseToolStripMenuItem.Click
        If Current_rtb.ReadOnly Or frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then Exit Sub
        ' A selection that IsNumeric accepts, such as "42", is left unchanged; read-only boxes and
        ' column mode are also excluded.
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.LowerCase
        Process_ActionName()
    End Sub


End Class
