Namespace My
    ' The start: My.MyApplication runs the main window's default instance, which the modules reach too.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TalneRix.frmPgmEditWindow
        End Sub
    End Class
End Namespace
