''' <summary>
''' Drives each serial device class against a Python simulator started through Simulators and checks
''' that a line written to the simulator's input comes out as the matching event or device output.
''' Each test starts the simulator before opening the port, opens through Simulators.OpenWithin so a
''' failed open cannot hold the run, and waits at most 3 s on a BlockingCollection for the event,
''' which a device thread raises. In Finally it closes the device and stops the simulator with
''' "quit". The powerbase tests rely on Globals.CreateObjects for MyPB and its workers, which
''' ClosePowerbase ends.
''' </summary>
Public Class SerialDeviceTests
    ''' <summary>
    ''' The simulator and the port must get the same path, so both are built here. For example,
    ''' "c7042" gives &lt;temp&gt;/ttyUSB-test-c7042.
    ''' </summary>
    Private Shared Function Link(device As String) As String
        Return Path.Combine(Path.GetTempPath(), "ttyUSB-test-" & device)
    End Function

    <Fact>
    Public Sub C7042LapReportReachesRecordLapForItsCar()
        Globals.CreateObjects()
        ' A TraceFile is made only if none exists yet, so tests in the same run share it.
        If MyTraceFile Is Nothing Then MyTraceFile = New TraceFile
        ' RecordLap is raised on another thread, so the car IDs go into a blocking collection that
        ' the test thread can wait on.
        Dim laps As New Concurrent.BlockingCollection(Of Integer)
        ' The handler is kept in a variable so that Finally can remove this exact delegate from
        ' the shared MyPB.
        Dim onLap As Powerbase.RecordLapEventHandler = Sub(c As Car) laps.Add(c.ID)
        AddHandler MyPB.RecordLap, onLap
        ' Start returns only after the simulator prints a line that starts with "ready", and
        ' throws if none comes within 5 s.
        Dim sim As Process = Simulators.Start("stubs/serial/sim.py", "--no-auto c7042=" & Link("c7042"), "ready")
        Try
            MyPB.PBType = Powerbase.PowerbaseType.C7042
            MyPB.PortName = Link("c7042")
            Assert.True(Simulators.OpenWithin(Function() MyPB.Open()))
            ' Stdin is redirected, so it is flushed to make the simulator get the command now.
            sim.StandardInput.WriteLine("lap 3")
            sim.StandardInput.Flush()
            Dim id As Integer
            ' TryTake returns False if no lap arrives within 3000 ms, and the test fails there
            ' instead of hanging.
            Assert.True(laps.TryTake(id, 3000))
            Assert.Equal(3, id)
        Finally
            RemoveHandler MyPB.RecordLap, onLap
            ClosePowerbase(sim)
        End Try
    End Sub

    ' A Powerbase Pro set for an endurance race of 20 minutes gets the longest time it holds, 15:59.
    <Fact>
    Public Sub PBProLongEnduranceRaceIsSetAtItsLongestTime()
        Globals.CreateObjects()
        If MyTraceFile Is Nothing Then MyTraceFile = New TraceFile
        Dim sim As Process = Simulators.Start("stubs/serial/sim.py", "--no-auto pbpro=" & Link("pbpro"), "ready")
        Dim configs As New Concurrent.BlockingCollection(Of String)
        ' Start has already begun reading output asynchronously, so this handler sees only the
        ' lines that come after it. SetRaceMode runs later, so its config line is still caught.
        AddHandler sim.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing AndAlso e.Data.Contains("race config") Then configs.Add(e.Data)
        Try
            MyPB.PBType = Powerbase.PowerbaseType.PBPro
            MyPB.PortName = Link("pbpro")
            Assert.True(Simulators.OpenWithin(Function() MyPB.Open()))
            ' 1200 s is the 20-minute endurance race.
            PbPro.SetRaceMode(MyPB, Race.TypeValues.Endurance, 1200, False, False, RegistrySettings.PowerEndTypes.Normal, False, False)
            Dim config As String = Nothing
            Assert.True(configs.TryTake(config, 3000))
            Assert.EndsWith("time f5 90", config)
        Finally
            ClosePowerbase(sim)
        End Try
    End Sub

    <Fact>
    Public Sub PitProHitReachesDataReceivedForItsCar()
        ' The pit base is made directly, without Globals.CreateObjects, so the only cleanup it
        ' needs is pit.Close and stopping the simulator.
        Dim pit As New PitBase
        pit.PitBaseType = PitBase.PitBaseTypeValues.PitPro
        pit.PortName = Link("pitpro")
        Dim hits As New Concurrent.BlockingCollection(Of Integer)
        AddHandler pit.DataReceived, Sub(car As Integer) hits.Add(car)
        Dim sim As Process = Simulators.Start("stubs/serial/sim.py", "--no-auto pitpro=" & pit.PortName, "ready")
        Try
            ' Open returns nothing here, so the Boolean that OpenWithin needs comes from IsOpen.
            Assert.True(Simulators.OpenWithin(Function()
                                                  pit.Open()
                                                  Return pit.IsOpen
                                              End Function))
            ' The worker discards what is waiting when it starts.
            Threading.Thread.Sleep(300)
            sim.StandardInput.WriteLine("pit 2")
            sim.StandardInput.Flush()
            Dim car As Integer
            Assert.True(hits.TryTake(car, 3000))
            Assert.Equal(2, car)
        Finally
            pit.Close()
            Simulators.Stop(sim, "quit")
        End Try
    End Sub

    <Fact>
    Public Sub ScorpiusThrottleFrameBecomesThrottleDataForItsCar()
        ' This test does not call Globals.CreateObjects; only MySettings is created, and only if
        ' it is missing.
        If MySettings Is Nothing Then MySettings = New RegistrySettings
        Dim scorpius As New ScorpiusIF
        Dim data As New Concurrent.BlockingCollection(Of Integer())
        ' Of the event's arguments, only the car and the value are kept, in that order, which is
        ' the order the assertion expects.
        AddHandler scorpius.ThrottleDataReceived, Sub(t, car, value, brake, real, sw) data.Add({car, value})
        Dim sim As Process = Simulators.Start("stubs/serial/sim.py", "--no-auto scorpius=" & Link("scorpius"), "ready")
        Try
            ' Unlike the other tests, this one writes the frame before the port is opened, and
            ' still expects it to be delivered after Open.
            sim.StandardInput.WriteLine("h 2 255")
            sim.StandardInput.Flush()
            Assert.True(Simulators.OpenWithin(Function() scorpius.Open(Link("scorpius"), 1, ScorpiusIF.ListenerTypes.Throttle)))
            Dim d As Integer() = Nothing
            Assert.True(data.TryTake(d, 3000))
            Assert.Equal(New Integer() {2, 63}, d)
        Finally
            scorpius.Close()
            Simulators.Stop(sim, "quit")
        End Try
    End Sub

    ' Closes the powerbase and its simulator, and ends the workers that Globals.CreateObjects started.
    Private Shared Sub ClosePowerbase(sim As Process)
        ' The port is closed before the simulator is stopped. The workers that
        ' Globals.CreateObjects started are ended last, so no thread outlives the test.
        MyPB.Close()
        Simulators.Stop(sim, "quit")
        MyPacers.KillWorker()
        MyThrottleProcessor.Close()
    End Sub
End Class
