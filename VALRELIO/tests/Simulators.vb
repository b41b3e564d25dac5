''' <summary>
''' Starts a device simulator from stubs/ with python3 and waits for its first line that starts with ready.
''' timeout ends it if the test run itself dies; its output is drained here, so it holds none of the caller's pipes.
''' </summary>
Module Simulators
    Function RepoRoot() As String
        Dim d As String = Path.GetDirectoryName(GetType(Simulators).Assembly.Location)
        Do Until File.Exists(Path.Combine(d, "VALRELIO.sln"))
            d = Path.GetDirectoryName(d)
        Loop
        Return d
    End Function

    Function Start(script As String, args As String, ready As String) As Process
        Dim seen As New Threading.ManualResetEventSlim
        Dim p As New Process
        p.StartInfo = New ProcessStartInfo("timeout", "60 python3 """ & Path.Combine(RepoRoot(), script) & """ " & args)
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardInput = True
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        AddHandler p.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing AndAlso e.Data.StartsWith(ready) Then seen.Set()
        p.Start()
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        If Not seen.Wait(5000) Then
            [Stop](p, "")
            Throw New TimeoutException(script & " did not start")
        End If
        Return p
    End Function

    Sub [Stop](p As Process, quit As String)
        Try
            p.StandardInput.WriteLine(quit)
            p.StandardInput.Flush()
        Catch ex As IOException
        End Try
        If Not p.WaitForExit(2000) Then p.Kill()
        p.Dispose()
    End Sub

    ''' <summary>
    ''' A failed Open shows a message box, which would hold the run: open on a background thread with a bound.
    ''' </summary>
    Function OpenWithin(open As Func(Of Boolean)) As Boolean
        Dim ok As Boolean
        Dim t As New Threading.Thread(Sub() ok = open())
        t.IsBackground = True
        t.Start()
        Return t.Join(3000) AndAlso ok
    End Function
End Module
