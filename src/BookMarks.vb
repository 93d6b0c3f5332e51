''' <summary>
''' Places bookmark markers and the current-line label beside the text box and keeps bookmark and
''' change-bar line numbers in step with edits. Each bookmark is stored in Str_Config(50 + n) as
''' fields separated by TRFP_delim: file name, line number, then four space-separated position
''' numbers. Markers are controls in Panel2 named "pb" plus the bookmark number, and only those
''' whose file matches the selected tab's menu item are moved. Refresh_Bookmark_locations and
''' Refresh_lblCurrLine cache the first visible line and its pixel offset in the _ext fields, which
''' Smooth_Scroll_Align and Refresh_Rectangle then reuse. The Adjust_ routines shift stored line
''' numbers after an insert, delete or block move and then redraw.
''' </summary>
Module BookMarks

    Friend Const Bookmark_Last As Integer = 15

    ''' <summary>
    ''' Cached by Refresh_Bookmark_locations and Refresh_lblCurrLine so later calls can reuse the
    ''' last computed scroll position without measuring the box again.
    ''' </summary>
    Friend char_inx_ext As Integer, firstLine_ext As Integer, Mod_Y1_ext As Integer
    Friend Len_tooltip_Max As Integer = 60
    ''' <summary>
    ''' Guards against re-entry: setting SelectionStart below can raise events that call this sub
    ''' again, and the flag makes such a nested call return at once.
    ''' </summary>
    Private Smooth_Scroll_Align_in_process As Boolean = False

    Friend Sub Smooth_Scroll_Align(ByVal check_FW As Boolean, ByVal restore_sel As Boolean, _
                                   Optional ByVal use_ext As Boolean = False)
        If Smooth_Scroll_Align_in_process Then
            Exit Sub
        End If
        ' With check_FW set, alignment is only done for a fixed-width font, where every line has
        ' the same height.
        If check_FW Then
            If Not FixedWidthFont Then
                Exit Sub
            End If
        End If

        Smooth_Scroll_Align_in_process = True

        With frmPgmEditWindow
            ' The user's selection is saved first, because the alignment step moves the caret.
            Dim sel_start_stored As Integer = .Current_rtb.SelectionStart
            Dim sel_length_stored As Integer = .Current_rtb.SelectionLength

            Dim char_inx As Integer, firstLine As Integer, Mod_Y1 As Integer
            ' use_ext reuses the values cached by the last refresh instead of measuring the box
            ' again.
            If use_ext Then
                char_inx = char_inx_ext
                Mod_Y1 = Mod_Y1_ext
            Else
                If Current_rtb_TextLengthIni < rtbLen_2MB Then
                    'char index for first visible char within .Current_rtb:
                    char_inx = .Current_rtb.GetCharIndexFromPosition(New Point(0, 0))
                Else
                    char_inx = FirstVisibleLine.GetFirstCharIndexFromFromFirstVisibleLine(.Current_rtb)
                End If
                firstLine = .Current_rtb.GetPositionFromCharIndex(char_inx).Y
                ' VB Mod keeps the sign of the left operand; with a line height of 16 and a first
                ' line at Y = -5, Mod_Y1 is -5, meaning that line is partly scrolled off the top.
                Mod_Y1 = firstLine Mod Font_Height_SessionFixed
            End If

            If Mod_Y1 <> 0 Then
                ' Very first visible line is not exactly on Top
                ' Scroll a tiny bit more, so it is
                .Current_rtb.SelectionStart = char_inx
            End If

            ' Without this the caret would stay at the first visible character after an alignment.
            If restore_sel Then
                .Current_rtb.SelectionStart = sel_start_stored
                .Current_rtb.SelectionLength = sel_length_stored
            End If
        End With

        Smooth_Scroll_Align_in_process = False

    End Sub

    ''' <summary>
    ''' Valid numbers are 1 to Bookmark_Last (15); a bookmark counts as set when its Str_Config slot
    ''' is non-empty.
    ''' </summary>
    Friend Function Bookmark_Active(ByVal num As Integer) As Boolean
        If num >= 1 And num <= Bookmark_Last Then
            Return (Str_Config(50 + num) <> "")
        End If
        Return False
    End Function
    Friend Function Get_Bookmark_File_Name(ByVal num As Integer) As String
        Dim i As Integer
        Dim s As String = ""
        ' i >= 2 requires at least one character before the first delimiter; an empty slot or an
        ' empty name gives "".
        i = InStr(Str_Config(50 + num), TRFP_delim)
        If i >= 2 Then
            s = Left(Str_Config(50 + num), i - 1)
        End If
        Return s
    End Function
    ''' <summary>
    ''' Reads the second field and clamps it to 1 through the current box's line count; a missing or
    ''' non-numeric field gives 1. Example: a stored 500 in a 120-line box returns 120.
    ''' </summary>
    Friend Function Get_Bookmark_Line_number(ByVal num As Integer) As Integer
        Dim i As Integer, j As Integer
        Dim s As String = ""
        i = InStr(Str_Config(50 + num), TRFP_delim)
        If i >= 2 Then
            j = InStr(i + 1, Str_Config(50 + num), TRFP_delim)
            If j > 0 Then
                s = Mid(Str_Config(50 + num), i + 1, j - i - 1)
                If IsNumeric(s) Then
                    With frmPgmEditWindow
                        Dim n As Integer = CInt(s)
                        ' The line index of the last character plus 1 is the number of lines in
                        ' the box.
                        Dim Max As Integer = .Current_rtb.GetLineFromCharIndex(.Current_rtb.TextLength) + 1
                        If n < 1 Then
                            n = 1
                        ElseIf n > Max Then
                            n = Max
                        End If
                        Return n
                    End With
                End If
            End If
        End If
        Return 1
    End Function
    Friend Sub Update_Bookmark_Str_Config(ByVal bkmk_num As Integer, ByVal line_delta As Integer)
        Dim Bmk_Elements() As String = Split(Str_Config(50 + bkmk_num), TRFP_delim)
        Dim line_num As Integer = CInt(Bmk_Elements(1))
        Dim new_line_num As Integer = line_num + line_delta
        If new_line_num < 1 Then new_line_num = 1
        Bmk_Elements(1) = CStr(new_line_num)
        Str_Config(50 + bkmk_num) = Bmk_Elements(0) & TRFP_delim & Bmk_Elements(1) & TRFP_delim _
                                    & Bmk_Elements(2) & TRFP_delim
    End Sub
    Friend Sub Adjust_Bookmark_Line(ByVal line_delta As Integer)
        With frmPgmEditWindow
            If line_delta = 0 Then Exit Sub
            Dim curr_line_num As Integer = .Current_rtb.GetLineFromCharIndex(SelectionStart_init_Bmk) + 1
            For Each c As Control In .Panel2.Controls
                If Left(c.Name, 2) = "pb" Then
                    Dim b As Integer = CInt(Mid(c.Name, 3))
                    If frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name = Get_Bookmark_File_Name(b) Then
                        Dim line_num As Integer = Get_Bookmark_Line_number(b)
                        If curr_line_num < line_num Or SelectionStart_init_Bmk = 0 Then
                            Call Update_Bookmark_Str_Config(b, line_delta)
                            ' Redraws after each bookmark that moves, so the markers match the
                            ' stored line numbers.
                            Call Refresh_Bookmark_locations()
                        End If
                    End If
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Same shift as Adjust_Bookmark_Line, applied to the change-bar line numbers of the selected
    ''' tab.
    ''' </summary>
    Friend Sub Adjust_LineChange_Bars(ByVal line_delta As Integer)
        With frmPgmEditWindow
            If line_delta = 0 Then Exit Sub
            Dim curr_line_num As Integer = .Current_rtb.GetLineFromCharIndex(SelectionStart_init_Bmk) + 1
            Dim line_num As Integer
            ' Str_Config(78) gives the number of change-bar slots per tab; a 0 in a slot marks the
            ' end of the used entries, which is why the loop exits there.
            Dim num_of_changelines As Integer = CInt(Str_Config(78))
            Dim blnChange As Boolean = False
            Dim n As Integer
            For n = 0 To num_of_changelines - 1
                line_num = LineChange_LnNum(tab_num_sel, n)
                If line_num <> 0 Then
                    If curr_line_num < line_num Or SelectionStart_init_Bmk = 0 Then
                        Dim new_line_num As Integer = line_num + line_delta
                        If new_line_num < 1 Then new_line_num = 1
                        LineChange_LnNum(tab_num_sel, n) = new_line_num
                        blnChange = True
                    End If
                Else
                    Exit For
                End If
            Next
            ' The bars are redrawn once, and only if at least one line number changed.
            If blnChange Then
                Call LineChange_Bars.Refresh_File_LineChange_Bars(False)
            End If
        End With

    End Sub

    ''' <summary>
    ''' After a block of SelectedText_Line_count_init lines moves from Line_Num_init_Bmk_From to
    ''' Line_Num_init_Bmk_To, shifts the bars between the two positions. Example: 2 lines moved from
    ''' 3 to 10 take a bar at 7 or at 10 back to 5 or 8, while a bar at 12 stays. In an upward move
    ''' past a bar, the bar goes down by the count.
    ''' </summary>
    Friend Sub Adjust_LineChange_Bars_Move()
        With frmPgmEditWindow
            Dim line_num As Integer
            Dim line_delta As Integer = 0
            Dim num_of_changelines As Integer = CInt(Str_Config(78))
            Dim n As Integer
            For n = 0 To num_of_changelines - 1
                line_num = LineChange_LnNum(tab_num_sel, n)
                line_delta = 0
                If line_num <> 0 Then
                    If Line_Num_init_Bmk_From < line_num And _
                       Line_Num_init_Bmk_To < line_num Then
                        Continue For
                    ElseIf Line_Num_init_Bmk_From < line_num And _
                                Line_Num_init_Bmk_To = line_num Then
                        line_delta = -(SelectedText_Line_count_init)
                    ElseIf Line_Num_init_Bmk_From < line_num And _
                                Line_Num_init_Bmk_To > line_num Then
                        line_delta = -(SelectedText_Line_count_init)
                    ElseIf Line_Num_init_Bmk_From > line_num And _
                                Line_Num_init_Bmk_To > line_num Then
                        Continue For
                    ElseIf Line_Num_init_Bmk_From > line_num And _
                                Line_Num_init_Bmk_To = line_num Then
                        Continue For
                    ElseIf Line_Num_init_Bmk_From > line_num And _
                                Line_Num_init_Bmk_To < line_num Then
                        line_delta = SelectedText_Line_count_init
                    End If
                    LineChange_LnNum(tab_num_sel, n) = line_num + line_delta
                    ' Unlike Adjust_LineChange_Bars, this redraws once for every bar it handles.
                    Call LineChange_Bars.Refresh_File_LineChange_Bars(False)
                Else
                    Exit For
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Applies the block-move rules of Adjust_LineChange_Bars_Move to the current file's bookmarks,
    ''' rewriting each one it reaches and redrawing after each.
    ''' </summary>
    Friend Sub Adjust_Bookmark_Line_Move()
        With frmPgmEditWindow
            Dim line_num As Integer
            Dim line_delta As Integer = 0
            For Each c As Control In .Panel2.Controls
                If Left(c.Name, 2) = "pb" Then
                    Dim b As Integer = CInt(Mid(c.Name, 3))
                    If frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name = Get_Bookmark_File_Name(b) Then
                        line_num = Get_Bookmark_Line_number(b)
                        line_delta = 0
                        If Line_Num_init_Bmk_From < line_num And _
                           Line_Num_init_Bmk_To < line_num Then
                            Continue For
                        ElseIf Line_Num_init_Bmk_From < line_num And _
                                    Line_Num_init_Bmk_To = line_num Then
                            line_delta = -(SelectedText_Line_count_init)
                        ElseIf Line_Num_init_Bmk_From < line_num And _
                                    Line_Num_init_Bmk_To > line_num Then
                            line_delta = -(SelectedText_Line_count_init)
                        ElseIf Line_Num_init_Bmk_From > line_num And _
                                    Line_Num_init_Bmk_To > line_num Then
                            Continue For
                        ElseIf Line_Num_init_Bmk_From > line_num And _
                                    Line_Num_init_Bmk_To = line_num Then
                            Continue For
                        ElseIf Line_Num_init_Bmk_From > line_num And _
                                    Line_Num_init_Bmk_To < line_num Then
                            line_delta = SelectedText_Line_count_init
                        End If
                        Call Update_Bookmark_Str_Config(b, line_delta)
                        Call Refresh_Bookmark_locations()
                    End If
                End If
            Next
        End With

    End Sub

    ''' <summary>
    ''' Returns the third field only when it holds exactly four numbers separated by single spaces;
    ''' anything else gives "".
    ''' </summary>
    Friend Function Get_Bookmark_Positions(ByVal num As Integer) As String
        Dim Bmk_Elements() As String = Split(Str_Config(50 + num), TRFP_delim)
        If UBound(Bmk_Elements) >= 2 Then
            Dim Bmk_Posns As String = Bmk_Elements(2)
            Dim Bmk_Fields() As String = Split(Bmk_Posns, " ")
            If Bmk_Fields.Length = 4 Then
                Dim i As Integer
                For i = 0 To 3
                    If Not IsNumeric(Bmk_Fields(i)) Then
                        Return ""
                    End If
                Next
                Return Bmk_Posns
            End If
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Finds the first visible line and its pixel offset, caches them, places the current-line
    ''' label, then places each marker of the current file beside its line.
    ''' </summary>
    Friend Sub Refresh_Bookmark_locations()
        With frmPgmEditWindow
            Dim char_inx As Integer
            If Current_rtb_TextLengthIni < rtbLen_2MB Then
                'char index for first visible char within .Current_rtb:
                char_inx = .Current_rtb.GetCharIndexFromPosition(New Point(0, 0))
            Else
                ' Texts at or above rtbLen_2MB use the FirstVisibleLine helper rather than the
                ' pixel hit-test above.
                char_inx = FirstVisibleLine.GetFirstCharIndexFromFromFirstVisibleLine(.Current_rtb)
            End If
            char_inx_ext = char_inx
            Dim firstLine As Integer = .Current_rtb.GetLineFromCharIndex(char_inx)
            Dim firstLine_y As Integer = .Current_rtb.GetPositionFromCharIndex(char_inx).Y
            Dim Mod_Y1 As Integer = firstLine_y Mod Font_Height_SessionFixed
            Dim line_dly As Integer
            Call Refresh_lblCurrLine(firstLine, Mod_Y1)
            For Each c As Control In .Panel2.Controls
                If Left(c.Name, 2) = "pb" Then
                    Dim b As Integer = CInt(Mid(c.Name, 3))
                    If frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name = Get_Bookmark_File_Name(b) Then
                        Dim line_num As Integer = Get_Bookmark_Line_number(b)
                        Dim dly As Integer = line_num - 1 - firstLine
                        ' Pixel top of the bookmark's line: lines below the first visible one
                        ' times the line height, plus the partial-scroll offset.
                        line_dly = dly * Font_Height_SessionFixed + Mod_Y1
                        ' Markers up to 15 pixels above the top edge stay visible; those further
                        ' up are hidden, while markers below the visible area are not hidden here.
                        If line_dly >= -15 Then
                            c.Location = New Point(0, line_dly + (Font_Height_SessionFixed - .pb1.Height) \ 2 - 1)
                            c.Visible = True
                        Else
                            c.Visible = False
                        End If
                    End If
                End If
            Next
        End With
    End Sub
    ''' <summary>
    ''' Always caches the first line and offset for Smooth_Scroll_Align and Refresh_Rectangle, even
    ''' when the label itself is not moved.
    ''' </summary>
    Friend Sub Refresh_lblCurrLine(ByVal firstLine As Integer, ByVal Mod_Y1 As Integer)
        With frmPgmEditWindow
            firstLine_ext = firstLine
            Mod_Y1_ext = Mod_Y1
            ' The label is placed only when Str_Config(38) converts to False.
            If CBool(Str_Config(38)) = False Then
                Dim line_dly As Integer
                Dim dly As Integer = .Line_number - 1 - firstLine
                line_dly = dly * Font_Height_SessionFixed + Mod_Y1
                .lblCurrLine.Location = New Point(0, line_dly + (Font_Height_SessionFixed - .lblCurrLine.Height) \ 2 - 1)
                ' Keeps the label behind its sibling controls.
                .lblCurrLine.SendToBack()
            End If
        End With
    End Sub
    ''' <summary>
    ''' Relies on the values cached by the last Refresh_lblCurrLine, so that must run first or the
    ''' outline is drawn at a stale place.
    ''' </summary>
    Friend Sub Refresh_Rectangle()
        ' refresh Rectangle
        With frmPgmEditWindow
            ' A value of "-1" turns the current-line outline off, leaving only the repaint.
            If Str_Config(42) <> "-1" Then
                Dim curr_firstLine As Integer = .Line_number - 1 - firstLine_ext
                Dim line_dly As Integer = curr_firstLine * Font_Height_SessionFixed + Mod_Y1_ext
                ' Repainting first erases any earlier outline; a shape drawn this way is not kept,
                ' so the next repaint of the box removes it.
                .Current_rtb.Refresh()
                If gx IsNot Nothing Then gx.Dispose()
                gx = .Current_rtb.CreateGraphics()
                gx.DrawRectangle(Rectangle_Pen, 0, line_dly - 2, .Current_rtb.Width - 18, Font_Height_SessionFixed + 2)
            Else
                .Current_rtb.Refresh()
            End If
        End With
    End Sub
End Module
