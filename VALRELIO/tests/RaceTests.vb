Public Class RaceTests
    ' A lap report for cars 1 and 3 counts a lap on those two cars only.
    <Fact>
    Public Sub LapReportCountsOnItsOwnCars()
        Open()
        Try
            MyRace.Status = Race.StatusValues.FreePractice
            Report(0, 0, 5D)
            Report(6D, 0, 11D)
            Report(12D)
            Assert.Equal({1, -1, 1, -1, -1, -1}, MyCars.Cast(Of Car).Select(Function(c) c.LapCount).ToArray())
        Finally
            Close()
        End Try
    End Sub

    ' A Grand Prix of 2 laps started from the race manager ends, and its results are saved with the
    ' lanes' grid positions and shown.
    <Fact>
    Public Sub GrandPrixOfTwoLapsEndsAndIsSaved()
        Dim file As String = Path.Combine(Path.GetTempPath(), "race-" & Guid.NewGuid.ToString & ".db3")
        Dim db As Database = TestDB.Create(file)
        Dim cmd = db.Connection.CreateCommand
        cmd.CommandText = "INSERT INTO Series (SeriesID, Name) VALUES (1, 'S'); INSERT INTO Event VALUES (1, 1, 'E');" &
            "INSERT INTO Race (RaceID, EventID, Name, Mode, Duration) VALUES (1, 1, 'GP', 1, 2);" &
            "INSERT INTO Car (CarID, Name) VALUES (1, 'C1'), (2, 'C2'); INSERT INTO Driver (DriverID, Name) VALUES (1, 'Ann'), (2, 'Bob');" &
            "INSERT INTO Entry (RaceID, ControllerID, DriverID, CarID, StartFuel, StartDelay, StartPosition) VALUES (1, 1, 1, 1, 100, 0, 3), (1, 3, 2, 2, 100, 0, 1)"
        cmd.ExecuteNonQuery()
        db.Close()
        db.Pacers.KillWorker()
        Open()
        Try
            MyDB.Open(file)
            Dim frmRaceManager As frmRaceManager = Global.VALRELIO.My.MyProject.Forms.frmRaceManager
            frmRaceManager.RefreshTree()
            frmRaceManager.RaceTree.SelectedNode = frmRaceManager.RaceTree.Root.FindChildNodeByTag(Of RaceTreeNode)("R1")
            frmRaceManager.RaceStartButton.PerformClick()
            Assert.Equal(Race.StatusValues.Starting, MyRace.Status)
            Assert.Equal("Bob", MyCars(3).DriverName)
            WaitFor(Function() MyRace.Status = Race.StatusValues.Running, 8)
            Report(1D, 0, 1.5D)
            Report(5D, 0, 5.5D)
            Report(9D, 0, 9.5D)
            WaitFor(Function() MyRace.Status = Race.StatusValues.Ended, 8)
            Assert.Equal(Race.StatusValues.Ended, MyRace.Status)
            cmd = MyDB.Connection.CreateCommand
            cmd.CommandText = "SELECT (SELECT HasRun FROM Race WHERE RaceID = 1) || ' ' || (SELECT group_concat(ControllerID || ':' || StartPosition || ':' || FinishPosition) FROM Entry) || ' ' || (SELECT COUNT(*) FROM Lap)"
            Assert.Equal("1 1:3:1,3:1:2 4", cmd.ExecuteScalar())
            Assert.Equal(2, frmRaceManager.ResultGrid.Rows.Count)
        Finally
            MyDB.Close()
            Close()
        End Try
    End Sub

    ' The lights, shown at the green while the leaderboard is behind another tab, are hidden 3 s
    ' later all the same, so the leaderboard brought forward shows the positions.
    <Fact>
    Public Sub LightsBehindATabAreHiddenAfterTheStart()
        Open()
        Dim board As frmLeaderboard = Global.VALRELIO.My.MyProject.Forms.frmLeaderboard
        Try
            MyRace.Type = Race.TypeValues.GrandPrix
            MyRace.Duration = 10
            MyRace.Status = Race.StatusValues.Starting
            MyRace.Status = Race.StatusValues.Running
            WaitFor(Function() False, 4)
            board.Visible = True
            Assert.False(board.Lights.Visible)
        Finally
            board.Visible = False
            Close()
        End Try
    End Sub

    ' A timed race stops running when the timer window's clock has counted down to zero.
    <Fact>
    Public Sub TimedRaceEndsWhenTheClockRunsOut()
        Open()
        Try
            MyRace.Type = Race.TypeValues.Qualify
            MyRace.Duration = 1
            MyRace.Status = Race.StatusValues.Running
            MyRace.RaceTimer.Time = TimeSpan.FromMilliseconds(300)
            Assert.True(MyRace.IsRunning)
            WaitFor(Function() MyRace.Status <> Race.StatusValues.Running, 3)
            Assert.Equal(Race.StatusValues.Ending, MyRace.Status)
        Finally
            Close()
        End Try
    End Sub

    ' Under a track call, car 3 passing car 2 behind the leader is penalised, and no other car is.
    <Fact>
    Public Sub PassingUnderATrackCallIsPenalisedBehindTheLeader()
        Open()
        Try
            MySettings.PenaltyTrackCallOvertaking = True
            StartAt(0D)
            Report(1D, 2D, 3D)
            Report(10D)
            MyRace.TrackCall = True
            MyRace.Calculate()
            Report(0, 0, 12D)
            Assert.Equal({0, 0, 1}, MyCars.Cast(Of Car).Take(3).Select(Function(c) c.PenaltyCount).ToArray())
        Finally
            Close()
        End Try
    End Sub

    ' A pit stop timer stopped while the car stands keeps its times, so a stop is not read later
    ' as a negative moving time.
    <Fact>
    Public Sub PitTimerStoppedWhileStandingKeepsItsTimes()
        Open()
        Try
            Dim t As PitLaneTimer = MyCars(1).Instruments.PitLaneTimer
            t.StartTimer()
            t.TimerStationary()
            t.StopTimer()
            Dim stationary As Decimal = t.StationaryTime
            Threading.Thread.Sleep(50)
            Assert.Equal(stationary, t.StationaryTime)
            Assert.True(t.MovingTime >= 0)
        Finally
            Close()
        End Try
    End Sub

    ' A throttle's track-call button pauses the race; a second press resumes it after the restart wait.
    <Fact>
    Public Sub TrackCallButtonPausesAndResumes()
        Open()
        Try
            MySettings.TrackCallDelay = 0
            MyRace.Type = Race.TypeValues.GrandPrix
            MyRace.Duration = 10
            MyRace.Status = Race.StatusValues.Starting
            MyRace.Status = Race.StatusValues.Running
            Dim c As Car = MyCars(2)
            c.AddLap(1D)
            c.Throttle.SwitchButton = Throttle.SwitchButtonType.TrackCall
            c.Throttle.SwitchValue = True
            Assert.True(MyRace.TrackCall)
            c.Throttle.SwitchValue = False
            c.Throttle.SwitchValue = True
            WaitFor(Function() Not MyRace.TrackCall, 6)
            Assert.False(MyRace.TrackCall)
        Finally
            Close()
        End Try
    End Sub

    ' Readings handed over in one burst, as the throttle worker does after a stall, come within the
    ' same millisecond; steady 20 ms readings after them still read about 50 per second.
    <Fact>
    Public Sub ThrottleBurstThenSteadyReadingsReadFiftyPerSecond()
        Open()
        Try
            Dim t As Throttle = MyCars(1).Throttle
            For i As Integer = 1 To 200
                t.Value = 30
            Next
            For i As Integer = 1 To 60
                Threading.Thread.Sleep(20)
                t.Value = 30
            Next
            Assert.InRange(t.UpdateFrequency, 40, 55)
        Finally
            Close()
        End Try
    End Sub

    ' Pace recording reads LapEnd(LapCount) on the throttle worker at any moment: read while AddLap
    ' writes its log line, it finds the end of the lap just counted.
    <Fact>
    Public Sub LapEndIsThereOnceTheLapIsCounted()
        Open()
        Dim log As frmSyslog = Global.VALRELIO.My.MyProject.Forms.frmSyslog
        Try
            GetType(Application).GetMethod("AddForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {log})
            log.FilterListBox.Items.Add("All", True)
            Dim c As Car = MyCars(1)
            Dim ends As New List(Of Decimal)
            AddHandler log.DebugText.TextChanged, Sub() ends.Add(c.LapEnd(c.LapCount))
            MyRace.Status = Race.StatusValues.FreePractice
            c.AddLap(5D)
            Assert.Equal({5D - MyRace.PBStartTime}, ends)
        Finally
            log.Dispose()
            Close()
        End Try
    End Sub

    ' On a C7042 lap ends count from the start reading: with a 3 s minimum lap, a crossing 1 s after
    ' the last is not counted, and one 5 s after it is.
    <Fact>
    Public Sub MinimumLapTimeCountsFromTheLastLapOnAC7042()
        Open()
        Try
            Dim c As Car = MyCars(1)
            StartAt(7D)
            MyRace.MinLapTime = 3
            c.AddLap(8D)
            c.AddLap(13D)
            Assert.False(c.AddLap(14D))
            Assert.True(c.AddLap(18D))
        Finally
            Close()
        End Try
    End Sub

    ' A throttle reading just after a lap's end, recorded for the pace car on a C7042, is kept at an
    ' offset near zero into the lap. Recording on from free practice keeps no reading taken once the
    ' clock is reset for the start, which RaceInitialising follows, against the practice lap's end.
    <Fact>
    Public Sub RecordedPaceLapStartsNearZeroOnAC7042()
        Open()
        Try
            Dim c As Car = MyCars(1)
            MyRace.TrackID = 1
            c.CarID = 1
            c.Throttle.Connected = True
            MyPacers.RecordData = True
            MyRace.Status = Race.StatusValues.FreePractice
            c.AddLap(16.8D)
            MyPacers.PBRecordLap(c)
            AddHandler MyRace.RaceInitialising, Sub()
                                                   SetClock(0.05D)
                                                   c.Throttle.Value = 30
                                               End Sub
            StartAt(7D)
            c.AddLap(8D)
            MyPacers.PBRecordLap(c)
            SetClock(8.05D)
            c.Throttle.Value = 30
            MyPacers.PBRecordLap(c)
            WaitFor(Function() MyPacers.PaceData.Rows.Count > 0, 3)
            Assert.All(MyPacers.PaceData.Rows.Cast(Of DataRow), Sub(r) Assert.InRange(CDec(r("TimeOffset")), 0D, 0.1D))
        Finally
            Close()
        End Try
    End Sub

    ' Starts a Grand Prix with the powerbase clock reading start.
    Private Sub StartAt(start As Decimal)
        MyRace.Type = Race.TypeValues.GrandPrix
        MyRace.Duration = 10
        MyRace.Status = Race.StatusValues.Starting
        SetClock(start)
        MyRace.Status = Race.StatusValues.Running
    End Sub

    Private Sub SetClock(t As Decimal)
        GetType(Powerbase).GetField("pClockTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(MyPB, t)
    End Sub

    ' The program's objects on a C7042 powerbase, and frmMain, to which track events are marshalled:
    ' Mono lists a form in OpenForms only once it is shown, so it is listed here without its Load.
    ' Mono runs a timer only if its thread had a window when it started, so frmMain's handle comes
    ' first and the timer window, whose clock timer starts with it, is made anew after it.
    Private Sub Open()
        Dim f As frmMain = Global.VALRELIO.My.MyProject.Forms.frmMain
        Dim h As IntPtr = f.Handle
        Global.VALRELIO.My.MyProject.Forms.frmTimer = Nothing
        Globals.CreateObjects()
        Sounds.InitSound()
        MyPB.PBType = Powerbase.PowerbaseType.C7042
        GetType(Application).GetMethod("AddForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {f})
    End Sub

    Private Sub Close()
        Global.VALRELIO.My.MyProject.Forms.frmMain.Dispose()
        MyPacers.KillWorker()
    End Sub

    ' Hands one lap report (times of cars 1, 2, ...) to the program as the powerbase worker does.
    Private Sub Report(ParamArray times() As Decimal)
        Dim d As New PBData
        times.CopyTo(d.Times, 0)
        Dim q = GetType(Powerbase).GetField("ReadQueue", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(MyPB)
        q.Produce(d)
        EventHandlers.PBDataReceived()
    End Sub

    Private Sub WaitFor(done As Func(Of Boolean), seconds As Integer)
        Dim t As DateTime = Now.AddSeconds(seconds)
        While Not done() AndAlso Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub
End Class
