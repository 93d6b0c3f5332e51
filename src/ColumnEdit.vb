Option Explicit On
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Module ColumnEdit
    ''' <summary>
    ''' Cleared while column mode owns the caret, and set again on exit and around the text
    ''' replacement in Edit_Columns.
    ''' </summary>
    Friend MM_SelectionLength_Enable As Boolean
    ''' <summary>
    ''' Width in pixels of the last painted block, never below 1.
    ''' </summary>
    Friend rectW As Integer

    ''' <summary>
    ''' Leaves column mode for the current tab and does nothing if it is not active. Pass send_keys
    ''' False to suppress the Alt key pair.
    ''' </summary>
    Friend Sub Clear_MM_Mode(Optional ByVal send_keys As Boolean = True)
        With frmPgmEditWindow
            If MM_Mode(tab_num_sel) Then
                MM_Mode(tab_num_sel) = False
                MM_BlockSelected(tab_num_sel) = False
                MM_SelectionLength_Enable = True

                ' The shading is drawn with CreateGraphics and is not part of the control's own
                ' paint, so a refresh is what erases it.
                .Current_rtb.Refresh()

                ' Alt is sent only when the form is active, because SendKeys goes to whichever
                ' window has focus. It is also sent only for blocks made with Shift+Alt+arrows.
                If frmPgmEditWindow.Form_Active And
                    MM_Arrow_Selection(tab_num_sel) And send_keys Then
                    'Ruler sometimes flashes at the right hand when exiting column mode.
                    SendKeys.SendWait("%") 'After Alt+minus is released (after col ASelection is made), the menu is sent to app and is processed. Shown as a flash of Menu line of the ruler at the right hand end. To avoid that, make it avaliable and send SendKeys.SendWait("%")
                    SendKeys.SendWait("%") 'Sending the Alt again will make the system available normally.
                End If

                ' Cleared even when send_keys is False, so the next block is not treated as
                ' arrow-made.
                MM_Arrow_Selection(tab_num_sel) = False

            End If
        End With
    End Sub

    ''' <summary>
    ''' Starts a block on the first call and extends it on later ones. ColumnMode is "MouseMove" or
    ''' "ArrowKey", and key_code is used only for arrows. Any runtime error leaves column mode.
    ''' </summary>
    Friend Sub Process_Current_rtb_Alt_MouseMove(ByVal mouse_posn As Point, ByVal key_code As String, ByVal ColumnMode As String)
        On Error GoTo MsgBox
        With frmPgmEditWindow
            Dim line_num As Integer
            Dim St_pos, en_pos, block_len As Integer

            If ColumnMode = "MouseMove" Then
                Dim selection_char_posn As Integer

                selection_char_posn = .Current_rtb.GetCharIndexFromPosition(mouse_posn)

                ' The pointer over the current ordinary selection, including its end, starts no
                ' block. A bare caret is no selection.
                If .Current_rtb.SelectionLength > 0 AndAlso selection_char_posn >= .Current_rtb.SelectionStart AndAlso selection_char_posn <= .Current_rtb.SelectionStart + .Current_rtb.SelectionLength Then
                    Exit Sub
                End If
            End If

            'Start column
            MM_Mode(tab_num_sel) = True

            ' The ordinary selection is collapsed because the block is held as pixel positions,
            ' not as a selection.
            .Current_rtb.SelectionLength = 0
            MM_SelectionLength_Enable = False


            Dim left_position As Point

            ' Anchors are stored relative to character 0 so they stay valid after scrolling.
            ' Paint_Column_Block adds this offset back.
            left_position = .Current_rtb.GetPositionFromCharIndex(0)
            Dim left_position_int As Integer = left_position.X
            Dim top_position_int As Integer = left_position.Y

            If MM_BlockSelected(tab_num_sel) = False Then
                If ColumnMode = "MouseMove" Then
                    Do
                        St_pos = .Current_rtb.SelectionStart
                        en_pos = .Current_rtb.GetCharIndexFromPosition(New Point(mouse_posn.X, 0)) 'Increase selection by one space
                        line_num = .Current_rtb.GetPositionFromCharIndex(en_pos).Y 'Get the line number from end position
                        'Is the cursor at the begining of the last line
                        block_len = line_num Mod Font_Height_SessionFixed 'Get the difference (basically until the new line char)
                        If block_len <> 0 Then
                            .Current_rtb.SelectionStart = en_pos 'Select until end of the line
                            .Current_rtb.SelectionStart = St_pos 'Go back to the beginning

                            Exit Do
                        End If

                        Exit Do
                    Loop
                End If

                If ColumnMode = "MouseMove" Then
                    MM_curr_posn(tab_num_sel) = mouse_posn

                    ' The pointer is snapped to the character grid measured from character 0. With
                    ' width 8 and offset 0, X 29 gives x_adj 5, so the cell edge is 24.
                    Dim x_adj As Integer = (mouse_posn.X - left_position_int) Mod Font_Width_SessionFixed
                    Dim y_adj As Integer = (mouse_posn.Y - top_position_int) Mod Font_Height_SessionFixed

                    MM_curr_posn(tab_num_sel).X -= x_adj + left_position_int
                    MM_curr_posn(tab_num_sel).Y -= y_adj + top_position_int
                    MM_start_posn(tab_num_sel) = MM_curr_posn(tab_num_sel)


                    Dim line_count As Integer = .Current_rtb.GetLineFromCharIndex(.Current_rtb.TextLength - 1) + 1 'Total number of lines; adding 1 is done to make the count to start from 1 instead of 0
                    Dim current_line As Integer = MM_start_posn(tab_num_sel).Y \ Font_Height_SessionFixed + 1

                    ' A pointer below the text is pulled up to the last line. With 10 lines and
                    ' the pointer on row 13, it moves up 3 rows.
                    If current_line > line_count Then
                        MM_curr_posn(tab_num_sel).Y -= (current_line - line_count) * Font_Height_SessionFixed
                        MM_start_posn(tab_num_sel) = MM_curr_posn(tab_num_sel)
                    End If
                ElseIf ColumnMode = "ArrowKey" Then
                    ' An arrow block starts at the caret, converted to the same origin as mouse
                    ' anchors.
                    MM_start_posn(tab_num_sel) = .Current_rtb.GetPositionFromCharIndex(.Current_rtb.SelectionStart)
                    MM_start_posn(tab_num_sel).X -= left_position_int
                    MM_start_posn(tab_num_sel).Y -= top_position_int

                    ' The first arrow press already moves the current corner one step from the
                    ' start.
                    MM_curr_posn(tab_num_sel) = Get_Next_Arrow_posn(key_code, MM_start_posn(tab_num_sel))
                    .Current_rtb.SelectionStart = .Current_rtb.SelectionStart 'Remove incorrect selection made
                End If
            Else
                'End column
                If ColumnMode = "MouseMove" Then
                    ' Only the current corner moves, and the start anchor stays fixed.
                    MM_curr_posn(tab_num_sel) = mouse_posn
                    Dim x_offset As Integer = (mouse_posn.X - left_position_int) Mod Font_Width_SessionFixed
                    Dim y_offset As Integer = (mouse_posn.Y - top_position_int) Mod Font_Height_SessionFixed
                    MM_curr_posn(tab_num_sel).X -= x_offset + left_position_int
                    MM_curr_posn(tab_num_sel).Y -= y_offset + top_position_int

                    Dim line_count_e As Integer = .Current_rtb.GetLineFromCharIndex(.Current_rtb.TextLength - 1) + 1 'Total number of lines; adding 1 is done to make the count to start from 1 instead of 0
                    Dim current_line_e As Integer = MM_curr_posn(tab_num_sel).Y \ Font_Height_SessionFixed + 1

                    ' The same clamp as for the start, but only the current corner is adjusted.
                    If current_line_e > line_count_e Then
                        MM_curr_posn(tab_num_sel).Y -= (current_line_e - line_count_e) * Font_Height_SessionFixed
                    End If
                ElseIf ColumnMode = "ArrowKey" Then
                    ' Each arrow press moves the current corner one cell.
                    MM_curr_posn(tab_num_sel) = Get_Next_Arrow_posn(key_code, MM_curr_posn(tab_num_sel))

                    .Current_rtb.SelectionStart = .Current_rtb.SelectionStart 'Remove incorrect selection made
                End If
            End If

            If ColumnMode = "MouseMove" Then
                Paint_Column_Block("Mouse")
            Else
                Paint_Column_Block("Arrow")
            End If
        End With

        Exit Sub
MsgBox:
        ' This also sends the Alt pair when the block was made with arrows.
        Clear_MM_Mode()
    End Sub

    ''' <summary>
    ''' Erases the old shading, then fills the rectangle spanned by both anchors. Setting
    ''' MM_BlockSelected makes later moves extend the block instead of restarting it.
    ''' </summary>
    Friend Sub Paint_Column_Block(ByVal ColumnPaintMode As String)
        With frmPgmEditWindow

            Dim h As Integer

            'colo current_color transparency region
            .Current_rtb.Refresh()
            rectW = Math.Abs(MM_start_posn(tab_num_sel).X - MM_curr_posn(tab_num_sel).X)

            ' A zero-width block still shows as a thin bar marking the insertion column.
            If rectW < 1 Then rectW = 1 'Make at least 1 col

            ' One line height is added so a single-row block is one line tall. Y 0 to 32 with
            ' height 16 gives 48, three rows.
            h = Math.Abs(MM_start_posn(tab_num_sel).Y - MM_curr_posn(tab_num_sel).Y) + Font_Height_SessionFixed

            Dim left_position As Point

            left_position = .Current_rtb.GetPositionFromCharIndex(0)
            Dim left_position_int As Integer = left_position.X
            Dim top_position_int As Integer = left_position.Y

            Dim x As Integer = Math.Min(MM_start_posn(tab_num_sel).X, MM_curr_posn(tab_num_sel).X)
            Dim y As Integer = Math.Min(MM_start_posn(tab_num_sel).Y, MM_curr_posn(tab_num_sel).Y)
            If gx IsNot Nothing Then gx.Dispose()
            gx = .Current_rtb.CreateGraphics
            gx.FillRectangle(semiTransBrush, x + left_position_int, y + top_position_int, rectW, h)

            MM_BlockSelected(tab_num_sel) = True
        End With
    End Sub

End Module
