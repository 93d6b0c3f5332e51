Imports System.Reflection

' File menu, tab strip and file list as a user meets them (issue 11), through the main window's
' own handlers.
Public Class IntegrationFileTests

    Private Shared ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "IntegrationFileTests_" & Guid.NewGuid().ToString("N"))

    ' Shows the main window of this (STA) thread and waits until its timer has restored the
    ' session, as FilesTests does.
    Private Shared Function Main() As frmPgmEditWindow
        tab_num_sel = 0
        tab_num_UB = 0
        Dim f As frmPgmEditWindow = TalneRix.My.MyProject.Forms.frmPgmEditWindow
        f.Show()
        Command_Line_App = False
        Dim loaded As FieldInfo = f.GetType().GetField("form_loaded", BindingFlags.NonPublic Or BindingFlags.Instance)
        Wait(Function() CBool(loaded.GetValue(f)))
        Str_Config(74) = "0"
        Return f
    End Function

    Private Shared Sub Wait(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function Run(ByVal f As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Try
            Return f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ' Opens a new file the way File > 1 2 3 ... does, and returns its tab.
    Private Shared Function Open(ByVal f As frmPgmEditWindow, ByVal name As String, ByVal text As String) As Integer
        Directory.CreateDirectory(Dir)
        Dim p As String = Path.Combine(Dir, name)
        File.WriteAllText(p, text)
        f.mnuRecent1.Text = "1  " & p
        Run(f, "mnuRecent_Click", f.mnuRecent1, EventArgs.Empty)
        Return tab_num_sel
    End Function

    <Fact>
    Public Sub Right_click_on_a_tab_keeps_its_menu_open()
        RunSta(Sub()
                   Dim f = Main()
                   Open(f, "menu.txt", "a" & vbLf)
                   ' Mono shows the menu before the strip's MouseUp; Windows after it.
                   f.ContextMenuStrip2.Show(f.MenuStrip2, New Point(10, 10))
                   Run(f, "MenuStrip2_MouseUp", f.MenuStrip2, New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
                   Assert.True(f.ContextMenuStrip2.Visible)
                   Run(f, "MenuStrip2_MouseUp", f.MenuStrip2, New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
                   Assert.False(f.ContextMenuStrip2.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub File_list_row_without_a_drive_letter_selects_its_tab()
        RunSta(Sub()
                   Dim f = Main()
                   Dim t1 As Integer = Open(f, "first.txt", "1" & vbLf)
                   Dim t2 As Integer = Open(f, "second.txt", "2" & vbLf)
                   Assert.Equal(t2, tab_num_sel)
                   f.FileListBox.SelectedItem = f.FileListBox.Items.Cast(Of String).First(Function(r) r.StartsWith("first.txt"))
                   Assert.Equal(t1, tab_num_sel)
               End Sub)
    End Sub

    <Fact>
    Public Sub Save_and_Convert_show_the_tab_unchanged()
        RunSta(Sub()
                   Dim f = Main()
                   Dim t As Integer = Open(f, "saved.txt", "a" & vbLf)
                   For Each save As String In {"mnuSave_Click", "convertWin_Click"}
                       RTB_Array(t).Text = "changed by " & save & vbLf
                       Wait(Function() TS_MenuItem(t).ForeColor = Color.Red)
                       Assert.Equal(Color.Red, TS_MenuItem(t).ForeColor)
                       Run(f, save, Nothing, EventArgs.Empty)
                       Wait(Function() TS_MenuItem(t).ForeColor = Color.Black)
                       Assert.Equal(Color.Black, TS_MenuItem(t).ForeColor)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub Cancelled_Restore_Settings_gives_File_Open_back_its_folder()
        RunSta(Sub()
                   Dim f = Main()
                   f.CommonDialog1Open.InitialDirectory = Dir
                   ' Cancels the file dialog from inside its modal loop.
                   Dim closer As New Timer With {.Interval = 300}
                   AddHandler closer.Tick, Sub()
                                               For Each d As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                                   If d IsNot f Then d.Close()
                                               Next
                                           End Sub
                   closer.Start()
                   Restore_Settings()
                   closer.Stop()
                   Assert.Equal(Dir, f.CommonDialog1Open.InitialDirectory)
                   Assert.True(f.CommonDialog1Open.Multiselect)
               End Sub)
    End Sub

End Class
