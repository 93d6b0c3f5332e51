''' <summary>
''' Lists all 256 character codes in a list box and inserts the chosen one into the editor. Each row
''' shows the code, its Dec2Hex text and a name or the character itself. Because the row index
''' equals the character code, the selection converts straight back with Chr. The selection is saved
''' in Last_InsertChar on closing and reselected on the next load.
''' </summary>
Friend Class frmInsertChar

    Private char_array() As String
    Private form_loaded As Boolean = False

    Private Sub frmInsertChar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        InsertCharListBox.Font = New Font(Font_Name_SessionFixed, 11, FontStyle.Regular, GraphicsUnit.Point, 0)
        Dim i As Integer
        Dim char_name As String
        char_array = New String(255) {}

        char_name = ""

        For i = 0 To 255
            If i = 38 Then
                char_name = "&"
            ElseIf i < 128 Then
                char_name = Char_Names_0_127(i)
            Else
                char_name = Chr(i)
            End If
            ' Right-aligns the decimal code in four columns, e.g. 7 gets three leading spaces and
            ' 255 gets one.
            char_array(i) = Space(4 - Len(CStr(i))) & _
                            CStr(i) & Space(6) & _
                            Dec2Hex(i) & Space(6) & _
                            char_name
        Next
        InsertCharListBox.Items.Clear()
        InsertCharListBox.Items.AddRange(char_array)
        ' Last_InsertChar must lie within 0–255 here, or SetSelected throws.
        InsertCharListBox.SetSelected(Last_InsertChar, True)
        form_loaded = True
    End Sub

    Private Sub frmInsertChar_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Last_InsertChar = InsertCharListBox.SelectedIndex
        MyBase.Dispose()
    End Sub

    Private Sub ButtonInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInsert.Click
        If InsertCharListBox.SelectedItem Is Nothing Then
            MsgBox("Please select a character to insert")
        ElseIf InsertCharListBox.SelectedIndex = 0 Then
            MsgBox("NUL characters cannot be inserted since this would result in a Read-Only binary file")
        Else
            ' The index is the code, so row 200 yields Chr(200).
            Paste_str = Chr(InsertCharListBox.SelectedIndex)
            If MM_Mode(tab_num_sel) Then
                Edit_Columns("Paste_Date")
            Else
                ActionName = Action.Paste
                ' The caret start is recorded before Process_ActionName runs the paste.
                SelectionStart_init_Bmk = frmPgmEditWindow.Current_rtb.SelectionStart
                Process_ActionName()
            End If
        End If
    End Sub
End Class
