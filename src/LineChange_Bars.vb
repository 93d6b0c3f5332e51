Module LineChange_Bars
    ''' <summary>
    ''' Re-read from Str_Config(78) at every entry point, so a changed option takes effect on the
    ''' next call.
    ''' </summary>
    Private NumberOfBars As Integer   ' max 100
    ' show up to 100 file line changes (NumberOfBars) on left sides of tabs 1-100 with vertical bars in panel2
    Private PE_Array_UB_Reduced As Integer = 5000  ' normally the UB of pgmedit_arrays, hard code to adequate value
    ''' <summary>
    ''' The row index is the tab number and the column is the bar slot; slot 0 holds the most
    ''' recently changed line. Values are 1-based line numbers, 0 marks an empty slot, and non-zero
    ''' slots are kept packed at the front.
    ''' </summary>
    Friend LineChange_LnNum(PE_Array_UB_Reduced, 99) As Integer ' line num file is changed or just moved to

    Friend Sub Refresh_File_LineChange_Bars(ByVal use_ext As Boolean)
        ' show up to 100 file line changes on left sides of tabs 1-100 with vertical bars in panel2
        With frmPgmEditWindow
            ' Panel2 is painted through CreateGraphics, so refreshing first wipes the bars from
            ' the previous call before the current set is drawn.
            .Panel2.Refresh()  ' remove most recent bar (BarColor = NoBarColor)
            If tab_num_sel > PE_Array_UB_Reduced Then Exit Sub ' only 5000 Tabs allowed for line change bars
            ' Str_Config(91) holds the bar color as an ARGB integer in text; "-1" means no bars
            ' are drawn.
            If Str_Config(91) <> "-1" Then ' ARGBWhite, not visible
                NumberOfBars = CInt(Str_Config(78))
                If NumberOfBars < 1 Then Exit Sub
                Dim firstLine, mod_Y1, row As Integer
                ' use_ext lets a caller supply the first visible line and pixel offset instead of
                ' measuring Current_rtb.
                If use_ext Then
                    firstLine = firstLine_ext
                    mod_Y1 = Mod_Y1_ext
                Else ' use Current_rtb
                    Dim first_char_index As Integer
                    ' Below rtbLen_2MB, the character at the box's top-left corner is found
                    ' directly; larger texts go through the FirstVisibleLine helper.
                    If Current_rtb_TextLengthIni < rtbLen_2MB Then
                        first_char_index = .Current_rtb.GetCharIndexFromPosition(New Point(0, 0))
                    Else
                        first_char_index = FirstVisibleLine.GetFirstCharIndexFromFromFirstVisibleLine(.Current_rtb)
                    End If
                    firstLine = .Current_rtb.GetLineFromCharIndex(first_char_index)
                    Dim position As Point = .Current_rtb.GetPositionFromCharIndex(first_char_index)
                    Dim Y0 = position.Y
                    ' The remainder of the first visible character's Y by the fixed line height is
                    ' the partial-line offset applied to every bar.
                    mod_Y1 = Y0 Mod Font_Height_SessionFixed
                End If
                Using panel2_graphics As Graphics = .Panel2.CreateGraphics(), curfrontColor As New SolidBrush(Color.FromArgb(CInt(Str_Config(91))))
                    Dim y1 As Integer
                    For i As Integer = 0 To NumberOfBars - 1 ' number of lines with line and bar changes
                        row = LineChange_LnNum(tab_num_sel, i)
                        If row Then
                            ' Stored lines are 1-based and firstLine is 0-based. With row 12,
                            ' firstLine 9, line height 16 and offset 0, the bar starts at (12-1-9)*16
                            ' = 32 pixels. It is 4 pixels wide at x 11 and two pixels taller than a
                            ' line.
                            Dim rowFirstLn As Integer = row - 1 - firstLine
                            y1 = rowFirstLn * Font_Height_SessionFixed + mod_Y1
                            panel2_graphics.FillRectangle(curfrontColor, 11, y1, 4, Font_Height_SessionFixed + 2)
                        Else
                            Exit Sub ' vertical bars added from most recent to oldest so quit if row is 0
                        End If
                    Next i
                End Using
            End If
        End With
    End Sub

    ''' <summary>
    ''' Zeros the first NumberOfBars slots of file_num, so that tab shows no bars until new changes
    ''' are added.
    ''' </summary>
    Friend Sub Clear_File_LineChange_Array(ByVal file_num As Integer)
        If tab_num_sel > PE_Array_UB_Reduced Then Exit Sub ' only 5000 Tabs allowed for line change bars
        With frmPgmEditWindow
            NumberOfBars = CInt(Str_Config(78))
            For j As Integer = 0 To NumberOfBars - 1
                LineChange_LnNum(file_num, j) = 0
            Next
        End With
    End Sub

    Friend Sub Add_File_LineChange_Bar()
        ' Option Line Change Bars add colored bar to 1, 2, 3, ..., NumberOfBars lines on a FIFO basis on line selected
        If tab_num_sel > PE_Array_UB_Reduced Then Exit Sub ' only 5000 Tabs allowed for line change bars
        NumberOfBars = CInt(Str_Config(78))
        If NumberOfBars < 1 Then Exit Sub
        With frmPgmEditWindow
            ' GetLineFromCharIndex is 0-based, so +1 gives the 1-based number kept in
            ' LineChange_LnNum. The default uses the selection start saved before the edit.
            ' Backspace and DeleteToWordStart use the caret after the edit, and both replace
            ' actions use the saved replace start.
            Dim line_num_curr = .Current_rtb.GetLineFromCharIndex(SelectionStart_init_Bmk) + 1
            If SubActionName = SubAction.Backspace OrElse ActionName = Action.DeleteToWordStart Then
                ' get current line # for Backspace
                line_num_curr = .Current_rtb.GetLineFromCharIndex(.Current_rtb.SelectionStart) + 1
            ElseIf ActionName = Action.Replace_text Then
                line_num_curr = .Current_rtb.GetLineFromCharIndex(Sel_Start_init_Replace) + 1
            ElseIf ActionName = Action.Replace_text_All Then
                line_num_curr = .Current_rtb.GetLineFromCharIndex(Sel_Start_init_Replace) + 1
                ' Replace-all resets ActionName here, so later calls fall back to the default line
                ' source.
                ActionName = Action.None ' done
            End If
            If line_num_curr = LineChange_LnNum(tab_num_sel, 0) Then Exit Sub ' same line change (only bars on new lines added)
            Add_File_Line_to_LineNumber_FIFO(line_num_curr)
            Refresh_File_LineChange_Bars(False)
        End With
    End Sub

    Private Sub Add_File_Line_to_LineNumber_FIFO(ByVal line_num_curr As Integer)
        ' norrmally called from Add_File_LineChange_Bar
        NumberOfBars = CInt(Str_Config(78)) ' number of lines to color change
        Dim j, k As Integer
        ' Shifts every slot down by one, from slot NumberOfBars back to slot 1, to free slot 0 for
        ' the new line. Slot NumberOfBars receives the oldest entry and is never drawn.
        For j = NumberOfBars To 1 Step -1
            LineChange_LnNum(tab_num_sel, j) = LineChange_LnNum(tab_num_sel, j - 1)
        Next
        ' now set line # and bar color of current line
        LineChange_LnNum(tab_num_sel, 0) = line_num_curr
        ' Clears any later copy of a line number, so a line edited again moves to the front
        ' instead of showing twice.
        For j = 0 To NumberOfBars - 1
            For k = j + 1 To NumberOfBars
                If LineChange_LnNum(tab_num_sel, j) = LineChange_LnNum(tab_num_sel, k) Then
                    ' not first occurence of line num, >0 => remove line number and line color
                    LineChange_LnNum(tab_num_sel, k) = 0
                End If
            Next k
        Next j
        ' close up blanked lines from above Loop
        For j = NumberOfBars - 1 To 0 Step -1
            If LineChange_LnNum(tab_num_sel, j) = 0 Then
                For k = j To NumberOfBars - 1
                    LineChange_LnNum(tab_num_sel, k) = LineChange_LnNum(tab_num_sel, k + 1)
                Next
                If LineChange_LnNum(tab_num_sel, NumberOfBars) Then LineChange_LnNum(tab_num_sel, NumberOfBars) = 0
            End If
        Next j
    End Sub

End Module
