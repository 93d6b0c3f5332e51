' Shows a read-only RichTextBox of line numbers beside the active edit RichTextBox on
' frmPgmEditWindow, and widens or narrows the panels around it as the number of digits changes.
' Create_LineNumber_rtb builds the control, and Line_Number_Show_Hide adds it to or removes it
' from Panel2 according to configuration entry 48. Update_LN_Text rebuilds the numbers for the
' visible lines and calls Update_LN_Widths when the digit count changes. ZoomFactorChange copies
' the edit box's zoom to the number box and the debug window, then redraws the related markers.
' Module-level flags block re-entrant updates, and the panel geometry captured at start is the
' baseline that every width is added to.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic


Module LineNumbers

    Friend LineNumber_rtb As RichTextBox
    Private Const digits_min As Integer = 3

    Private Cur_rtb_Height As Integer

    ''' <summary>
    ''' These are captured once, when the module's fields are initialized, and must describe the
    ''' layout without line numbers, because showing adds a delta to them and hiding restores them.
    ''' </summary>
    Private Panel1_x_init As Integer = frmPgmEditWindow.Panel1.Location.X
    Private Panel1_y_init As Integer = frmPgmEditWindow.Panel1.Location.Y
    Private Panel2_width_init As Integer = frmPgmEditWindow.Panel2.Width
    Private Label2_width_init As Integer = frmPgmEditWindow.Label2.Width

    Friend Line_number_BackColor As Color = Color.FromArgb(240, 243, 253)
    ''' <summary>
    ''' Holds the digit count last used for layout, and Update_LN_Text compares it with the new
    ''' count to decide whether to resize.
    ''' </summary>
    Private LN_digits As Integer = digits_min
    Private LN_update_in_process As Boolean = False

    ''' <summary>
    ''' Holds the last zoom applied, which is reused when the strip is shown again and compared to
    ''' skip zoom updates that change nothing.
    ''' </summary>
    Friend Most_Recent_ZoomFactor As Single = 1

    Private ZoomFactorChange_in_process As Boolean = False

    ' *********************************************************************************************
    '
    ' Code to place line numbers next to the active edit window
    '
    ' *********************************************************************************************
    Friend Sub Update_LN_Widths(ByVal Mod_Y1 As Integer)

        Dim P As frmPgmEditWindow = frmPgmEditWindow

        If frmPgmEditWindow.WindowState = FormWindowState.Minimized Then Exit Sub

        ' The strip is one character wider than the digits, so with a font width of 8 and 3 digits
        ' the delta is 8*3+8 = 32 pixels, which is added to Panel2, Label2 and Panel1's X.
        Dim Panel2_delta As Integer = Font_Width_SessionFixed * LN_digits + Font_Width_SessionFixed

        P.Panel2.Width = Panel2_width_init + Panel2_delta
        P.Label2.Width = Label2_width_init + Panel2_delta
        P.Panel1.Location = New Point(Panel1_x_init + Panel2_delta, _
                                      Panel1_y_init)
        ' Panel1 takes the form width left after the widened Panel2, less a fixed 21 pixels.
        P.Panel1.Width = frmPgmEditWindow.Width - P.Panel2.Width - 21

        ' The box starts at the original Panel2 width and at the given vertical offset, so its
        ' rows line up with a partly scrolled top line.
        LineNumber_rtb.Location = New Point(Panel2_width_init, Mod_Y1)
        LineNumber_rtb.Width = Panel2_delta
        LN_rtb_width_Change_Latch_1 = True

        P = Nothing

    End Sub

    ''' <summary>
    ''' When use_ext is True, the first line and the offset come from BookMarks instead of being
    ''' measured on Current_rtb, and passing "update_widths" forces a layout pass even if the digit
    ''' count is unchanged.
    ''' </summary>
    Friend Sub Update_LN_Text(ByVal use_ext As Boolean, Optional ByVal update_widths As String = "")
        ' *****************************************************************************************
        '
        ' LineNumbers are displayed in a separate control.
        ' For each RichTextBox active in the edit window file a corresponding set of line numbers is
        ' displayed in a separate rtb window.
        '
        Dim Out_Text As String
        Dim Last_Line As Integer
        Dim Line_cntr As Integer
        Dim Win_First_Line As Integer
        Dim Current_Line As String

        Dim S As New Text.StringBuilder("", 2000)

        Dim P As frmPgmEditWindow = frmPgmEditWindow

        Dim Offset_Y As Integer


        ' Configuration entry 48 turns line numbers on, and when it is off nothing is computed.
        If CBool(Str_Config(48)) Then
            ' Code used to display line numbers.
        Else
            Exit Sub
        End If


        ' TextChanged Event is called several times with  RichTextBox1.text = ""
        '   when:
        '    1. A text file is loaded.
        If LN_update_in_process Then Exit Sub

        LN_update_in_process = True

        ' **************************************************
        Dim First_Char_posn As Integer
        Dim First_Char_Point As Point
        '
        ' Edit window lines are displayed between Win_First_Line and Last_Line

        If use_ext Then

            Win_First_Line = BookMarks.firstLine_ext
            Offset_Y = BookMarks.Mod_Y1_ext
        Else
            ' For text below rtbLen_2MB, the first visible character is the one at the client's
            ' top-left point; larger text uses a helper that works from the first visible line.
            If Current_rtb_TextLengthIni < rtbLen_2MB Then
                First_Char_posn = P.Current_rtb.GetCharIndexFromPosition(New Point(0, 0))
            Else
                First_Char_posn = GetFirstCharIndexFromFromFirstVisibleLine(P.Current_rtb)
            End If



            Win_First_Line = P.Current_rtb.GetLineFromCharIndex(First_Char_posn) + 1
            First_Char_Point = P.Current_rtb.GetPositionFromCharIndex(First_Char_posn)
            ' VB's Mod keeps the sign of the dividend, so a first character at Y = -7 with a font
            ' height of 16 gives -7, which moves the number box up 7 pixels to match the partly
            ' hidden top line.
            Offset_Y = First_Char_Point.Y Mod Font_Height_SessionFixed
        End If

        LineNumber_rtb.Location = New Point(Panel2_width_init, Offset_Y)
        ' The height is reduced by the offset so the bottom edge stays at the bottom of Panel2.
        LineNumber_rtb.Height = P.Panel2.Height - Offset_Y

        Last_Line = P.Current_rtb.GetLineFromCharIndex(P.Current_rtb.TextLength) + 1

        Dim Text_Height As Integer = P.Panel2.Height \ Font_Height_SessionFixed
        Line_cntr = Win_First_Line + Text_Height - 1
        Line_cntr = Math.Min(Last_Line, Line_cntr)

        Dim Save_LN_digits As Integer = LN_digits
        LN_digits = Math.Max(digits_min, Len(CStr(Line_cntr)))

        Current_Line = ""
        Dim Line_Cnt_plus_1 As Integer = Line_cntr + 1
        ' The loop runs one line past the window to keep the numbers aligned after paging, but it
        ' never goes beyond the last line of the text.
        If Line_Cnt_plus_1 > Last_Line Then Line_Cnt_plus_1 = Last_Line
        For Win_First_Line = Win_First_Line To Line_Cnt_plus_1 ' Alway extra line to line up line numbers if Ctrl/I or PgUP typed
            Current_Line = CStr(Win_First_Line)

            ' Each number is right-aligned in LN_digits columns, so 42 with 3 digits becomes "
            ' 42".
            Dim Pad_Len As Integer = LN_digits - Len(Current_Line)
            If Pad_Len < 0 Then Pad_Len = 0
            S.Append(Space(Pad_Len) + _
                      Current_Line + vbLf)
        Next  ' Win_First_Line

        Out_Text = S.ToString

        If frmPgmEdit_RTB.tab_num_sel = 0 Then
            ' Line_Numbers are not present in the default RTB
            LineNumber_rtb.Text = ""
        Else
            ' The trailing vbLf is dropped so the box does not end with an empty line.
            LineNumber_rtb.Text = Microsoft.VisualBasic.Left(Out_Text, Len(Out_Text) - 1)
        End If
        If LN_digits <> Save_LN_digits OrElse update_widths = "update_widths" Then

            ' If the digit count changed but the last numbered line is the caret's line, the old
            ' count is restored and the layout is left as it is.
            If Line_cntr <> CInt(P.Current_rtb.GetLineFromCharIndex((P.Current_rtb.SelectionStart))) + 1 OrElse update_widths = "update_widths" Then
                Update_LN_Widths(Offset_Y)
            Else
                LN_digits = Save_LN_digits
            End If
        End If

        ' **************************************************

        LN_update_in_process = False
        P = Nothing

    End Sub

    Friend Sub Line_Number_Show_Hide()

        If CBool(Str_Config(48)) Then Line_Numbers_Show() Else Line_Numbers_Hide()

    End Sub

    Private Sub Line_Numbers_Show()

        Dim P As frmPgmEditWindow = frmPgmEditWindow

        ' If the strip is already in Panel2, nothing is done, so repeated calls add it only once.
        If P.Panel2.Controls.Contains(LineNumber_rtb) = True Then
            ' LineNumber_rtb is loaded in Panel[#] Property-  Controls Tab.
            Exit Sub
        End If
        ' ********************************************************************************
        P.Panel2.BackColor = Color.White
        P.Panel2.Controls.Add(LineNumber_rtb)

        ' The strip takes the zoom last seen on the edit box before bookmarks, the rectangle and
        ' change bars are redrawn and the numbers are rebuilt with a forced width pass.
        If LineNumber_rtb.ZoomFactor <> Most_Recent_ZoomFactor Then LineNumber_rtb.ZoomFactor = Most_Recent_ZoomFactor

        Refresh_Bookmark_locations()
        Refresh_Rectangle()
        LineChange_Bars.Refresh_File_LineChange_Bars(True)
        Update_LN_Text(True, "update_widths")

        P = Nothing

    End Sub

    Private Sub Line_Numbers_Hide()

        Dim P As frmPgmEditWindow = frmPgmEditWindow

        If P.Panel2.Controls.Contains(LineNumber_rtb) = False Then
            Exit Sub
        End If
        ' ********************************************************************************
        P.Panel2.Controls.Remove(LineNumber_rtb)

        ' These steps undo what Update_LN_Widths did, putting Panel2, Label2 and Panel1 back to
        ' their initial geometry.
        P.Panel2.Width = Panel2_width_init
        P.Label2.Width = Label2_width_init

        P.Panel2.BackColor = Line_number_BackColor

        P.Panel1.Location = New Point(Panel1_x_init, _
                                      Panel1_y_init)
        P.Panel1.Width = frmPgmEditWindow.Width - P.Panel2.Width - 21

        Refresh_Bookmark_locations()
        Refresh_Rectangle()
        LineChange_Bars.Refresh_File_LineChange_Bars(True)

        P = Nothing

    End Sub

    ''' <summary>
    ''' The control is built and styled here but not added to any panel; Line_Numbers_Show does
    ''' that.
    ''' </summary>
    Friend Sub Create_LineNumber_rtb()

        ' *****************************************************************************
        ' RichTextBox should be dimensioned to hold 3 digits * Font_Width wide by one line * Font_Height high
        ' This control displays a single column of line numbers.

        LineNumber_rtb = New RichTextBox
        ' *****************************************************************************
        '
        ' Initialize LineNumber_rtb text window
        '
        ' *****************************************************************************
        LineNumber_rtb.Name = "LineNumber_rtb"
        LineNumber_rtb.Anchor = CType(AnchorStyles.Bottom Or AnchorStyles.Right Or AnchorStyles.Top, AnchorStyles)
        LineNumber_rtb.BackColor = Line_number_BackColor
        LineNumber_rtb.BorderStyle = BorderStyle.None
        LineNumber_rtb.Cursor = Cursors.Default
        LineNumber_rtb.Enabled = True

        ' The Font is set to half the session size, which matches the RTF below, where \fs counts
        ' half-points and is given the session point size.
        Dim Temp_LN_font_size As Single = Font_Size_SessionFixed / 2.0F
        LineNumber_rtb.Font = New Font(Font_Name_SessionFixed, _
                                      CSng(Temp_LN_font_size), _
                                      FontStyle.Regular, _
                                      GraphicsUnit.Point, _
                                      CType(0, Byte))

        LineNumber_rtb.HideSelection = True
        LineNumber_rtb.Location = New Point(0, 0)
        LineNumber_rtb.ScrollBars = RichTextBoxScrollBars.None
        LineNumber_rtb.ShortcutsEnabled = False
        LineNumber_rtb.ShowSelectionMargin = False
        LineNumber_rtb.ReadOnly = True

        ' The initial size is 3 digits wide and one line high, and Update_LN_Widths and
        ' Update_LN_Text replace it later.
        LineNumber_rtb.Width = Font_Width_SessionFixed * CInt(digits_min)
        LineNumber_rtb.Height = Font_Height_SessionFixed

        LineNumber_rtb.TabIndex = 0
        LineNumber_rtb.TabStop = False
        LineNumber_rtb.Tag = ""
        LineNumber_rtb.Text = " 1 "
        LineNumber_rtb.WordWrap = False
        LineNumber_rtb.AllowDrop = False
        LineNumber_rtb.Visible = True

        'Remember Font, Font Size
        Dim font_name As String = Font_Name_SessionFixed
        Dim font_size As Integer = Font_Size_SessionFixed
        Dim str1 As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033"
        ' The font table declares the session font as font 0, a fixed-pitch (\fprq1) face with the
        ' default character set.
        Dim str2 As String = _
            "{\fonttbl{\f0\fmodern\fprq1\fcharset0 " & _
            font_name & ";}}"
        Dim str3 As String = vbCrLf
        Dim str4 As String = _
            "\viewkind4\uc1\pard\f0\fs" & CStr(font_size) & " " & vbCrLf
        Dim str5 As String = _
            str1 & str2 & str3 & str4 & " 1 \par" & vbCrLf & "}"
        ' Setting Rtf replaces the plain " 1 " text set above with the same content in the session
        ' font.
        LineNumber_rtb.Rtf = str5

    End Sub

    ''' <summary>
    ''' When the edit box's zoom differs from Most_Recent_ZoomFactor, the new zoom is passed to the
    ''' number strip (only if line numbers are on) and to the debug window, and the column mode,
    ''' markers and numbers are refreshed.
    ''' </summary>
    Friend Sub ZoomFactorChange() 'Added this routine with Font Change.

        If ZoomFactorChange_in_process Then Exit Sub
        ZoomFactorChange_in_process = True
        Dim P As frmPgmEditWindow = frmPgmEditWindow

        ' Zoom changes made while the form is switching to the next rtb are ignored, so a tab
        ' switch does not spread that tab's zoom.
        If P.Current_rtb.ZoomFactor <> Most_Recent_ZoomFactor AndAlso Not P.Select_next_rtb_in_process Then
            Most_Recent_ZoomFactor = P.Current_rtb.ZoomFactor
            If CBool(Str_Config(48)) Then LineNumber_rtb.ZoomFactor = P.Current_rtb.ZoomFactor

            ' The debug window copies the edit box's font and zoom, and Font_Calc_Zoom then works
            ' from its RichTextBox1.
            frmDebug.RichTextBox1.Font = P.Current_rtb.Font
            frmDebug.RichTextBox1.ZoomFactor = P.Current_rtb.ZoomFactor

            With frmDebug
                Call Font_Calc_Zoom(.RichTextBox1)
            End With

            Call ColumnEdit.Clear_MM_Mode(False)
            Refresh_Bookmark_locations()
            Refresh_Rectangle()
            LineChange_Bars.Refresh_File_LineChange_Bars(True)
            If CBool(Str_Config(48)) Then
                ' Waiting for Showing Bookmarks or scrolling LineNumbers to allow update of Line Numbers when Font was changed on the tab which called the other
                Update_LN_Text(True, "update_widths")
            End If
            Refresh_Rectangle()
            LineChange_Bars.Refresh_File_LineChange_Bars(True)

        End If

        ' The guard is cleared on every path through this method, whether or not the zoom changed.
        ZoomFactorChange_in_process = False
        P = Nothing

    End Sub


End Module
