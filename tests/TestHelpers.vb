Imports System.Threading

Friend Module TestHelpers
    ' Windows Forms wants a single-threaded apartment; the console runner's threads are MTA.
    Friend Sub RunSta(ByVal body As System.Action)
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
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub
End Module
