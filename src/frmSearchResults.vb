' Shows the results of a find-all search as a list and jumps the editor to a chosen hit.
' Update_and_Show_Search_ListBox fills the list from Search_Result_array, which is shared with
' frmPgmEditWindow. A double-click or the View menu hands the selected text and index to
' Find_All_GoTo_Line. That method finds the file and line number, opens or activates the file's
' tab, and selects the next match from that line's start. The Export menu instead copies every
' entry into a new editor document.
Imports System.IO
Imports System.Text.RegularExpressions

Friend Class frmSearchResults


    Private form_loaded As Boolean = False 'used to avoid selecteditem change on-the-fly until set up

    Private Sub frmSearchResults_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Owner = frmPgmEditWindow
        ' The fixed-width list font is half the session font size, so a session size of 20 gives
        ' 10-point Courier New.
        Dim Font_size As Single = Font_Size_SessionFixed / 2

        Dim newFont As New Font("Courier New", Font_size, FontStyle.Regular)

        SearchListBox.Font = newFont

        form_loaded = True

    End Sub

    Private Sub SearchListBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles SearchListBox.SelectedIndexChanged

        ' The selection-changed handler returns in every case and does nothing else.
        If form_loaded Then
            If SearchListBox.SelectedItem Is Nothing Then Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The same handler serves double-clicks and the View menu, and it only proceeds when an item
    ''' is selected.
    ''' </summary>
    Private Sub SearchListBox_DoubleClick() Handles SearchListBox.DoubleClick, mnuView.Click

        If SearchListBox.SelectedItem IsNot Nothing Then FindAll_GoTo()

    End Sub

    Private Sub FindAll_GoTo()
        Dim item_name As String = SearchListBox.SelectedItem
        Dim item_index As Integer = SearchListBox.SelectedIndex 'starts at 0

        Find_All_GoTo_Line(item_name, item_index)

    End Sub

    Friend Sub Find_All_GoTo_Line(ByVal item_name As String, ByVal item_index As Integer)
        'go to Line 1391 in file "C:\Documents and Settings\All Users\Windows XP\Hints & Tips.txt"
        'item_index starts with 0.
        '11-13-05

        Dim temp_index As Integer

        With frmPgmEditWindow

            ' Index 0 is never treated as a hit.
            If item_index = 0 Or item_name = "" Then Exit Sub

            Dim search As String = " - "
            Dim find_line As String = "1"
            Dim find_this_line As Integer
            Dim line_along_with_find As String
            Dim find_file As String
            Dim found As Integer
            Dim found1 As Integer

            If IsNumeric(Strings.Left(item_name, 1)) Then

                ' The file path is everything after the first " - ". For "x - C:\a.txt", InStr
                ' gives 2, and Mid from 2+3 gives "C:\a.txt".
                find_this_line = InStr(Search_Result_array(item_index), search)
                find_file = Mid(Search_Result_array(item_index), find_this_line + Len(search))

            Else

                ' For "   1391 abc", trimming gives "1391 abc", the space is at 5, and find_line
                ' becomes "1391".
                find_line = LTrim(item_name)
                Dim space_index As Integer = InStr(find_line, " ")
                find_line = Strings.Left(find_line, space_index - 1)

                Dim i As Integer
                ' This keeps the last non-indented entry before the selected one. If there is
                ' none, temp_index stays 0.
                For i = 1 To UBound(Search_Result_array)
                    If i < item_index And Strings.Left(Search_Result_array(i), 1) <> " " Then
                        temp_index = i
                    End If
                Next i

                find_this_line = InStr(Search_Result_array(temp_index), search)
                find_file = Mid(Search_Result_array(temp_index), find_this_line + Len(search))

            End If

            If File.Exists(find_file) Then

                ' A file already open in a tab is brought forward. Otherwise a new tab is created
                ' and selected.
                If .TabFileName_Exists(find_file) Then

                    Dim RtbTab_Tag As Integer = .Get_RtbTab_Number(find_file)
                    .Move_Tab_and_Select_if_Needed(RtbTab_Tag, False)

                Else
                    Create_Tab(find_file)

                    .DeSelect_Current_RTB()
                    .Select_Next_RTB(tab_num_UB, False, "0 0 0 0")

                End If

            ElseIf Strings.Left(find_file, 4) <> "New?" Then
                MsgBox("File """ & find_file & """ not found")
                Exit Sub
            End If

            SearchListBox.Focus()

            ' Pending UI events are processed so the newly selected tab's text is available before
            ' it is read.
            My.Application.DoEvents()

            line_along_with_find = .Current_rtb.Text

            found = .Current_rtb.GetFirstCharIndexFromLine(CInt(find_line) - 1)

            If found < 0 Then
                MsgBox("Line " & find_line & " not found")

            Else
                If Option_RegEx Then

                    Dim regex_all As New Regex(Search_Text_Last_FindAll, Search_All_REoptions)
                    ' The regex search starts at the line's first character, so the selected match
                    ' may lie on a later line.
                    Dim m As Match = regex_all.Match(line_along_with_find, found)
                    found1 = 0

                    If m.Success Then
                        found1 = m.Index 'keep this for conditioning, though
                        .Current_rtb.SelectionStart = found1
                        .Current_rtb.SelectionLength = Len(m.ToString)
                    Else
                        ' With no match, the caret is placed at the line start.
                        .Current_rtb.SelectionStart = found
                    End If

                Else 'not regex

                    ' InStr is 1-based, so found+1 starts it at the line's first character, and
                    ' subtracting 1 converts back to a 0-based position. A miss yields -1.
                    found1 = InStr(found + 1, line_along_with_find, Search_Text_Last_FindAll, Search_All_CompareMethod) - 1

                    If found1 >= 0 Then
                        .Current_rtb.SelectionStart = found1
                        .Current_rtb.SelectionLength = Len(Search_Text_Last_FindAll)
                    Else
                        .Current_rtb.SelectionStart = found
                    End If

                End If
                .Current_rtb.Focus()

            End If
        End With
    End Sub

    Friend Sub Update_and_Show_Search_ListBox()

        SearchListBox.Items.Clear()
        SearchListBox.Items.AddRange(Search_Result_array)

        Show()

        WindowState = FormWindowState.Normal

    End Sub

    Private Sub mnuExport_Click(sender As Object, e As System.EventArgs) Handles mnuExport.Click

        With frmPgmEditWindow
            ' A new document becomes Current_rtb and receives every entry, each ending with a line
            ' feed.
            .Create_New()
            Dim i As Integer
            Dim exportsb As New System.Text.StringBuilder("", 2000)

            For i = 0 To UBound(Search_Result_array)
                exportsb.Append(Search_Result_array(i) & Chr(10))
            Next i

            ' TextChanged handling is switched off only while the whole text is assigned.
            .TextChanged_Inhibit = True
            .Current_rtb.Text = exportsb.ToString
            .TextChanged_Inhibit = False
        End With
    End Sub

End Class
