' Moves the editor caret to a line and column the user enters, where columns count tab characters
' expanded to tab stops. ButtonOK_Click checks the inputs against the current editor text and
' saves them to Str_Config(92) and (93) so the next Load prefills them. It then turns the display
' column into a character offset with Get_GoTo_corrected_col_number, scrolls, and refreshes the
' editor's markers.
Option Strict Off
Option Explicit On
Friend Class frmGoTo
	Inherits System.Windows.Forms.Form
	
	Private Sub frmGoTo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		txtLine.Text = Str_Config(92)
		txtColumn.Text = Str_Config(93)
	End Sub
	
	Private Sub frmGoTo_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dispose()
	End Sub
	
	Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' OrElse skips CInt on non-numeric text, where the conversion would throw.
        If Not IsNumeric(txtLine.Text) OrElse CInt(txtLine.Text) <= 0 Then
            MsgBox("Please enter a positive Line number")
            txtLine.Focus()
            Exit Sub
        End If
        With frmPgmEditWindow
            ' GetLineFromCharIndex is zero-based, so adding one gives the 1-based number of the
            ' last line.
            Dim last_Line_number As Integer = .Current_rtb.GetLineFromCharIndex(.Current_rtb.TextLength) + 1
            If CInt(txtLine.Text) > last_Line_number Then
                MsgBox("Please enter a Line number <= " & last_Line_number)
                txtLine.Focus()
                Exit Sub
            End If
        End With
        If Not IsNumeric(txtColumn.Text) OrElse CInt(txtColumn.Text) <= 0 Then
            MsgBox("Please enter a positive Column number")
            txtColumn.Focus()
            Exit Sub
        End If

        With frmPgmEditWindow
            ' The values are stored before the column is range-checked, so a rejected column is
            ' still remembered the next time the dialog opens.
            Str_Config(92) = Trim(txtLine.Text)
            Str_Config(93) = Trim(txtColumn.Text)

            ' Turns the 1-based line number into the RichTextBox's zero-based line index.
            Dim start_char_index As Integer = .Current_rtb.GetFirstCharIndexFromLine(CInt(Str_Config(92)) - 1)
            Dim ch_pos_orig = start_char_index
            Dim next_pos As Integer = ch_pos_orig + 1
            Dim line_block As String = Get_Next_Line_New(.Current_rtb.Text, ch_pos_orig + 1, next_pos)
            ' The display column of the line's last character position is the upper bound for the
            ' column entry.
            Dim Last_column_number As Integer = Get_GoTo_corrected_col_number(Len(line_block), line_block)
            If CInt(Str_Config(93)) > Last_column_number Then
                MsgBox("Column number > Last column of Line " & Str_Config(92))
                txtColumn.Focus()
                Exit Sub
            End If
            Dim col_index As Integer = 1
            Dim j As Integer
            ' Position 1 is always column 1, so the search starts at 2. If the requested column
            ' falls inside a tab's span, nothing matches and the caret stays at the line start:
            ' for example, column 3 on a line that starts with a tab when TabSize is 4.
            For j = 2 To Len(line_block)
                Dim column_number As Integer = Get_GoTo_corrected_col_number(j, line_block)
                If column_number = CInt(Str_Config(93)) Then
                    col_index = j
                    Exit For
                End If
            Next j

            ' col_index is 1-based within the line, so one is subtracted to get the zero-based
            ' character offset.
            .Current_rtb.SelectionStart = start_char_index + col_index - 1
            .Current_rtb.SelectionLength = 0
            Smooth_Scroll_Align(False, True, False)
            Refresh_Bookmark_locations()
            Refresh_Rectangle()
            Refresh_File_LineChange_Bars(True)

            ' Setting DialogResult closes the dialog when it is shown modally.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        End With

    End Sub
    ''' <summary>
    ''' Returns the display column of position char_num by walking the characters before it, where a
    ''' tab jumps to the next multiple of TabSize plus one. With TabSize 4 and "ab", tab, "c", the
    ''' tab sits in column 3 and advances by 4 - (2 Mod 4) = 2 to column 5, so char_num 4 gives 5.
    ''' </summary>
    Friend Function Get_GoTo_corrected_col_number(ByVal char_num As Integer, ByVal line_block As String) As Integer
        Dim col_index As Integer = 1
        Dim expand_tab_col As Integer
        Dim j As Integer
        For j = 1 To char_num - 1
            If Mid(line_block, j, 1) = Chr(9) Then
                expand_tab_col = TabSize - ((col_index - 1) Mod TabSize)
                col_index = col_index + expand_tab_col
            Else
                col_index = col_index + 1
            End If
        Next
        Return col_index
    End Function

End Class
