''' <summary>
''' Shows the Tidy report (Tidy_Result_array) that frmTidy builds.
''' </summary>
Friend Class frmTidyResults

    Private Sub frmTidyResults_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Owner = frmPgmEditWindow
        Dim Font_size As Single = Font_Size_SessionFixed / 2
        TidyListBox.Font = New Font("Courier New", Font_size, FontStyle.Regular)
    End Sub

    Friend Sub Update_and_Show_Tidy_ListBox()

        TidyListBox.Items.Clear()
        TidyListBox.Items.AddRange(Tidy_Result_array)
        ' The last entry is the " N files checked" line.
        info_text.Text = Tidy_Result_array(UBound(Tidy_Result_array))

        Show()

        WindowState = FormWindowState.Normal

    End Sub

End Class
