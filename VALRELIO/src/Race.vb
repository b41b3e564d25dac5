''' <summary>
''' Runs one race session as a state machine driven by the Status setter, where each transition
''' resets or starts the cars, Powerbase timer, race lights, countdown clock and lap tower, then
''' raises RaceStatusChanged and RaceDataChanged. Two form timers drive the timed steps: the light
''' timer walks the start sequence, hides the lights after the greens and moves Ending on to Saving
''' and Ended, while the track-call timer delays a call's start or end. Calculate rebuilds the
''' running order from the active cars, and during a track call it penalises overtaking. C7042 track
''' calls are handled here; PBPro ones go through PbPro.
''' </summary>
Public Class Race
    ' Public Load events
    Public Event RaceInitialising()
    Public Event RaceStatusChanged()
    Public Event TrackCallStatusChanged()
    Public Event RaceDataChanged()
    ' Public data
    Public RaceID As Integer
    Public Enum TypeValues
        Qualify
        GrandPrix
        Endurance
        Pursuit
    End Enum
    Public Type As TypeValues
    Public Duration As Integer
    Public TrackID As Integer
    Public MinLapTime As Decimal
    Public MinPitTime As Decimal
    Public Pacers As PaceThrottle
    Public PitEntranceMin As Decimal
    Public PitEntranceMax As Decimal
    Public KERSCapacity As Decimal
    Public KERSAddLap As Decimal
    Public Cars As CarCollection
    Public PB As Powerbase
    Public Pit As PitBase
    ' Private Data
    Public Enum StatusValues
        FreePractice
        Starting
        Running
        LeaderFinished
        Ending
        Saving
        Ended
    End Enum
    Private pStatus As StatusValues
    Private pTrackCall As Boolean
    ''' <summary>
    ''' Cars that have reported activity through CarActive; only these are ranked into pCarsOrder.
    ''' </summary>
    Private pCarsActive As CarCollection
    Private pCarsOrder As CarCollection
    ''' <summary>
    ''' Cars on track in the order they held when the current track call began, kept in step with
    ''' race order by UpdateTrackCallOrder and used for the overtaking penalty.
    ''' </summary>
    Private pCarsTrackCallOrder As CarCollection
    Private pLightTimer As Windows.Forms.Timer
    ''' <summary>
    ''' Tick counter for the start sequence: ticks 1 to 5 light the reds and the next tick starts
    ''' the race.
    ''' </summary>
    Private pLightTimerCount As Integer
    Private pTrackCallTimer As Windows.Forms.Timer
    Private pStartTime As DateTime
    ''' <summary>
    ''' PB.ClockTime when the current track call began, used to measure its length when it ends.
    ''' </summary>
    Private pTrackCallStart As Decimal
    Private pPBStartTime As Decimal
    Private pRaceLights As Lights
    Private pRaceTimer As GALDALOR.Instruments.NumericLed.LEDCountdownClock

    Public Sub New()
        ' Cars
        pCarsActive = New CarCollection
        pCarsOrder = New CarCollection
        pCarsTrackCallOrder = New CarCollection
        ' Race Lights Timer
        pLightTimer = New Windows.Forms.Timer
        pLightTimer.Stop()
        AddHandler pLightTimer.Tick, AddressOf LightTimer_Tick
        ' Race/Pits TrackCall Timer
        pTrackCallTimer = New Windows.Forms.Timer
        pTrackCallTimer.Stop()
        AddHandler pTrackCallTimer.Tick, AddressOf TrackCallTimer_Tick
        ' Status
        pStatus = StatusValues.Ended
    End Sub
    Public Property RaceLights() As Lights
        Get
            Return pRaceLights
        End Get
        Set(ByVal value As Lights)
            pRaceLights = value
        End Set
    End Property
    Public Property RaceTimer() As GALDALOR.Instruments.NumericLed.LEDCountdownClock
        Get
            Return pRaceTimer
        End Get
        Set(ByVal value As GALDALOR.Instruments.NumericLed.LEDCountdownClock)
            pRaceTimer = value
        End Set
    End Property
    Public ReadOnly Property CarsOrder As CarCollection
        Get
            Return pCarsOrder
        End Get
    End Property
    Public Property Status() As StatusValues
        Get
            Return pStatus
        End Get
        Set(ByVal value As StatusValues)
            ' Setting the same value is ignored, so no reset or event repeats.
            If pStatus = value Then Exit Property
            ' From free practice only Starting is allowed through; any end state collapses to
            ' Ended, which skips the Saving step and its database save, and the other values are
            ' ignored.
            If pStatus = StatusValues.FreePractice Then
                Select Case value
                    Case StatusValues.Starting
                        pStatus = value
                    Case StatusValues.Saving, StatusValues.Ending, StatusValues.Ended
                        pStatus = StatusValues.Ended
                    Case StatusValues.FreePractice, StatusValues.Running, StatusValues.LeaderFinished
                        Exit Property
                End Select
            Else
                pStatus = value
            End If
            Select Case pStatus
                Case StatusValues.FreePractice
                    ' Here and in Starting, cars are reset before the clock, so pace recording never pairs
                    ' the new clock with the last session's lap ends.
                    For Each c In Cars
                        c.Reset()
                    Next
                    PB.ResetTimer()
                    RaiseEvent RaceInitialising()
                    ' In free practice the session is considered running from now, with no start
                    ' lights shown.
                    pStartTime = Now
                    pPBStartTime = 0
                    RaceLights.GreenOn()
                    RaceLights.Visible = False

                    pCarsActive.Clear()
                    pCarsOrder.Clear()
                    pTrackCall = False
                    If MyLapTower.IsOpen Then MyLapTower.FreePractice()
                Case StatusValues.Starting
                    For Each c In Cars
                        c.Reset()
                    Next
                    PB.ResetTimer()
                    RaiseEvent RaceInitialising()
                    ' The light timer ticks every 750 ms to light the reds one by one; see
                    ' LightTimer_Tick.
                    pLightTimer.Interval = 750
                    pLightTimerCount = 0
                    pLightTimer.Start()
                    RaceLights.AllOff()
                    RaceLights.Visible = True
                    My.Computer.Audio.Play(My.Resources.SoundStart, AudioPlayMode.Background)
                    ' Timed types count down from Duration minutes (15 gives 15:00), held disabled
                    ' until the green; Grand Prix shows zero.
                    Select Case Type
                        Case TypeValues.Qualify, TypeValues.Endurance, TypeValues.Pursuit
                            RaceTimer.Enabled = False
                            RaceTimer.Time = New TimeSpan(0, Duration, 0)
                        Case Else
                            RaceTimer.Time = New TimeSpan(0, 0, 0)
                    End Select
                    pCarsActive.Clear()
                    pCarsOrder.Clear()
                    pTrackCall = False
                    If MyLapTower.IsOpen Then MyLapTower.StartRace()
                Case StatusValues.Running
                    pStartTime = Now
                    ' For a C7042 base the base's own clock at the green is kept as the zero point
                    ' for lap timing; other bases use 0.
                    pPBStartTime = If(PB.PBType = Powerbase.PowerbaseType.C7042, PB.ClockTime, 0)
                    RaceLights.GreenOn()
                    RaceLights.Visible = True
                    Pit.PLProNumber(0)
                    ' Greens stay for 3 s; the next light-timer tick hides them and shows the car
                    ' instruments.
                    pLightTimer.Interval = 3000
                    pLightTimerCount = 0
                    pLightTimer.Start()
                    Select Case Type
                        Case TypeValues.Qualify, TypeValues.Endurance, TypeValues.Pursuit
                            RaceTimer.Enabled = True
                    End Select
                    If MyLapTower.IsOpen Then MyLapTower.RunRace()
                    My.Computer.Audio.Play(My.Resources.SoundGo, AudioPlayMode.Background)
                Case StatusValues.Ending
                    ' A track call still on at the end is cleared first; pStatus is already Ending
                    ' here, so the TrackCall setter skips its greens.
                    If TrackCall Then
                        Select Case PB.PBType
                            Case Powerbase.PowerbaseType.C7042
                                ' Clear Track Call
                                TrackCall = False
                            Case Powerbase.PowerbaseType.PBPro
                                ' Resume Race - to clear Track Call
                                PbPro.ResumeRace(PB)
                        End Select
                    End If
                    If RaceTimer.Enabled Then
                        RaceTimer.Enabled = False
                    End If
                    ' Reds stay for 5 s; the next light-timer tick moves the race on to Saving and
                    ' then Ended.
                    RaceLights.RedsOn(5)
                    pLightTimerCount = 0
                    pLightTimer.Interval = 5000
                    pLightTimer.Start()
                    RaceLights.Visible = True
                    Sounds.PlaySound(Sounds.RaceLightsOut, Nothing)
                    ' Qualify keeps its best-lap order; the other types are re-ranked on corrected
                    ' laps and times.
                    Select Case Type
                        Case TypeValues.GrandPrix, TypeValues.Endurance, TypeValues.Pursuit
                            CalculateFinalResult()
                    End Select
                Case StatusValues.Saving
                    MyDB.SaveRace(Me)
                Case StatusValues.Ended
                    If MyLapTower.IsOpen Then MyLapTower.EndRace()
            End Select
            RaiseEvent RaceStatusChanged()
            RaiseEvent RaceDataChanged()
        End Set
    End Property
    Public ReadOnly Property StartTime As DateTime
        Get
            Return pStartTime
        End Get
    End Property
    Public ReadOnly Property PBStartTime As Decimal
        Get
            Return pPBStartTime
        End Get
    End Property
    Public ReadOnly Property IsRunning(Optional ByVal c As Car = Nothing) As Boolean
        Get
            ' Free practice and the start sequence count as running; the end states never do.
            Select Case Status
                Case StatusValues.FreePractice, StatusValues.Starting
                    Return True
                Case StatusValues.Running, StatusValues.LeaderFinished
                    Select Case Type
                        Case TypeValues.Qualify, TypeValues.Endurance, TypeValues.Pursuit
                            ' Qualify, Endurance and Pursuit
                            Return (RaceTimer.Time.TotalMilliseconds > 0)
                        Case TypeValues.GrandPrix
                            ' Grandprix
                            If c IsNot Nothing Then
                                ' For single car
                                Return Not c.Finished
                            Else
                                ' For all cars
                                If pCarsActive.Count = 0 Then
                                    Return True
                                Else
                                    For Each c In pCarsActive
                                        If Not c.Finished Then
                                            Return True
                                        End If
                                    Next
                                    Return False
                                End If
                            End If
                    End Select
                Case StatusValues.Ending, StatusValues.Saving, StatusValues.Ended
                    Return False
            End Select
        End Get
    End Property
    Public Sub CheckForEnd()
        ' Car events may arrive off the UI thread, so the check is re-posted to the main form's
        ' thread; with no main form open nothing happens.
        Dim frm As frmMain = Application.OpenForms.Item("frmMain")
        If frm Is Nothing Then Exit Sub
        If frm.InvokeRequired Then
            frm.BeginInvoke(New MethodInvoker(AddressOf CheckForEnd))
        Else
            ' For C7042 the race is ended here; for PBPro the base is told to stop, with a pending
            ' track call resumed first.
            If (Status = StatusValues.Running OrElse Status = StatusValues.LeaderFinished) AndAlso Not Me.IsRunning Then
                Select Case PB.PBType
                    Case Powerbase.PowerbaseType.C7042
                        Status = StatusValues.Ending
                    Case Powerbase.PowerbaseType.PBPro
                        If TrackCall Then PbPro.ResumeRace(PB)
                        PbPro.StopRace(PB)
                End Select
            End If
        End If
    End Sub
    Public Sub PauseRace(Optional ByVal c As Car = Nothing)
        ' Ignored while a call is already on and for any base other than the C7042.
        If TrackCall Or PB.PBType <> Powerbase.PowerbaseType.C7042 Then Exit Sub
        If Globals.MySettings.TrackCallDelay > 0 Then
            ' Start Race/Pits Track Call
            If Not pTrackCallTimer.Enabled Then
                ' The car's ID is parked in the timer's Tag so the tick can name the originator.
                If Not IsNothing(c) Then pTrackCallTimer.Tag = c.ID
                ' The delay setting is in seconds: 2 gives a 2000 ms wait before the call takes
                ' effect.
                pTrackCallTimer.Interval = Globals.MySettings.TrackCallDelay * 1000
                pTrackCallTimer.Start()
                Sounds.PlaySound(Sounds.RaceTrackCall, Nothing)
                RaceLights.AllOff()
                RaceLights.TrackCallStop()
                RaceLights.Visible = True
            End If
        Else
            ' Start immediate Track Call
            TrackCall(c) = True
        End If
    End Sub
    Public Sub ResumeRace()
        If TrackCall And PB.PBType = Powerbase.PowerbaseType.C7042 Then
            ' Clear Track Call
            Sounds.PlaySound(Sounds.RaceTrackCall, Nothing)
            RaceLights.TrackCallStop()
            ' The call ends after a random wait: Rnd is in [0, 1), so the interval is from 3000 ms
            ' up to just under 5000 ms.
            pTrackCallTimer.Interval = CInt(3000.0F + (Rnd() * 2000.0F))
            pTrackCallTimer.Start()
        End If
    End Sub
    Private Sub TrackCallTimer_Tick()
        ' One-shot: each tick acts once, either ending an active call or starting a pending one.
        pTrackCallTimer.Stop()
        If TrackCall Then
            TrackCall() = False
        ElseIf Not IsNothing(pTrackCallTimer.Tag) Then
            ' A pending call raised by a car is started with that car, looked up in Cars by the ID
            ' kept in Tag, as originator.
            TrackCall(Cars(pTrackCallTimer.Tag)) = True
            pTrackCallTimer.Tag = Nothing
        Else
            TrackCall() = True
        End If
    End Sub
    ''' <summary>
    ''' A throttle's track-call button: while the race runs it resumes a call that is on, otherwise
    ''' it calls one for c.
    ''' </summary>
    Public Sub ToggleTrackCall(ByVal c As Car)
        If Not (Status = StatusValues.Running Or Status = StatusValues.LeaderFinished) Then Exit Sub
        Select Case PB.PBType
            Case Powerbase.PowerbaseType.C7042
                ' A press during a C7042 call starts the randomised resume rather than ending the
                ' call at once.
                If TrackCall Then ResumeRace() Else PauseRace(c)
            Case Powerbase.PowerbaseType.PBPro
                If TrackCall Then PbPro.ResumeRace(PB) Else PbPro.PauseRace(PB)
        End Select
    End Sub
    Public Property TrackCall(Optional ByVal originator As Car = Nothing) As Boolean
        Get
            Return pTrackCall
        End Get
        Set(ByVal value As Boolean)
            ' The ambers flash while a call is on; its length is added to each car's lap in
            ' progress, and the greens show for 3 s when it ends.
            If value And Not pTrackCall Then
                pTrackCallStart = PB.ClockTime
                RaceLights.TrackCallStart()
                RaceLights.Visible = True
            ElseIf pTrackCall And Not value Then
                For Each c In Cars
                    ' The call's length goes to the lap each car is on, LapCount + 1: a call from
                    ' clock 100.0 to 112.5 adds 12.5 to it.
                    c.TrackCallTime(c.LapCount + 1) += PB.ClockTime - pTrackCallStart
                Next
                ' At the race end the red sequence owns the lights, so the greens are not shown
                ' over it.
                If Status <> StatusValues.Ending Then
                    RaceLights.GreenOn()
                    ' Restarting the light timer at 3000 ms makes its next tick hide the greens
                    ' while Running.
                    pLightTimer.Interval = 3000
                    pLightTimer.Start()
                End If
            End If
            pTrackCall = value
            If Not pTrackCall Then
                ' Clear Track Call
                pTrackCallTimer.Stop()
            End If
            RaiseEvent TrackCallStatusChanged()
        End Set
    End Property
    Public ReadOnly Property RaceLeader() As Car
        Get
            If pCarsOrder.Count > 0 Then
                ' The leader is the first entry of the last calculated order, or Nothing before
                ' any car is ranked.
                Return pCarsOrder.Item(0)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property RacePosition(ByVal c As Car) As Integer
        Get
            If pCarsOrder.Contains(c) Then
                ' Positions are 1-based; a car not in the order gives 0, since Nothing becomes 0
                ' for an Integer.
                Return pCarsOrder.IndexOf(c) + 1
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public ReadOnly Property TrackCallPosition(ByVal c As Car) As Integer
        Get
            If pCarsTrackCallOrder.Contains(c) Then
                ' 1-based like RacePosition; a car outside the track-call order gives 0.
                Return pCarsTrackCallOrder.IndexOf(c) + 1
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Sub PitEntry(ByVal c As Car)
        ' A car entering the pits during a call leaves the order it must hold, so it can't be
        ' penalised while in the pit lane.
        If (TrackCall) AndAlso (pCarsTrackCallOrder.Contains(c)) Then
            pCarsTrackCallOrder.Remove(c)
        End If
    End Sub
    Public Sub PitExit(ByVal c As Car)
        ' A car rejoining from the pits during a call is put back and given its current race
        ' position in the track-call order.
        If (TrackCall) AndAlso Not (pCarsTrackCallOrder.Contains(c)) Then
            pCarsTrackCallOrder.Add(c)
            UpdateTrackCallOrder()
        End If
    End Sub
    Public Sub UpdateTrackCallOrder()
        ' Rebuilds the track-call order in current race order, keeping only cars already in it and
        ' not in the pit lane.
        Dim i As Car
        ' The snapshot is a separate collection because the member list is cleared before the
        ' rebuild.
        Dim order As New CarCollection
        order.Clear()
        For Each i In pCarsTrackCallOrder
            order.Add(i)
        Next
        pCarsTrackCallOrder.Clear()
        For Each i In pCarsOrder
            ' Membership comes from the snapshot, but the order comes from pCarsOrder.
            If Not (i.Pitlane) And order.Contains(i) Then
                pCarsTrackCallOrder.Add(i)
            End If
        Next
        order.Clear()
    End Sub
    Private Sub LightTimer_Tick()
        ' The meaning of each tick depends on the status the timer was started in.
        Select Case pStatus
            Case StatusValues.Starting
                pLightTimerCount += 1
                Select Case pLightTimerCount
                    Case 1
                        RaceLights.RedsOn(1)
                        Pit.PLProNumber(5)
                    Case 2
                        RaceLights.RedsOn(2)
                        Pit.PLProNumber(4)
                    Case 3
                        RaceLights.RedsOn(3)
                        Pit.PLProNumber(3)
                    Case 4
                        RaceLights.RedsOn(4)
                        Pit.PLProNumber(2)
                    Case 5
                        RaceLights.RedsOn(5)
                        Pit.PLProNumber(1)
                        ' After the fifth red the C7042 holds the lights for a random 1000 to 3000
                        ' ms so the green can't be anticipated; PBPro stops the sequence here and
                        ' this method does not set Running for it.
                        Select Case PB.PBType
                            Case Powerbase.PowerbaseType.C7042
                                ' Variable delay for start randomiser
                                pLightTimer.Stop()
                                pLightTimer.Interval = CInt(1000.0F + (Rnd() * 2000.0F))
                                pLightTimer.Start()
                            Case Powerbase.PowerbaseType.PBPro
                                ' Start race when lights go out
                                pLightTimer.Stop()
                        End Select
                    ' The tick after the random hold is the green: setting Running resets the
                    ' timer to the 3 s green display.
                    Case Else
                        Select Case PB.PBType
                            Case Powerbase.PowerbaseType.C7042
                                pLightTimer.Stop()
                                Status = StatusValues.Running
                        End Select
                End Select
            ' The end of a green display, after the start or after a track call: lights and pit
            ' number are hidden and car instruments come back.
            Case StatusValues.FreePractice, StatusValues.Running, StatusValues.LeaderFinished
                pLightTimer.Stop()
                RaceLights.Visible = False
                Pit.PLProNumber(-1)
                For Each c In Cars
                    c.Instruments.Visible = c.Visible
                    c.UpdateFuelLights(True)
                Next
            Case StatusValues.Ending
                pLightTimer.Stop()
                RaceLights.Visible = False
                For Each c In Cars
                    c.Instruments.Visible = c.Visible
                Next
                ' Two steps in order: Saving writes the race to the database, and Ended then
                ' closes the lap tower.
                Status = StatusValues.Saving
                Status = StatusValues.Ended
        End Select
    End Sub
    Public Sub CarActive(ByVal c As Car)
        ' Each car is added once; its first activity triggers a re-rank so it appears in the
        ' order.
        If Not pCarsActive.Contains(c) Then
            pCarsActive.Add(c)
            Calculate()
        End If
    End Sub
    Public Sub CarIdle(ByVal c As Car)
        If Globals.MySettings.AutoTrackCallEnabled Then
            ' Auto track call only for an active car that is on track, has started, and hasn't
            ' finished, while the race runs with no call already on.
            If Not TrackCall AndAlso ((Status = StatusValues.Running Or Status = StatusValues.LeaderFinished) And _
                pCarsActive.Contains(c) And Not c.Pitlane And c.LapCount >= 0 And Not c.Finished) Then
                If Not TrackCall AndAlso Globals.MySettings.PenaltyTrackCall Then
                    c.PenaltyCount += 1
                End If
                Select Case PB.PBType
                    Case Powerbase.PowerbaseType.C7042
                        PauseRace(c)
                    Case Powerbase.PowerbaseType.PBPro
                        PbPro.PauseRace(PB)
                End Select
            End If
        End If
    End Sub
    Public Sub Calculate()
        Select Case Status
            ' Free practice is always ranked by best lap, whatever the race type.
            Case StatusValues.FreePractice
                CalculateQualify()
            Case Else
                Select Case Type
                    Case TypeValues.GrandPrix, TypeValues.Endurance, TypeValues.Pursuit
                        CalculateRace()
                    Case TypeValues.Qualify
                        CalculateQualify()
                End Select
        End Select
        RaiseEvent RaceDataChanged()
    End Sub
    ''' <summary>
    ''' Insertion ranking: each active car goes before the first ranked car it beats. More laps
    ''' beats fewer; equal laps go to the lower TotalTime; equal times go to the lower ID. Example:
    ''' A 10 laps 60 s, B 10 laps 58 s, C 11 laps gives C, B, A.
    ''' </summary>
    Private Sub CalculateRace()
        ' Calculate positions
        Dim match As Boolean
        Dim i, j As Car
        Dim t, p As Integer
        pCarsOrder.Clear()
        For Each i In pCarsActive
            If pCarsOrder.Count = 0 Then
                pCarsOrder.Add(i)
            Else
                match = False
                p = 0
                For Each j In pCarsOrder
                    If i.LapCount > j.LapCount Then
                        ' i is in a lap higher
                        pCarsOrder.Insert(p, i)
                        match = True
                        Exit For
                    ElseIf i.LapCount = j.LapCount Then
                        ' Same lap count, check time
                        If i.TotalTime < j.TotalTime Then
                            ' i has a lower total time
                            pCarsOrder.Insert(p, i)
                            match = True
                            Exit For
                        ElseIf i.TotalTime = j.TotalTime Then
                            ' i has the same total time, check ID
                            If i.ID < j.ID Then
                                ' i has a lower id (likely to be in circuit)
                                pCarsOrder.Insert(p, i)
                                match = True
                                Exit For
                            End If
                        End If
                    End If
                    p = p + 1
                Next
                ' A car that beats nobody goes last.
                If Not match Then
                    ' car must be in a lower lap
                    pCarsOrder.Add(i)
                End If
            End If
        Next
        ' During a call a car ahead of its track-call position has passed someone: with order A,
        ' B, if B passes A, B is position 1 against call position 2 and gets a penalty.
        If Globals.MySettings.PenaltyTrackCallOvertaking And TrackCall And (Status = StatusValues.Running Or Status = StatusValues.LeaderFinished) Then
            ' Check track call cars have not overtaken since call
            For Each i In pCarsOrder
                If Not i.Pitlane Then
                    If pCarsTrackCallOrder.Contains(i) Then
                        p = RacePosition(i)
                        t = TrackCallPosition(i)
                        If p < t AndAlso p > 0 AndAlso t > 0 Then
                            i.PenaltyCount += 1
                        End If
                    Else
                        ' Cars not yet in the track-call order join it here and are placed in race
                        ' order by the update below.
                        pCarsTrackCallOrder.Add(i)
                    End If
                End If
            Next
            ' Resyncing the call order to race order means each overtake is counted once, not on
            ' every recalculation.
            UpdateTrackCallOrder()
        End If
    End Sub
    ''' <summary>
    ''' Ranks by best lap: a car goes before the first car it beats on BestLapTime when both have
    ''' laps, or before the first car with no laps. Cars without laps stay at the end in arrival
    ''' order.
    ''' </summary>
    Private Sub CalculateQualify()
        ' Calculate positions
        Dim i, j As Car
        Dim match As Boolean
        Dim p As Integer
        pCarsOrder.Clear()
        For Each i In pCarsActive
            If pCarsOrder.Count = 0 Then
                pCarsOrder.Add(i)
            Else
                match = False
                p = 0
                For Each j In pCarsOrder
                    ' Requiring laps on both sides keeps the best-lap value of a lapless car out
                    ' of the comparison.
                    If (i.BestLapTime < j.BestLapTime) AndAlso (i.LapCount > 0) AndAlso (j.LapCount > 0) Then
                        pCarsOrder.Insert(p, i)
                        match = True
                        Exit For
                    ElseIf (i.LapCount > 0) AndAlso (j.LapCount = 0) Then
                        pCarsOrder.Insert(p, i)
                        match = True
                        Exit For
                    End If
                    p = p + 1
                Next
                If Not match Then
                    pCarsOrder.Add(i)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same ranking as CalculateRace but on corrected lap counts and total times, run once as the
    ''' race goes to Ending.
    ''' </summary>
    Private Sub CalculateFinalResult()
        ' Calculate final positions
        Dim match As Boolean
        Dim i, j As Car
        Dim p As Integer
        pCarsOrder.Clear()
        For Each i In pCarsActive
            If pCarsOrder.Count = 0 Then
                pCarsOrder.Add(i)
            Else
                match = False
                p = 0
                For Each j In pCarsOrder
                    If i.CorrectedLapCount > j.CorrectedLapCount Then
                        ' i is in a lap higher
                        pCarsOrder.Insert(p, i)
                        match = True
                        Exit For
                    ElseIf i.CorrectedLapCount = j.CorrectedLapCount Then
                        ' Same lap count, check time
                        If i.CorrectedTotalTime < j.CorrectedTotalTime Then
                            ' i has a lower total time
                            pCarsOrder.Insert(p, i)
                            match = True
                            Exit For
                        ElseIf i.CorrectedTotalTime = j.CorrectedTotalTime Then
                            ' i has the same total time, check ID
                            If i.ID < j.ID Then
                                ' i has a lower id (likely to be in circuit)
                                pCarsOrder.Insert(p, i)
                                match = True
                                Exit For
                            End If
                        End If
                    End If
                    p = p + 1
                Next
                If Not match Then
                    ' car must be in a lower lap
                    pCarsOrder.Add(i)
                End If
            End If
        Next
        RaiseEvent RaceDataChanged()
    End Sub
End Class
