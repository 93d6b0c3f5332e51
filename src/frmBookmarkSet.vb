' Lets the user set numbered bookmarks 1–9, and A–F when frmPgmEditWindow.mnuA_F is checked, in
' the program editor. Each label maps to config slot 50 plus its number, so slots run from 51 to
' 65. A button click records the caret's file, 1-based line and position fields in that slot. It
' also colours the matching editor toolbar item green and sets that item's tooltip to the file
' name, the line number and a shortened copy of the line. Add_Bookmark_Line_Text_to_ToolTip
' rebuilds those tooltips from the stored slots for the file in the selected tab.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.ComponentModel
Imports NetSpell.SpellChecker
Imports System.IO
Imports System.Text.Encoding
Friend Class frmBookmarkSet
    Inherits System.Windows.Forms.Form
    Private Sub frmBookmarkSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim shw_A_F As Boolean

        ' btn10 to btn15 are shown only when mnuA_F is checked, and the form is 490 wide with them
        ' or 315 wide without them.
        shw_A_F = frmPgmEditWindow.mnuA_F.Checked
        Me.btn10.Visible = shw_A_F : Me.btn11.Visible = shw_A_F : Me.btn12.Visible = shw_A_F
        Me.btn13.Visible = shw_A_F : Me.btn14.Visible = shw_A_F : Me.btn15.Visible = shw_A_F
        If shw_A_F Then
            Me.Width = 490
        Else
            Me.Width = 315
        End If

        Dim str As String

        For Each tbi As ToolStripButton In Me.Set_ToolStrip1.Items
            str = tbi.Text
            ' Letters map to numbers by character code: "A" is 65 - 55 = 10 and "F" is 15, so a
            ' nonempty Str_Config(51..65) marks a bookmark that is already set.
            If Not IsNumeric(str) Then str = CStr(Asc(str) - 55)
            If Str_Config(50 + CInt(str)) <> "" Then tbi.BackColor = LightGreen
        Next tbi

    End Sub
    Private Sub frmBookmarkSet_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close means this instance cannot be shown again.
        Me.Dispose()

    End Sub
    Private Sub frmBookmarkSet_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Open_Bookmark_Help()
    End Sub
    Private Sub frmBookmarkSet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            Open_Bookmark_Help()
        End If
    End Sub
    Friend Sub Set_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, btn9.Click, btn10.Click, btn11.Click, btn12.Click, btn13.Click, btn14.Click, btn15.Click
        Dim str As String
        ' The sender's string form is the label that Set_btn_Sub compares with the text of the
        ' editor's toolbar items.
        str = sender.ToString
        If tab_num_sel = 0 Then
            MsgBox("No files are open")
        Else
            Set_btn_Sub(str)
        End If

        ' The dialog closes with OK even when no file is open and nothing was set.
        Me.DialogResult = Windows.Forms.DialogResult.OK ' close the dialog Box

    End Sub
    Friend Sub Set_btn_Sub(ByVal Bk_Text As String)
        ' Checked again because Set_btn_Sub is Friend and can be called without going through the
        ' button handler.
        If tab_num_sel = 0 Then
            MsgBox("No files are open")
        Else
            Dim StrP_ As String = ""
            Dim Newln, LastCharIndex As Integer
            Dim Context_New_file_Name As String
            With frmPgmEditWindow
                For Each TSI As ToolStripItem In .ToolStrip1.Items
                    StrP_ = TSI.Text
                    ' Only single-character items from 1 to 9 or A to F are bookmark items, and
                    ' all others jump to NxtP_.
                    If Len(StrP_) <> 1 OrElse Not (Asc(StrP_) >= Asc("1") And Asc(StrP_) <= Asc("9") Or Asc(StrP_) >= Asc("A") And Asc(StrP_) <= Asc("F")) Then GoTo NxtP_

                    If Not IsNumeric(StrP_) Then StrP_ = CStr(Asc(StrP_) - 55)

                    If TSI.Text = Bk_Text Then
                        TSI.BackColor = LightGreen
                        ' Newln is the character index where the caret's line starts.
                        ' Get_Next_Line_New receives Newln plus one and LastCharIndex plus one,
                        ' and LastCharIndex is still 0 here.
                        Newln = .Current_rtb.GetFirstCharIndexOfCurrentLine
                        Dim Str_In As String = .Current_rtb.Text
                        Dim Str_out As String = Get_Next_Line_New(Str_In, Newln + 1, LastCharIndex + 1)

                        Dim Str_line_Tooltip As String = ""
                        If Str_out <> "" Then
                            Str_line_Tooltip = Trim(Replace(Str_out, vbLf, ""))
                        End If

                        Dim Len_str_line_Tooltip As String = ""
                        ' Example: if Len_tooltip_Max is 40 and the line has 55 characters, the
                        ' first 40 are kept, trailing spaces are cut and "..." is appended.
                        ' Shorter lines get no suffix.
                        If Len(Str_line_Tooltip) > Len_tooltip_Max Then Len_str_line_Tooltip = "..."
                        Str_line_Tooltip = RTrim(Strings.Left(Str_line_Tooltip, Len_tooltip_Max))
                        Str_line_Tooltip = Str_line_Tooltip & Len_str_line_Tooltip

                        Context_New_file_Name = frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name
                        Dim New_File_Line As Integer
                        ' GetLineFromCharIndex is zero-based, so one is added to get the line
                        ' number that is shown and stored.
                        New_File_Line = .Current_rtb.GetLineFromCharIndex(.Current_rtb.SelectionStart) + 1

                        TSI.ToolTipText = Path.GetFileName(Context_New_file_Name) & "  Ln " & New_File_Line & "    " & Str_line_Tooltip

                        If Add_Color_to_Rtf OrElse Highlight_Active(tab_num_sel) Then Smooth_Scroll_Align(False, True, False)
                        Dim Pos_Parts As String() = Split(Get_Current_Positions(.Current_rtb), " ")
                        ' The first position field becomes relative to the line start: 1250 with
                        ' the line starting at 1200 is stored as 50. Split must yield at least
                        ' four parts.
                        Pos_Parts(0) = CInt(Pos_Parts(0)) - Newln
                        Dim New_Str As String = Pos_Parts(0) & " " & Pos_Parts(1) & " " & Pos_Parts(2) & " " & Pos_Parts(3)

                        ' The stored record holds the file name, the line number and the four
                        ' position fields, each followed by TRFP_delim.
                        Str_Config(50 + CInt(StrP_)) = Context_New_file_Name & TRFP_delim & New_File_Line & TRFP_delim & New_Str & TRFP_delim
                        Exit For
                    End If
NxtP_:
                Next TSI
                ' After Exit For, StrP_ still holds the matched item's number, so the Panel2
                ' control named pb plus that number, for example pb10 for A, is raised and the
                ' bookmark locations are redrawn.
                For Each cntl As Control In .Panel2.Controls
                    If cntl.Name = "pb" & StrP_ Then
                        cntl.BringToFront()
                        Refresh_Bookmark_locations()
                        Exit For
                    End If
                Next cntl
            End With
        End If
    End Sub
    Friend Sub Add_Bookmark_Line_Text_to_ToolTip()
        With frmPgmEditWindow
            Dim StrP_ As String = ""
            Dim LastCharIndex As Integer
            For Each TSI As ToolStripItem In .ToolStrip1.Items
                StrP_ = TSI.Text
                If Len(StrP_) <> 1 OrElse Not (Asc(StrP_) >= Asc("1") And Asc(StrP_) <= Asc("9") Or Asc(StrP_) >= Asc("A") And Asc(StrP_) <= Asc("F")) Then GoTo NxtP_
                If Not IsNumeric(StrP_) Then StrP_ = CStr(Asc(StrP_) - 55)

                ' Only bookmarks that are set and belong to the file in the selected tab are
                ' refreshed. Because And evaluates both sides, Get_Bookmark_File_Name runs for
                ' empty slots too.
                If Str_Config(50 + CInt(StrP_)) <> "" And frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name = Get_Bookmark_File_Name(StrP_) Then
                    Dim Bkmk_vb_Rtb As Integer = Get_Bookmark_Line_number(StrP_)
                    ' The stored line number is 1-based, so one is subtracted before finding that
                    ' line's first character index in the current text.
                    Dim Newln As Integer = .Current_rtb.GetFirstCharIndexFromLine(Bkmk_vb_Rtb - 1)
                    Dim Str_out As String
                    Str_out = Get_Next_Line_New(.Current_rtb.Text, Newln + 1, LastCharIndex + 1)

                    Dim Str_line_Tooltip As String = ""
                    If Str_out <> "" Then
                        Str_line_Tooltip = Trim(Replace(Str_out, vbLf, ""))
                    End If

                    Dim Len_str_line_Tooltip As String = ""
                    If Len(Str_line_Tooltip) > Len_tooltip_Max Then Len_str_line_Tooltip = "..."
                    Str_line_Tooltip = RTrim(Strings.Left(Str_line_Tooltip, Len_tooltip_Max))
                    Str_line_Tooltip = Str_line_Tooltip & Len_str_line_Tooltip

                    ' The tooltip has the same layout as the one Set_btn_Sub builds, but it uses
                    ' the stored line rather than the caret line.
                    TSI.ToolTipText = Path.GetFileName(frmPgmEdit_RTB.TS_MenuItem(tab_num_sel).Name) & "  Ln " & Bkmk_vb_Rtb & "    " & Str_line_Tooltip

                End If
NxtP_:
            Next TSI

        End With
    End Sub
End Class
