' Runs the editor form's tab switching, drag and drop, window refresh, closing and Edit menu
' commands. Select_Next_RTB makes one tab's rich text box current, loading its file the first time
' that tab is selected, and a file drop creates tabs and then hands the newest one to it. Scroll
' and resize handlers redraw the overlays (bookmarks, rectangle, change bars, line numbers, column
' block) for whichever box is current. Menu commands fill the shared ActionName, Paste_str and
' selection fields and then call Process_ActionName, or call Edit_Columns when the tab is in
' column mode (MM_Mode). Closing compares each loaded tab's text with its snapshot from the last
' load or save to decide what to offer for saving.
#Region " Option Statements "

Option Explicit On
Option Strict On
#End Region

#Region " Imports Statements "

Imports System.Drawing.Printing
Imports System.IO
Imports System.Net.Configuration
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO
Imports TalneRix.My
Imports System.DirectoryServices
Imports System.Drawing.Design
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic
#End Region

Partial Friend Class frmPgmEditWindow
	Inherits System.Windows.Forms.Form
#Region "Select Next RTB"
    ''' <summary>
    ''' Makes tab_number the current tab: it styles its menu item, records the access order, sets
    ''' the language, creates and loads the box on first use, restores the overlays, zoom and status
    ''' bar, and syncs the menu checks. The positions string is passed to load_file, and the default
    ''' "0 0 0 0" is the same value that marks an unused saved position in Str_Config_list_8.
    ''' </summary>
    Friend Sub Select_Next_RTB(ByVal tab_number As Integer, Optional ByVal append_access_order As Boolean = True,
                               Optional ByVal positions As String = "0 0 0 0")
		
		' Select_next_rtb_in_process stays set until the final step of the method. The
		' previous-selection trackers are reset so that values from the tab being left are not
		' carried into this one.
		Select_next_rtb_in_process = True
		sel_start_line_prev = - 1
		line_number_prev = 0
		sel_len_prev = 1
		
		
		tab_num_sel = tab_number
		
		' A regular font with dark text on AliceBlue marks the selected item in the tab menu.
		TS_MenuItem(tab_num_sel).Font = New Font("Segoe UI", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
		
		TS_MenuItem(tab_num_sel).ForeColor = Color.Black
		TS_MenuItem(tab_num_sel).BackColor = Color.AliceBlue
		' The access order is a string of space-padded tab numbers. Selecting tab 3 appends " 3 ".
		' A drop that reselects a tab passes False so the tab is not recorded twice.
		If append_access_order Then
			RTB_AccessOrder_List.Append(" " & CStr(tab_num_sel) & " ")
		End If
		
		Dim ctl As Control
		' Every control in Panel2 whose name starts with "pb" is hidden each time a tab is
		' selected.
		For	Each ctl In Panel2.Controls
			If VB.Left(ctl.Name, 2) = "pb" Then
				ctl.Visible = False
			End If
		Next ctl
		
		' Items named with the "New?" prefix are unsaved new tabs, so they get no language and no
		' coloring. Other names are passed to RTF_Build to choose the language and colors.
		If VB.Left(TS_MenuItem(tab_num_sel).Name, 4) = "New?" Then
            Current_Language_Name = "none"
            Current_Language_Type_per_Extension = "none"
			CL_inx = 0
            Add_Color_to_Rtf = False
		Else
			RTF_Build.Set_Language_and_Color(TS_MenuItem(tab_num_sel).Name)
		End If
		
		' An empty Tag_Loaded means this tab has no box yet, so the box and its handlers are
		' created on first selection only.
		If Tag_Loaded(tab_num_sel) = "" Then
			Create_RTB_Array_Item_and_Add_Handlers(tab_num_sel)
		End If
		
		Current_rtb = New RichTextBox
		' From here on, Current_rtb is the array entry for the tab. gx is a Graphics object for
		' drawing on that box.
		Current_rtb = RTB_Array(tab_num_sel)
		gx = Current_rtb.CreateGraphics
		
		Panel1.Controls.Add(Current_rtb)
		If Tag_Loaded(tab_num_sel) = "" Then
			Dim sel_name As String = TS_MenuItem(tab_num_sel).Name
			If VB.Left(sel_name, 4) = "New?" Then
				TextChanged_Inhibit = True
				' A new tab starts with just the RTF header, one paragraph and the closing brace.
				' TextChanged_Inhibit is set around the assignment so the text-changed handling is
				' held off. The empty snapshot is what the close check compares with the box text.
				Current_rtb.Rtf = RTF_Build.RTF_header & "\par" & vbCrLf & "}"
				TextChanged_Inhibit = False
				Spec_Text_after_Load_or_Save(tab_num_sel) = ""
			Else
				If Not Command_Line_App Then
					' Tabs from the initial load have their saved positions in Str_Config_list_8
					' in reverse order, at index Initial_Load_Tab_Count - tab. With 5 initial
					' tabs, tab 2 reads index 3 and tab 5 reads index 0. After use the entry is
					' reset to "0 0 0 0", so later selections use the positions argument.
					' Command-line runs always use the argument.
					If tab_num_sel <= Initial_Load_Tab_Count Then
						If Str_Config_list_8(Initial_Load_Tab_Count - tab_num_sel) <> "0 0 0 0" Then
							load_file(sel_name, Str_Config_list_8(Initial_Load_Tab_Count - tab_num_sel))
							Str_Config_list_8(Initial_Load_Tab_Count - tab_num_sel) = "0 0 0 0"
						Else
							load_file(sel_name, positions)
						End If
					Else
						load_file(sel_name, positions)
					End If
				Else
					load_file(sel_name, positions)
				End If
				Add_Recent_Doc(sel_name, Recent_Doc_Start)
			End If
			' The Tag now holds the tab number followed by " loaded". The drop handler's reload
			' path sets it back to the bare number before reselecting the tab.
			TS_MenuItem(tab_num_sel).Tag = CStr(tab_num_sel) & " loaded"
		Else
			' A box that is already loaded keeps its text, and only its current caret position
			' becomes the center point.
			SelStart_CenterPoint = Current_rtb.SelectionStart
		End If
        ' The overlays belong to the box that was just shown, so they are redrawn before line
        ' numbers and focus are updated.
        Refresh_Bookmark_locations()
		Refresh_Rectangle()
		Refresh_File_LineChange_Bars(True)
		
		Update_LN_Text(True, "")
		LineNumber_rtb.Visible = True
		' This length is recorded once per selection. The scroll and resize handlers skip the
		' line-number update when it is at or above rtbLen_2MB.
		Current_rtb_TextLengthIni = Current_rtb.TextLength
		' Zoom is shared across tabs: a box whose zoom differs from the most recent one is brought
		' into line.
		If Current_rtb.ZoomFactor <> Most_Recent_ZoomFactor Then
			Current_rtb.ZoomFactor = Most_Recent_ZoomFactor
		End If
		Save_ena_Refresh = True
		
		Current_rtb.Focus()
		
		Update_Form_Caption(TS_MenuItem(tab_num_sel).Name, tab_num_sel)
		Enable_Shortcuts()
		
		' The status bar and the menu checks below are read from the per-tab arrays, so each tab
		' keeps its own insert mode, line format, UTF setting, wrap, hex and lock state.
		If Overwrite_Mode(tab_num_sel) = True Then
			StatusBar_Insert.Text = "Overwrite"
		Else
			StatusBar_Insert.Text = "Insert"
		End If
		
		StatusBar_Win.Text = File_Format_Str(File_Format(tab_num_sel))
		StatusBar_UTF.Text = File_UTF_Str(File_UTF(tab_num_sel))
		
		' The selection-changed handler is called directly so that state depending on the caret is
		' refreshed for the new box without waiting for a real selection event.
		Current_rtb_SelectionChanged(Me, Nothing)
		
		' In column mode the normal selection-length handling is turned off and the column block
		' is repainted.
		MM_SelectionLength_Enable = Not MM_Mode(tab_num_sel)
		
		If MM_Mode(tab_num_sel) Then
			Paint_Column_Block("Refresh_Column")
		End If

        mnuWordWrapAuto.Checked = Word_Wrap_rtb(tab_num_sel)
        mnuHexView.Checked = Hex_View_rtb(tab_num_sel)
		mnuLock.Checked = File_Locked(tab_num_sel)
		
		Select_next_rtb_in_process = False
		
	End Sub
    ''' <summary>
    ''' Records which tab and selection were current when a drag entered, so
    ''' Restore_DragDrop_Selection can put that selection back after the drop. Over the panel only a
    ''' copy is offered.
    ''' </summary>
    Private Sub Panel1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        DragEnter_rtb_number = frmPgmEdit_RTB.tab_num_sel
        DragEnter_sel_start = Current_rtb.SelectionStart
        DragEnter_sel_len = Current_rtb.SelectionLength
        e.Effect = DragDropEffects.Copy
    End Sub
	
    ''' <summary>
    ''' Same capture as the panel handler, but the text box accepts every drop effect, so text
    ''' dragged inside it can also be moved.
    ''' </summary>
    Friend Sub Current_rtb_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        DragEnter_rtb_number = frmPgmEdit_RTB.tab_num_sel
        DragEnter_sel_start = Current_rtb.SelectionStart
        DragEnter_sel_len = Current_rtb.SelectionLength
        e.Effect = DragDropEffects.All
    End Sub
	
	''' <summary>
	''' Handles a drop on the box. Text only records the caret position and its 1-based line for
	''' bookmark tracking. Files, folders and links are opened as tabs, and any other data gets a
	''' message. Every exit restores the selection saved at DragEnter.
	''' </summary>
	Friend Sub Current_rtb_DragDrop(ByVal eventSender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

        Dim isText As Boolean = e.Data.GetDataPresent(DataFormats.Text)
        Dim isFileDrop As Boolean = e.Data.GetDataPresent(DataFormats.FileDrop)

        If isText Then
			
			Sel_Start_init_Bmk_To = Current_rtb.SelectionStart
			Line_Num_init_Bmk_To = Current_rtb.GetLineFromCharIndex(Current_rtb.SelectionStart) + 1
			
		ElseIf isFileDrop Then
			
			' Holding Alt during the drop turns off DereferenceLinks, so the open dialog returns
			' shortcut files themselves rather than their targets. It is set back to True on every
			' exit path of the file branch.
			CommonDialog1Open.DereferenceLinks = Not My.Computer.Keyboard.AltKeyDown
			
			Dim FilesDropped() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
			' The names are sorted and then walked from last to first, so the last new tab
			' recorded is the earliest in sort order. For example, dropping b.txt and a.txt
			' creates b.txt first and then a.txt, and a.txt is the one selected afterwards.
			Array.Sort(FilesDropped)
			
			Dim lngrtb_ext As String = ""
			Dim rtb_num As Integer
			
			Dim load_latest_file As String = ""
			
			For i = UBound(FilesDropped) To 0 Step -1
				
				lngrtb_ext = LCase(System.IO.Path.GetExtension(FilesDropped(i)))
				
				' A folder opens the file dialog inside it. Cancelling abandons the whole drop,
				' including dropped items not yet handled.
				If IO.Directory.Exists(FilesDropped(i)) Then ' determine if selected item is a folder
					CommonDialog1Open.InitialDirectory = FilesDropped(i)
					CommonDialog1Open.Filter = ""
					CommonDialog1Open.FileName = ""
					Dim result8 As Integer = CommonDialog1Open.ShowDialog()
					If result8 = System.Windows.Forms.DialogResult.Cancel Then
						e.Effect = DragDropEffects.None
						Restore_DragDrop_Selection()
						CommonDialog1Open.DereferenceLinks = True
						Exit Sub
					End If
					
					'Load select files from folder
					Dim FileNames() As String
					FileNames = CommonDialog1Open.FileNames
					Array.Sort(FileNames)
					
					Dim jj As Integer
					
					For jj = UBound(FileNames) To 0 Step -1
						
						e.Effect = DragDropEffects.None
						
						rtb_num = Get_RtbTab_Number(FileNames(jj))
						
						' A file that is already open has its tab brought forward instead of
						' opening a second copy. Process_HexView_Click is called when hex view is
						' checked, and then the user is asked about reloading. "yes" clears the
						' loaded marker from the Tag and reselects the tab with the reload flag.
						' "cancel" skips the remaining files chosen in this dialog, but the outer
						' loop goes on.
						If TabFileName_Exists(FileNames(jj)) Then
							
							Move_Tab_and_Select_if_Needed(rtb_num, False)
							
							If mnuHexView.Checked Then
								Process_HexView_Click()
							End If
							
							Dim response As String = ReLoad_Query(FileNames(jj))
							If response = "yes" Then
								TS_MenuItem(rtb_num).Tag = CStr(rtb_num)
								Move_Tab_and_Select_if_Needed(rtb_num, True)
							ElseIf response = "cancel" Then
								Exit For
							End If
						Else
							Create_Tab(FileNames(jj))
							load_latest_file = FileNames(jj)
						End If
						
					Next jj
					
				ElseIf lngrtb_ext = ".lnk" Then '(.lnk)
					Dim filename_str As String
					
					CommonDialog1Open.InitialDirectory = System.IO.Path.GetDirectoryName(FilesDropped(i))
					CommonDialog1Open.Filter = ""
					filename_str = System.IO.Path.GetFileName(FilesDropped(i))
					' A .lnk opens the dialog in the link's folder with its name prefilled, minus
					' the last four characters. For example, "Report.lnk" becomes "Report".
					CommonDialog1Open.FileName = VB.Left(filename_str, Len(filename_str) - 4)
					Dim result8 As Integer = CommonDialog1Open.ShowDialog()
					If result8 = System.Windows.Forms.DialogResult.Cancel Then
						e.Effect = DragDropEffects.None
						Restore_DragDrop_Selection()
						CommonDialog1Open.DereferenceLinks = True
						Exit Sub
					End If
					'Load selected .lnk file
					Dim FileNames() As String
					FileNames = CommonDialog1Open.FileNames
					Array.Sort(FileNames)
					
					Dim jj As Integer
					
					For jj = UBound(FileNames) To 0 Step -1
						
						e.Effect = DragDropEffects.None
						
						rtb_num = Get_RtbTab_Number(FileNames(jj))
						
						If TabFileName_Exists(FileNames(jj)) Then
							
							Move_Tab_and_Select_if_Needed(rtb_num, False)
							
							If mnuHexView.Checked Then
								Process_HexView_Click()
							End If
							
							Dim response As String = ReLoad_Query(FileNames(jj))
							If response = "yes" Then
								TS_MenuItem(rtb_num).Tag = CStr(rtb_num)
								Move_Tab_and_Select_if_Needed(rtb_num, True)
							ElseIf response = "cancel" Then
								Exit For
							End If
						Else
							Create_Tab(FileNames(jj))
							load_latest_file = FileNames(jj)
						End If
						
					Next jj
					
				Else
					
					' A plain file is handled the same way as dialog results, except that
					' answering "cancel" to the reload question only returns focus to the box and
					' does not stop the loop.
					e.Effect = DragDropEffects.None
					
					rtb_num = Get_RtbTab_Number(FilesDropped(i))
					
					If TabFileName_Exists(FilesDropped(i)) Then
						
						Move_Tab_and_Select_if_Needed(rtb_num, False)
						
						If mnuHexView.Checked Then
							Process_HexView_Click()
						End If

                        Dim response As String = ReLoad_Query(FilesDropped(i))

                        If response = "yes" Then
							TS_MenuItem(rtb_num).Tag = CStr(rtb_num)
							Move_Tab_and_Select_if_Needed(rtb_num, True)

                        ElseIf response = "cancel" Then
							Current_rtb.Focus()
						End If
					Else
						Create_Tab(FilesDropped(i))
						load_latest_file = FilesDropped(i)
						' Force the Form focus to occur
						AppActivate(Me.Text)
					End If
				End If
				
			Next i
			CommonDialog1Open.DereferenceLinks = True
			' After all items are handled, the last newly created tab is selected if its box has
			' not been loaded yet. The current box is deselected first, and the access order is
			' not appended.
			If load_latest_file <> "" Then
				rtb_num = Get_RtbTab_Number(load_latest_file)
				If Tag_Loaded(rtb_num) = "" Then
					DeSelect_Current_RTB()
					Select_Next_RTB(rtb_num, False)
				Else
					Current_rtb.Focus()
				End If
			End If
			Restore_DragDrop_Selection()
			
		Else
			' Data that is neither text nor a file list is refused with a message.
			Restore_DragDrop_Selection()
			MsgBox("Item must be a file,  folder or link (.lnk)")
			Exit Sub
		End If
	End Sub
	
    ''' <summary>
    ''' Tab numbers start at 1, so a stored tab number of 0 means no DragEnter was recorded and
    ''' nothing is restored.
    ''' </summary>
    Private Sub Restore_DragDrop_Selection()
        If DragEnter_rtb_number > 0 Then
            frmPgmEdit_RTB.RTB_Array(DragEnter_rtb_number).SelectionStart = DragEnter_sel_start
            frmPgmEdit_RTB.RTB_Array(DragEnter_rtb_number).SelectionLength = DragEnter_sel_len
        End If
    End Sub
	
    ''' <summary>
    ''' Column (rectangle) selection is a left-button drag with Alt held. Columns line up with
    ''' characters only in a fixed-width font, so other fonts get a message instead.
    ''' </summary>
    Friend Sub Current_rtb_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        If form_loaded Then
            If eventArgs.Button <> System.Windows.Forms.MouseButtons.Left Then Exit Sub
            If My.Computer.Keyboard.AltKeyDown Then
                If FixedWidthFont Then
                    Dim Mouse_Point As New Point(eventArgs.X, eventArgs.Y)
                    Process_Current_rtb_Alt_MouseMove(Mouse_Point, "", "MouseMove")
                Else
                    MsgBox("The Font must be Fixed-width to enable PgmEdit's Column Edit functions")
                    Exit Sub
                End If
            End If
        End If
    End Sub
	
	''' <summary>
	''' Resizing saves the normal-state size into Str_Config(153) and (154), then redraws the
	''' overlays. Line numbers are updated only for texts under rtbLen_2MB, and the column block
	''' only in column mode.
	''' </summary>
	Private Sub frmPgmEditWindow_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		If form_loaded Then
			If Me.WindowState <> FormWindowState.Minimized And Me.WindowState <> FormWindowState.Maximized Then
				'save normal size
                Str_Config(153) = CStr(Me.Width)
                Str_Config(154) = CStr(Me.Height)
			End If
			
            Refresh_Bookmark_locations()
			Refresh_Rectangle()
			Refresh_File_LineChange_Bars(True)

            If Current_rtb_TextLengthIni < rtbLen_2MB Then
                Update_LN_Text(False, "")
            Else
            End If

            If MM_Mode(tab_num_sel) Then
                Paint_Column_Block("Refresh_Column")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Like the resize handler, position is saved only in the normal state, so the window reopens
    ''' where it last sat un-maximised.
    ''' </summary>
    Private Sub frmPgmEditWindow_Move(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If form_loaded Then
            If Not WindowState = System.Windows.Forms.FormWindowState.Minimized And Not WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                Str_Config(151) = CStr(Me.Left)
                Str_Config(152) = CStr(Me.Top)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Vertical scrolling redraws the same overlays as a resize. VScroll_in_process is set only
    ''' while this handler runs.
    ''' </summary>
    Friend Sub Current_rtb_VScroll(ByVal sender As Object, ByVal e As System.EventArgs)
        VScroll_in_process = True
        If form_loaded Then
            Refresh_Bookmark_locations()
            Refresh_Rectangle()
            Refresh_File_LineChange_Bars(True)
            If Current_rtb_TextLengthIni < rtbLen_2MB Then
                Update_LN_Text(False, "")
            Else
            End If

            If MM_Mode(tab_num_sel) = True Then
                Paint_Column_Block("Refresh_Column")
            End If

        End If
        VScroll_in_process = False
    End Sub

    ''' <summary>
    ''' A horizontal scroll redraws the column block when the tab is in column mode; the other
    ''' overlays are redrawn only when Mod_Y1_ext is not zero.
    ''' </summary>
    Friend Sub Current_rtb_HScroll(ByVal sender As Object, ByVal e As System.EventArgs)
        If form_loaded Then
            If Mod_Y1_ext <> 0 Then 'Only Refresh bookmarks when scrolling down past the page being shown 
                Refresh_Bookmark_locations()
                Refresh_Rectangle()
                Refresh_File_LineChange_Bars(True)
            End If

            If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
                Paint_Column_Block("Refresh_Column")
            End If
        End If
    End Sub
#End Region
#Region "frmPgmEditWindow_FormClosing"
    ''' <summary>
    ''' When frmPgmEditWindow_Close_in_Process is already set, the save prompt and the configuration
    ''' write are both skipped and the flag is cleared. Otherwise the user may cancel through the
    ''' save prompt, and only a completed close writes, saves and backs up the configuration.
    ''' </summary>
    Private Sub frmPgmEditWindow_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs)
        Dim Cancel_Operation As Boolean

        If frmPgmEditWindow_Close_in_Process Then
            Cancel_Operation = False
        Else : Cancel_Operation = Save_modified_files_and_Return_Cancel_Operation()
        End If
        If Not Cancel_Operation Then
            ' Command-line runs never write the configuration.
            If Not Command_Line_App And Not frmPgmEditWindow_Close_in_Process Then
                Update_Str_Config()
                Save_Config()
                Backup_Config_files()
            End If
            frmPgmEditWindow_Close_in_Process = False
        End If
        ' Cancel the Close if there are unsaved changes.
        eventArgs.Cancel = Cancel_Operation
    End Sub

    ''' <summary>
    ''' Returns True when closing must stop. Tabs 1 to tab_num_UB are scanned, skipping empty slots,
    ''' unnamed items and tabs never loaded. A tab counts as modified when its text differs from the
    ''' snapshot taken at load or save.
    ''' </summary>
    Friend Function Save_modified_files_and_Return_Cancel_Operation() As Boolean
        Save_modified_files_and_Return_Cancel_Operation = False
        Dim n_files_to_save As Integer = 0
        Dim save_file_list As String = ""

        Dim i As Integer
        Dim answer As Integer

        For i = 1 To tab_num_UB
            If IsNothing(TS_MenuItem(i)) Then GoTo next_i
            ' Each modified name is added on its own line, indented three spaces, so that two
            ' modified tabs produce a two-line list in the prompt.
            If TS_MenuItem(i).Name = "" Then GoTo next_i
            If Tag_Loaded(i) = "" Then GoTo next_i
            If Spec_Text_after_Load_or_Save(i) <> RTB_Array(i).Text Then
                n_files_to_save = n_files_to_save + 1
                save_file_list = save_file_list & vbCrLf & "   " & TS_MenuItem(i).Name
            End If
next_i:
        Next i

        If n_files_to_save > 0 Then

            ' A single modified file is saved without asking, because the answer is set straight
            ' to Yes. Two or more bring up a Yes/No/Cancel prompt. No closes without saving, and
            ' Cancel stops the close.
            If n_files_to_save = 1 Then
                answer = vbYes
            Else
                answer = MsgBox("Save modified files?" & save_file_list, MsgBoxStyle.YesNoCancel, "Exit")
            End If

            If answer = vbYes Then
                Dim Cancel_user As Boolean = False
                ' FileSaveAll reports through Cancel_user whether the user backed out of a save,
                ' and that also stops the close.
                FileSaveAll(Cancel_user, True)
                If Cancel_user Then
                    Save_modified_files_and_Return_Cancel_Operation = True
                End If
            ElseIf answer = MsgBoxResult.No Then
            ElseIf answer = MsgBoxResult.Cancel Then
                Save_modified_files_and_Return_Cancel_Operation = True
            End If
        End If

    End Function

#End Region
#Region "Named Shortcuts"
    ''' <summary>
    ''' Edit items are enabled only when the text box has focus, so they never act on a box the user
    ''' is not working in.
    ''' </summary>
    Private Sub mnuEdit_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs)
        If form_loaded Then
            If Current_rtb_InFocus Then
                Enable_Shortcuts()
            Else
                Disable_Shortcuts()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Collapses any selection left in the box after the Edit menu closes.
    ''' </summary>
    Private Sub mnuEdit_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs)
        If form_loaded Then Current_rtb.SelectionStart = Current_rtb.SelectionStart 'Deselects any selected chars
    End Sub
	
	''' <summary>
	''' Sets each Edit menu item from the box's read-only state, the tab's column mode and the
	''' selection. Cut and Copy need either selected characters or, in column mode, a block at least
	''' two wide; with rectW = 1 and nothing selected they stay disabled. Comment also needs a known
	''' language.
	''' </summary>
	Private Sub Enable_Shortcuts()
		
		Dim rtb_RO As Boolean = Current_rtb.ReadOnly
		
		Dim MM_Check As Boolean = MM_Mode(tab_num_sel)
		Dim sel_length As Integer = Current_rtb.SelectionLength
		
		mnuCut.Enabled = (Not rtb_RO And (sel_length > 0 Or (MM_Check And rectW >= 2)))
		mnuCopy.Enabled = ((sel_length > 0 Or (MM_Check And rectW >= 2)))
		mnuPaste.Enabled = Not rtb_RO
		mnuSelectAll.Enabled = Not MM_Check
		
		mnuDate.Enabled = Not rtb_RO
		mnuDateTime.Enabled = Not rtb_RO
		mnuMatchBrackets.Enabled = (Not Hex_View_rtb(tab_num_sel) And Not MM_Check)
		
		mnuDeleteToWordEnd.Enabled = (Not rtb_RO And Not MM_Check)
		mnuDeleteToLineEnd.Enabled = (Not rtb_RO And Not MM_Check)
		mnuDeleteLine.Enabled = (Not rtb_RO And Not MM_Check)
		' The Comment label names a line when nothing is selected and the selection otherwise.
		If sel_length = 0 Then
			mnuComment.Text = "Co&mment/UnComment line"
		Else
			mnuComment.Text = "Co&mment/UnComment selection"
		End If
		mnuComment.Enabled = Not rtb_RO And Not MM_Check And Current_Language_Name <> "none"
		
		mnuSelectLine.Enabled = Not MM_Check
		mnuTranspose.Enabled = Not rtb_RO And Not MM_Check
		mnuWordWrap.Enabled = Not rtb_RO And Not MM_Check
		mnuInsertChar.Enabled = Not rtb_RO
		mnuUndo.Enabled = Current_rtb.CanUndo
		mnuRedo.Enabled = Current_rtb.CanRedo
		
	End Sub
	
    ''' <summary>
    ''' Used when the text box does not have focus; it also disables the case-change items and the
    ''' match-brackets button and hides the comment separator.
    ''' </summary>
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
	''' <summary>
	''' In column mode with a block at least two wide, the block is copied and then deleted through
	''' the column editor. Otherwise, with a selection, the Cut action is recorded with its text,
	''' and the number of line feeds in that text is kept as the line change. For example, cutting
	''' "a" LF "b" gives a change of 1.
	''' </summary>
	Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectionStart_init_Bmk = Current_rtb.SelectionStart
		
        Dim paste_str_Cut As String = ""
		If MM_Mode(tab_num_sel) And rectW >= 2 Then
			Copy_Columns()
			Edit_Columns("Delete")
		Else
			If Current_rtb.SelectionLength > 0 Then
				ActionName = Action.Cut
				Selected_Text_KeyDown = Current_rtb.SelectedText
				Line_delta_Keydown = frmFindAll.Count_Items(Selected_Text_KeyDown, vbLf)
				paste_str_Cut = Current_rtb.SelectedText
				' The box uses LF alone, so the text is widened to CR LF for the clipboard.
				' Copy_Columns_Text is cleared whenever plain text is put on the clipboard.
				paste_str_Cut = Replace(paste_str_Cut, vbLf, vbCrLf)
				Clipboard.SetText(paste_str_Cut, TextDataFormat.UnicodeText)
				Copy_Columns_Text = ""
				Current_rtb.SelectedText = ""
			End If
		End If
	End Sub
	
    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim selected_txt As String = ""
        ' Copy runs only while the text box has focus.
        If Current_rtb_InFocus Then
            If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) And rectW >= 2 Then
                Copy_Columns()
            ElseIf Current_rtb.SelectionLength > 0 Then
                selected_txt = Current_rtb.SelectedText
                ' As with Cut, LF is converted to CR LF before the text goes to the clipboard.
                selected_txt = Replace(selected_txt, vbLf, vbCrLf)
                Clipboard.SetText(selected_txt, TextDataFormat.UnicodeText)
                Copy_Columns_Text = ""
            End If
        End If
    End Sub
	
	Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		
		' Paste does nothing on a read-only box, on a clipboard without text, or while another
		' action is still being processed.
		If Current_rtb.ReadOnly Then Exit Sub
		If Not Clipboard.ContainsText Then Exit Sub
		If Process_ActionName_in_Process Then Exit Sub
		
		If MM_Mode(tab_num_sel) Then
            ' Paste implemented in Edit_Columns subroutine (rather than inline)
            Edit_Columns("Paste")
        Else
            ActionName = Action.Paste
            SelectionStart_initial = Current_rtb.SelectionStart
            SelectionStart_init_Bmk = Current_rtb.SelectionStart
            Selected_Text_KeyDown = Current_rtb.SelectedText
            Dim paste_str_Paste As String
            paste_str_Paste = Clipboard.GetText(TextDataFormat.UnicodeText)
            If paste_str_Paste <> "" Then
				' Line ends are reduced to the box's LF in three ordered steps. For example, "a"
				' CR CR LF "b" first becomes "a" CR LF "b" and then "a" LF "b". Without the first
				' step the last step would turn the stray CR into a second LF and leave a blank
				' line.
				paste_str_Paste = Replace(paste_str_Paste, vbCr & vbCrLf, vbCrLf)
				paste_str_Paste = Replace(paste_str_Paste, vbCrLf, vbLf)
				paste_str_Paste = Replace(paste_str_Paste, vbCr, vbLf)
			End If
			' Paste_str and the fields set above are read by Process_ActionName, so they must be
			' set before it is called.
			Paste_str = paste_str_Paste
			Process_ActionName()
		End If
		
	End Sub
	
    ''' <summary>
    ''' Select All is unavailable in column mode, and it acts only while the box has focus.
    ''' </summary>
    Private Sub mnuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
            Exit Sub
        End If

        If Current_rtb_InFocus Then
            Current_rtb.SelectionStart = 0 : Current_rtb.SelectionLength = Current_rtb.TextLength
        End If
    End Sub
	
    Private Sub mnuDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Then Exit Sub
        ' The date text comes from frmOptions.Get_Date_Text with Str_Config(29); like a paste, it
        ' goes through the column editor in column mode and through Process_ActionName otherwise.
        Dim date_str As String = frmOptions.Get_Date_Text(Str_Config(29))
        Paste_str = date_str
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
            Edit_Columns("Paste_Date")
        Else
            ActionName = Action.Paste
            SelectionStart_initial = Current_rtb.SelectionStart
            SelectionStart_init_Bmk = Current_rtb.SelectionStart
            Selected_Text_KeyDown = Current_rtb.SelectedText
            Process_ActionName()
        End If
    End Sub
	
    Private Sub mnuDateTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Then Exit Sub
        Dim date_str As String = ""
        ' Str_Config(70) picks one of five .NET standard formats by index. A value of 2 picks "f",
        ' a full date with short time. A value outside 0 to 4 falls back to an empty format
        ' string.
        Dim formats_() As String = {"g", "G", "f", "F", "s"}
        If Not In_Range(Str_Config(70), 0, 4) Then
            date_str = Format(Now, "")
        Else
            date_str = Format(Now, formats_(CInt(Str_Config(70))))
        End If
        Paste_str = date_str
        If frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then
            Edit_Columns("Paste_Date")
        Else
            ActionName = Action.Paste
            SelectionStart_initial = Current_rtb.SelectionStart
            SelectionStart_init_Bmk = Current_rtb.SelectionStart
            Selected_Text_KeyDown = Current_rtb.SelectedText
            Process_ActionName()
        End If
    End Sub
	
	''' <summary>
	''' Case changes are skipped on a read-only box, in column mode, and when the selected text is
	''' numeric. Process_ActionName carries out the change based on ActionName.
	''' </summary>
	Private Sub mnuLowerCase_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		If Current_rtb.ReadOnly Or MM_Mode(tab_num_sel) Then Exit Sub
		If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
		
		ActionName = Action.LowerCase
		Process_ActionName()
		
	End Sub
#End Region
    Private Sub mnuUpperCase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Current_rtb.ReadOnly Or frmPgmEdit_RTB.MM_Mode(frmPgmEdit_RTB.tab_num_sel) Then Exit Sub
        ' Same guards as lower case; Process_ActionName carries out the conversion from
        ' ActionName.
        If IsNumeric(Current_rtb.SelectedText) Then Exit Sub
        ActionName = Action.UpperCase
        Process_ActionName()
    End Sub

End Class
