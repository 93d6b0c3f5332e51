''' <summary>
''' Creates the editor's per-tab controls and holds public per-tab state in parallel arrays indexed
''' by tab number. Create_Tab raises tab_num_UB by one and makes a menu-strip item for the new tab.
''' The item is labeled "New?" plus the number or with the file's name, and is inserted at the front
''' of MenuStrip2. The tab number is then appended to the form's access-order list and the file list
''' box is refreshed. Create_RTB_Array_Item_and_Add_Handlers builds the RichTextBox for a given tab
''' number and routes its events to handlers on frmPgmEditWindow. The unsized arrays must be
''' allocated large enough before either method indexes them.
''' </summary>
Module frmPgmEdit_RTB

#Region "Module Level Variables"
    Public PE_Array_UB As Integer = 100000

    ''' <summary>
    ''' The arrays from here on are parallel, one element per tab number, so the same index reads
    ''' every piece of state for one tab.
    ''' </summary>
    Public Word_Wrap_rtb() As Boolean
    Public Hex_View_rtb() As Boolean
    Public First_Paste_Full_SelectedRtf() As Boolean
    Public Paste_char_count() As Integer
    Public File_Locked() As Boolean
    Public Overwrite_Mode() As Boolean
    Public File_Format() As Integer
    ''' <summary>
    ''' Display labels with five entries, so any index into this array must be 0 to 4.
    ''' </summary>
    Public File_Format_Str() As String = {"Windows", "Unix", "Mac", "Mixed", "Binary file"}
    Public File_UTF() As Integer
    ''' <summary>
    ''' Also five entries, so valid indexes are 0 to 4.
    ''' </summary>
    Public File_UTF_Str() As String = {"ANSI", "UTF-8", "UTF-16 LE", "UTF-16 BE", ""}
    Public File_Backup_Count() As Integer

    Public MM_Mode() As Boolean
    Public MM_BlockSelected() As Boolean
    Public MM_start_posn() As Point
    Public MM_curr_posn() As Point
    Public MM_Arrow_Selection() As Boolean

    ''' <summary>
    ''' Starts at 0 and Create_Tab increments it before use, so the first tab gets number 1 and
    ''' element 0 is never filled there.
    ''' </summary>
    Public tab_num_UB As Integer = 0
    Public tab_num_sel As Integer = 0
    Public RTB_Array() As RichTextBox
    Public TS_MenuItem() As ToolStripMenuItem
    Public Spec_Text_after_Load_or_Save() As String

    Public FileDateTime_Ticks() As Long

    Public Highlight_Active() As Boolean
    Public Highlight_cnt As Integer = 0
    Public Text_DropDownArray_HL() As String
    Public Highlight_InProcess As Boolean
    Public Highlight_Reset_InProcess As Boolean

    Public Initial_Load_Tab_Count As Integer = 0

#End Region

    ''' <summary>
    ''' Replaces whatever is at RTB_Array(tab_num) with a new configured box and wires its events;
    ''' it does not place the box on any container.
    ''' </summary>
    Sub Create_RTB_Array_Item_and_Add_Handlers(tab_num As Integer)
        RTB_Array(tab_num) = New RichTextBox
        With RTB_Array(tab_num)
            .Name = "rtb" + CStr(tab_num)
            .AcceptsTab = True
            .Dock = DockStyle.Fill
            .BackColor = Color.White
            .BorderStyle = BorderStyle.None
            .ContextMenuStrip = frmPgmEditWindow.ContextMenuStrip1
            .DetectUrls = True
            .EnableAutoDragDrop = True
            ' Half the session size is used as the point size, e.g. a session size of 20 gives a
            ' 10-point font.
            Dim int_w_2split As Single = Font_Size_SessionFixed / 2
            .Font = New Font(Font_Name_SessionFixed, int_w_2split, _
                             FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            .HideSelection = False
            .Location = New Point(0, 0)
            .ScrollBars = RichTextBoxScrollBars.ForcedBoth
            .ShowSelectionMargin = False
            .Size = New Size(785, 532)
            .TabIndex = 0
            .TabStop = False
            .Tag = ""
            .Text = ""
            .WordWrap = False
            ' Every box gets this same handler set, so each handler method serves all tabs.
            AddHandler .DragEnter, AddressOf frmPgmEditWindow.Current_rtb_DragEnter       '  When item added to rtb control
            AddHandler .DragDrop, AddressOf frmPgmEditWindow.Current_rtb_DragDrop
            AddHandler .LinkClicked, AddressOf frmPgmEditWindow.Link_Clicked             '  When link in text is clicked
            AddHandler .Enter, AddressOf frmPgmEditWindow.Current_rtb_Enter
            AddHandler .Leave, AddressOf frmPgmEditWindow.Current_rtb_Leave
            AddHandler .KeyDown, AddressOf frmPgmEditWindow.Current_rtb_KeyDown
            AddHandler .KeyUp, AddressOf frmPgmEditWindow.Current_rtb_KeyUp
            AddHandler .KeyPress, AddressOf frmPgmEditWindow.Current_rtb_KeyPress
            AddHandler .MouseDown, AddressOf frmPgmEditWindow.Current_rtb_MouseDown
            AddHandler .MouseUp, AddressOf frmPgmEditWindow.Current_rtb_MouseUp
            AddHandler .MouseMove, AddressOf frmPgmEditWindow.Current_rtb_MouseMove
            AddHandler .SelectionChanged, AddressOf frmPgmEditWindow.Current_rtb_SelectionChanged
            AddHandler .TextChanged, AddressOf frmPgmEditWindow.Current_rtb_TextChanged
            AddHandler .MouseEnter, AddressOf frmPgmEditWindow.Current_rtb_MouseEnter
            AddHandler .VScroll, AddressOf frmPgmEditWindow.Current_rtb_VScroll
            AddHandler .HScroll, AddressOf frmPgmEditWindow.Current_rtb_HScroll
        End With

    End Sub
    Sub Create_Tab(ByVal file_name As String)

        tab_num_UB = tab_num_UB + 1

        TS_MenuItem(tab_num_UB) = New ToolStripMenuItem
        ' "New?" marks an untitled buffer; the third tab, for example, is named and labeled
        ' "New?3".
        If file_name = "New?" Then
            TS_MenuItem(tab_num_UB).Name = "New?" + CStr(tab_num_UB)
            TS_MenuItem(tab_num_UB).Text = "New?" + CStr(tab_num_UB)
            TS_MenuItem(tab_num_UB).ToolTipText = "working window - can be saved as a file"
        Else
            ' Name and tooltip keep the full path while the visible text shows only the file name.
            TS_MenuItem(tab_num_UB).Name = file_name
            TS_MenuItem(tab_num_UB).Text = System.IO.Path.GetFileName(file_name)
            TS_MenuItem(tab_num_UB).ToolTipText = file_name
        End If
        TS_MenuItem(tab_num_UB).Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TS_MenuItem(tab_num_UB).ForeColor = Color.White
        TS_MenuItem(tab_num_UB).BackColor = Color.Black
        ' The tab number stored as text lets a clicked menu item be mapped back to its array
        ' index.
        TS_MenuItem(tab_num_UB).Tag = CStr(tab_num_UB)
        TS_MenuItem(tab_num_UB).Margin = New Padding(0, 0, 0, 0)

        AddHandler TS_MenuItem(tab_num_UB).MouseDown, AddressOf frmPgmEditWindow.TSn_MouseDown
        AddHandler TS_MenuItem(tab_num_UB).MouseUp, AddressOf frmPgmEditWindow.TSn_MouseUp
        ' Inserting at index 0 puts the newest tab first on the strip.
        frmPgmEditWindow.MenuStrip2.Items.Insert(0, TS_MenuItem(tab_num_UB))

        ' Padding with spaces keeps numbers delimited, e.g. tab 3 adds " 3 ", which a search for "
        ' 3 " can tell apart from " 13 ".
        frmPgmEditWindow.RTB_AccessOrder_List.Append(" " + CStr(tab_num_UB) + " ")
        frmPgmEditWindow.Update_File_ListBox()
    End Sub

End Module
