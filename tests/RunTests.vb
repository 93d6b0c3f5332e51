' Runs the xunit console runner inside this process. The program's Load reads Command(), which
' would otherwise hold the runner's arguments and take the test assembly for a file to open; so
' tests/run starts this launcher with no arguments and hands the runner's through TEST_ARGS.
Friend Module RunTests
    Friend Function Main() As Integer
        Dim self As String = Reflection.Assembly.GetExecutingAssembly().Location
        Dim args As New List(Of String) From {self, "-parallel", "none"}
        Dim extra As String = Environment.GetEnvironmentVariable("TEST_ARGS")
        If Not String.IsNullOrEmpty(extra) Then args.AddRange(extra.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
        Return AppDomain.CurrentDomain.ExecuteAssembly(Environment.GetEnvironmentVariable("XUNIT_RUNNER"), args.ToArray())
    End Function
End Module
