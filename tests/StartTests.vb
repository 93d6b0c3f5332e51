' The start from the command line: `TalneRix.exe file 3 2` opens file with the caret on
' line 3, column 2. Load leaves the Command_Line_* values as Parse_Command_Line set them and
' Session_Initial_Load (Timer1's second tick) opens the file.
Public Class StartTests

    ' Runs body on an STA thread with a fresh App_root holding file.txt ("one", "two", "three"),
    ' then gives App_root and the tab counters back.
    Private Shared Sub With_File(ByVal body As Action(Of String, String))
        Dim root As String = Path.Combine(Path.GetTempPath(), "StartTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(root)
        Dim file_path As String = Path.Combine(root, "file.txt")
        File.WriteAllText(file_path, "one" & vbLf & "two" & vbLf & "three" & vbLf)
        Dim old_root As String = App_root
        Try
            RunSta(Sub()
                       App_root = root
                       tab_num_sel = 0
                       tab_num_UB = 0
                       body(root, file_path)
                   End Sub)
        Finally
            App_root = old_root
            Command_Line_App = False
            tab_num_UB = 0 : tab_num_sel = 0 : Initial_Load_Tab_Count = 0
        End Try
    End Sub

    ' Line 3, column 2 is "one\ntwo\n" then one column in; a line past the end of the file goes to
    ' the start of the last line.
    <Theory, InlineData("3", 9), InlineData("99", 14)>
    Public Sub Command_line_file_opens_at_its_line_and_column(ByVal line As String, ByVal caret As Integer)
        With_File(Sub(root, file_path)
                      Command_Line_App = True
                      Command_Line_FilePath = file_path
                      Command_Line_LineNumber = line
                      Command_Line_ColNumber = "2"
                      Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                      f.Show()
                      Wait(Function() f.Current_rtb IsNot Nothing AndAlso f.Current_rtb.TextLength > 0)
                      Assert.Equal(file_path, TS_MenuItem(tab_num_sel).Name)
                      Assert.Equal(caret, f.Current_rtb.SelectionStart)
                  End Sub)
    End Sub

    ' A second start while the editor runs writes path|line|col
    ' to App_root\Temp\cmdArg.txt and closes; the running window's timer reads and deletes that
    ' file and opens the file at that line and column. The second start's Load needs its own
    ' command line, so here the test writes the value as it does.
    <Fact>
    Public Sub Running_window_opens_the_file_a_second_start_hands_over()
        With_File(Sub(root, file_path)
                      Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
                      f.Show()
                      Command_Line_App = False
                      File.WriteAllText(Path.Combine(root, "Temp", "cmdArg.txt"), file_path & "|3|2")
                      Wait(Function() TS_MenuItem IsNot Nothing AndAlso TS_MenuItem(tab_num_sel) IsNot Nothing AndAlso TS_MenuItem(tab_num_sel).Name = file_path)
                      Assert.Equal(file_path, TS_MenuItem(tab_num_sel).Name)
                      Assert.Equal(9, f.Current_rtb.SelectionStart) ' "one\ntwo\n" then one column in
                      Assert.False(File.Exists(Path.Combine(root, "Temp", "cmdArg.txt")))
                      ' A line past the end of the file goes to the start of the last line.
                      Dim second As String = Path.Combine(root, "second.txt")
                      File.WriteAllText(second, "ab" & vbLf & "cd")
                      File.WriteAllText(Path.Combine(root, "Temp", "cmdArg.txt"), second & "|99|1")
                      Wait(Function() TS_MenuItem(tab_num_sel).Name = second AndAlso Not File.Exists(Path.Combine(root, "Temp", "cmdArg.txt")))
                      Assert.Equal(3, f.Current_rtb.SelectionStart)
                  End Sub)
    End Sub

End Class
