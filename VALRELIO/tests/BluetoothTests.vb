Public Class BluetoothTests
    ''' <summary>
    ''' Joins a simulated throttle to car 1 through BluetoothThrottle, waits for it to connect and hands the
    ''' simulator and the throttle values received for car 1 to body.
    ''' </summary>
    Private Sub WithThrottle(body As Action(Of Process, Concurrent.BlockingCollection(Of Integer)))
        Dim devices As String = Path.GetTempFileName
        Environment.SetEnvironmentVariable("VALRELIO_BLUETOOTH", devices)
        If MySettings Is Nothing Then MySettings = New RegistrySettings
        Dim sim As Process = Simulators.Start("stubs/bluetooth/btthrottle.py", "--file """ & devices & """ --address 001100000001", "listening on")
        Dim values As New Concurrent.BlockingCollection(Of Integer)
        Dim connected As New Threading.ManualResetEventSlim
        Dim bt As BluetoothThrottle = Nothing
        Try
            bt = New BluetoothThrottle(InTheHand.Net.Bluetooth.BluetoothRadio.AllRadios(0), InTheHand.Net.BluetoothAddress.Parse("001100000001"), 1)
            AddHandler bt.ThrottleConnectedChanged, Sub(t, car, c) If c Then connected.Set()
            AddHandler bt.ThrottleDataReceived, Sub(t, car, value, brake, real, sw) If car = 1 Then values.Add(value)
            ' Disposing while it connects (about 1.2 s) fails, so this wait outlasts the connect.
            Assert.True(connected.Wait(3000))
            body(sim, values)
        Finally
            If bt IsNot Nothing Then bt.Dispose()
            Simulators.Stop(sim, "q")
            For Each f In {devices, devices & ".lock", devices & ".paired"}
                File.Delete(f)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Takes values until v arrives (True) or 2 s pass; every value taken goes into seen.
    ''' </summary>
    Private Function WaitFor(values As Concurrent.BlockingCollection(Of Integer), v As Integer, Optional seen As List(Of Integer) = Nothing) As Boolean
        Dim until As Date = Now.AddSeconds(2)
        Dim x As Integer
        Do While Now < until
            If values.TryTake(x, 100) Then
                If seen IsNot Nothing Then seen.Add(x)
                If x = v Then Return True
            End If
        Loop
        Return False
    End Function

    <Fact>
    Public Sub StreamFrameBecomesThrottleDataForItsCar()
        WithThrottle(Sub(sim, values)
                         sim.StandardInput.WriteLine("t 40")
                         sim.StandardInput.Flush()
                         Assert.True(WaitFor(values, 40))
                     End Sub)
    End Sub

    <Fact>
    Public Sub FrameWithBadCrcIsDropped()
        WithThrottle(Sub(sim, values)
                         Dim seen As New List(Of Integer)
                         sim.StandardInput.WriteLine("x 50")
                         sim.StandardInput.Flush()
                         Threading.Thread.Sleep(300)
                         sim.StandardInput.WriteLine("t 41")
                         sim.StandardInput.Flush()
                         Assert.True(WaitFor(values, 41, seen))
                         Assert.DoesNotContain(50, seen)
                     End Sub)
    End Sub
End Class
