Imports System.Threading

Friend Module TestHelpers
    ' Windows Forms wants a single-threaded apartment; the console runner's threads are MTA.
    ' A window that hangs its thread fails the test after the timeout; the thread is left behind.
    Friend Sub RunSta(ByVal body As System.Action, Optional ByVal timeout As Integer = Timeout.Infinite)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    ' The windows (and their timers) of one test must not act in the next.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        f.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        If Not t.Join(timeout) Then Throw New TimeoutException("The test's windows still ran after " & timeout & " ms.")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' Waits, handling the window's events, until done or 20 s have passed.
    Friend Sub Wait(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub
End Module
