''' <summary>
''' Turns each raw controller byte for one car into the byte sent back out, and keeps calibration,
''' braking, fuel, KERS and idle state between updates. The Value setter splits the incoming byte
''' into a 0–63 throttle in bits 0–5, lane change in bit 6 and brake in bit 7. It passes them
''' through the input transforms into the middle-stage fields and raises events for recording, fuel,
''' refuelling and track calls. The Value getter fills the middle stage for pace cars or
''' disconnected controllers, applies the output limits and rebuilds the byte, so live input reaches
''' the output only after a setter call. Calibration bounds, the brake pulse counter and KERS timing
''' persist across both calls; an optional wireless throttle is created, replaced and disposed here,
''' with its events routed to MyThrottleProcessor.
''' </summary>
Public Class Throttle
    ''' <summary>
    ''' Chooses between the straight-line mapping and the seven-knot spline mapping in
    ''' TransformTRInput.
    ''' </summary>
    Public Enum ThrottleProfile
        Linear
        NonLinear
    End Enum
    ''' <summary>
    ''' Underlying values run from 0 for VeryHard to 5 for VerySoft. TransformBROutput uses them as
    ''' the number of skipped updates between brake pulses, and the getter multiplies them by 51 for
    ''' a brake level.
    ''' </summary>
    Public Enum BrakeStregth
        VeryHard
        Hard
        MediumHard
        MediumSoft
        Soft
        VerySoft
    End Enum
    Public Enum FuelAdjustment
        NoChange
        BurnFuel
        Refuel
    End Enum
    Public Enum ThrottleTypes
        Powerbase
        Bluetooth
        Scorpius
    End Enum
    Public Enum SwitchButtonType
        Lights
        KERS
        TrackCall
    End Enum
    ''' <summary>
    ''' Brake lets the brake bit brake on C7042, TrackCall lets it raise a track call while
    ''' stationary, and KERS lets it drive pKERSActive on every update.
    ''' </summary>
    Public Enum BrakeButtonType
        Brake
        TrackCall
        KERS
    End Enum
    Private pCar As Car
    ''' <summary>
    ''' Three stages of each signal: In is the raw value from the setter, Mid is after the input
    ''' transforms or pace car generation, and Out is after the output limits in the getter.
    ''' </summary>
    Private pThrottleIn, pThrottleMid, pThrottleOut As Integer
    Private pLaneChangeIn, pLaneChangeMid, pLaneChangeOut As Boolean
    Private pBrakeIn, pBrakeMid, pBrakeOut As Boolean
    ''' <summary>
    ''' Raw brake level sent in the low bits for in-car chips on C7042; a negative value, as Reset
    ''' sets, makes the getter use BrakeStrength times 51 instead.
    ''' </summary>
    Private pBrakeValue As Integer
    Private pSwitchValue As Boolean
    Private pConnected As Boolean
    ''' <summary>
    ''' Auto-calibrated raw throttle bounds that TransformTRInput only widens; pMin is also the
    ''' threshold for whether the car counts as moving.
    ''' </summary>
    Private pMax, pMin As Integer
    Private pPower As Integer
    Private pDynamicBrake, pProgressiveBrake As Boolean
    Public Enum IdleStates
        Active
        IdleStarted
        Idle
    End Enum
    Private pIdleState As IdleStates
    Private pIdleStart As Date
    ''' <summary>
    ''' pvBrakeStrength is the working copy for the current press, which progressive braking lowers
    ''' step by step while pBrakeStrength keeps the chosen setting.
    ''' </summary>
    Private pBrakeStrength, pvBrakeStrength As BrakeStregth
    ''' <summary>
    ''' Counts getter calls within one brake pulse cycle; zero marks a fresh press.
    ''' </summary>
    Private pBrakeCount As Integer
    Private pMapProfile As ThrottleProfile
    Private pMapMax, pMapMid As Integer
    Private pMapSlope As Double
    Private pBrakeButton As BrakeButtonType
    Private pSwitchButton As SwitchButtonType
    Private pThrottleType As ThrottleTypes
    Private pWThrottle As BluetoothThrottle
    Private pLastChange As Date

    Private pUpdateFrequency As Integer
    Private pIntervalFilter As Long
    ''' <summary>
    ''' pKERSBurning is True while reserve is being drawn, and pKERSLastBurn marks when the last
    ''' draw was charged, so the next charge covers only the time since then.
    ''' </summary>
    Private pKERSActive, pKERSBurning As Boolean
    Private pKERSLastBurn As Date
    'Declare the event
    Public Event TrackCall(ByVal c As Car)
    Public Event Active(ByVal active As Boolean)
    Public Event BurnFuel()
    Public Event Refuel()
    Public Event NoFuel()
    ''' <summary>
    ''' clockTime carries pCar.PB.ClockTime at the moment the middle-stage byte was formed.
    ''' </summary>
    Public Delegate Sub RecordThrottleEventHandler(ByVal c As Car, ByVal throttle As Byte, ByVal clockTime As Decimal)
    Public Event RecordThrottle As RecordThrottleEventHandler
    Public Property Value() As Byte
        Get
            Dim s As Byte
            ' Pace cars ignore the controller, so their middle-stage values are generated again on
            ' every read.
            If pCar.PaceCar Then
                SetPaceCarThrottleValues()
            Else
                ' Without a connection the middle stage is cleared, so stale values from the last
                ' update are not sent.
                If Not Connected Then
                    pThrottleMid = 0
                    pLaneChangeMid = False
                    pBrakeMid = False
                End If
            End If

            'Now check safety limits on throttle and lane change and apply if necessary
            pThrottleOut = TransformTROutput(pThrottleMid)
            pLaneChangeOut = TransformLCOutput(pLaneChangeMid)
            pBrakeOut = TransformBROutput(pBrakeMid)

            'Now set up the throttle value for passing to the powerbase
            'The throttle and lane change values are already set, all we need to add are
            'the values for brake
            If pBrakeOut Then
                ' Only in-car chips on a C7042 carry a brake level in the low bits. For example,
                ' MediumHard with a negative BrakeValue gives 2 × 51 = 102 before bits 6 and 7 are
                ' set from lane change and brake. Other combinations send throttle 0 with the
                ' brake bit.
                If pCar.ChipType = Car.ChipTypes.InCarPro And pCar.PB.PBType = Powerbase.PowerbaseType.C7042 Then
                    If pBrakeValue >= 0 Then
                        s = pBrakeValue
                    Else
                        s = pBrakeStrength * 51
                    End If
                Else
                    s = 0
                End If
            Else
                s = pThrottleOut
            End If
            s = BitHandling.BitSet(s, 6, pLaneChangeOut)
            s = BitHandling.BitSet(s, 7, pBrakeOut)

            'Calculate fuel out if pace car is set or not
            'We don't want times burning fuel because a timer isn't moving because of
            'a potential slow speed
            If pThrottleOut > 0 And Not pCar.PaceCar Then
                RaiseEvent BurnFuel()
            End If

            Return s
        End Get
        Set(ByVal value As Byte)
            Dim i As Integer
            Dim s As Byte
            ' pIntervalFilter holds eight times a running average of the gap between updates, and
            ' each update replaces one eighth of it with the new gap. With steady 20 ms updates it
            ' settles at 160, and 160 >> 3 gives 20 ms, so UpdateFrequency reads 50 per second.
            ' A backlog handed over in one burst comes within the same millisecond: 1 ms at least.
            i = Now.Subtract(pLastChange).TotalMilliseconds
            pIntervalFilter -= pIntervalFilter >> 3
            pIntervalFilter += i
            pUpdateFrequency = 1000 / Math.Max(pIntervalFilter >> 3, 1)
            pLastChange = Now

            ' The two masks together clear bits 6 and 7 and leave 0–63; for example, 197 gives
            ' throttle 5 with both lane change and brake set.
            pThrottleIn = value And (&HFFFFFFFFFFFFFFBFUL And &HFFFFFFFFFFFFFF7FUL) 'This ensures that lane change and brake aren't counted as throttle
            pLaneChangeIn = BitHandling.IsBitSet(value, 6)
            pBrakeIn = BitHandling.IsBitSet(value, 7)
            ' With the brake button assigned to KERS, every update copies the brake bit into KERS,
            ' so KERS is held only while the button is down.
            If BrakeButton = BrakeButtonType.KERS Then pKERSActive = pBrakeIn

            ' Only C7042 input is reshaped; for PBPro the raw stage passes through unchanged, and
            ' the output is computed further down in this setter when moving.
            If pCar.PB.PBType = Powerbase.PowerbaseType.C7042 Then
                ' Disconnected controllers and pace cars get a zero middle stage here; pace car
                ' values come from the getter instead.
                If pConnected And Not pCar.PaceCar Then
                    pThrottleMid = TransformTRInput(pThrottleIn)
                    pLaneChangeMid = TransformLCInput(pLaneChangeIn)
                    pBrakeMid = TransformBRInput(pBrakeIn)
                Else
                    pThrottleMid = 0
                    pLaneChangeMid = False
                    pBrakeMid = False
                End If
            Else ' Powerbase pro
                pThrottleMid = pThrottleIn
                pLaneChangeMid = pLaneChangeIn
                pBrakeMid = pBrakeIn
            End If
            s = pThrottleMid
            s = BitHandling.BitSet(s, 6, pLaneChangeMid)
            s = BitHandling.BitSet(s, 7, pBrakeMid)
            ' Only connected non-pace cars are recorded, and the recorded byte is the middle
            ' stage, before the output limits.
            If Not pCar.PaceCar And pConnected Then
                RaiseEvent RecordThrottle(pCar, s, pCar.PB.ClockTime)
            End If

            ' Runs after TransformTRInput, so pMin already reflects this reading.
            CheckIdle()

            'If a pitlane timer is set, check for motion/stationary
            If pCar.Pitlane Then
                ' Any reading that lowers pMin in TransformTRInput ends up below it, because pMin
                ' becomes at most the reading plus 3, so readings near the lowest ever seen count
                ' as stationary.
                If pThrottleIn >= pMin Then
                    pCar.Instruments.PitLaneTimer.TimerMoving()
                Else
                    pCar.Instruments.PitLaneTimer.TimerStationary()
                End If
            End If

            ' The moving test uses the raw reading, so a false start is flagged even when the
            ' output limits hold the car at zero.
            If pThrottleIn >= pMin Then 'The car is moving
                If pCar.Race.Status = Race.StatusValues.Starting And MySettings.PenaltyFalseStart Then pCar.FalseStart = True
                If pCar.PB.PBType = Powerbase.PowerbaseType.PBPro And Not pCar.PaceCar Then
                    'Normal operation - direct driven powerbase
                    pThrottleOut = TransformTROutput(pThrottleMid)
                    RaiseEvent BurnFuel()
                End If
            Else
                ' A stationary brake press raises a track call only on C7042 with the brake button
                ' assigned to TrackCall, the race running for this car and LapCount at least 0.
                ' NoFuel is raised in this branch too, so a lane change pressed at the same time
                ' does not raise Refuel.
                If pBrakeIn And BrakeButton = BrakeButtonType.TrackCall And pCar.PB.PBType = Powerbase.PowerbaseType.C7042 Then
                    'We have a brake button set to trackcall
                    If pCar.Race.IsRunning(pCar) And pCar.LapCount >= 0 Then
                        RaiseEvent TrackCall(pCar)
                    End If
                    RaiseEvent NoFuel()
                ElseIf pLaneChangeIn Then
                    RaiseEvent Refuel()
                Else
                    RaiseEvent NoFuel()
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Maps a raw reading onto 0–63 using the calibrated bounds and the chosen profile, scaled by a
    ''' power factor. Each call also widens pMin and pMax and charges KERS usage, so it has effects
    ''' beyond its return value.
    ''' </summary>
    Private Function TransformTRInput(ByVal value As Integer) As Integer
        Dim succ As Integer
        Dim x(7), y(7), z, y1 As Double
        Dim myPower As Decimal

        ' With car performance on, the factor falls as the fuel load rises. FullTankSpeed 80,
        ' FuelTankPercentage 1 and Power 100 give (100 − 20 × 1) × 1 / 100 = 0.8, and
        ' FuelTankPercentage 0.5 gives 0.9.
        If MySettings.CarPerformance Then
            ' While KERS is active and reserve remains, the fuel term is skipped and only Power
            ' applies. The time since the previous update is charged through KERSBurn before the
            ' reserve is checked.
            If pKERSActive Then
                If pKERSBurning Then
                    pCar.KERSBurn(Now.Subtract(pKERSLastBurn).TotalSeconds)
                End If
                If pCar.KERSReserve > 0 Then
                    pKERSBurning = True
                    pKERSLastBurn = Now
                    myPower = Power / 100
                Else
                    pKERSBurning = False
                    myPower = (100 - ((100 - pCar.FullTankSpeed) * pCar.FuelTankPercentage)) * (Power / 100) / 100
                End If
            Else
                ' Releasing KERS charges the last interval once and stops the timing.
                If pKERSBurning Then
                    pCar.KERSBurn(Now.Subtract(pKERSLastBurn).TotalSeconds)
                    pKERSBurning = False
                End If
                myPower = (100 - ((100 - pCar.FullTankSpeed) * pCar.FuelTankPercentage)) * (Power / 100) / 100
            End If
        Else
            myPower = (Power / 100)
        End If

        ' The bounds only widen, each with a 3-count margin past the reading. A reading of 5 with
        ' pMin 10 sets pMin to 8, and a reading of 60 with pMax 50 sets pMax to 57. Connected
        ' resets pMax, and Recalibrate resets both.
        pMin = Math.Min(pMin, pThrottleIn + 3)
        pMax = Math.Max(pMax, pThrottleIn - 3)

        Select Case pMapProfile
            Case ThrottleProfile.Linear
                ' With pMin 10, pMax 50 and factor 1, a reading of 30 gives z = 0.5 and 31.5,
                ' which is rounded to an integer on return.
                z = ((value - pMin)) / (pMax - pMin) 'This gives us a percentage
                If z > 1 Then z = 1 'Just in case we go out of bounds
                If z < 0 Then z = 0 'Just in case we go out of bounds
                TransformTRInput = z * 63 * myPower 'myPower is a fraction of the full throttle (1=full throttle)
            Case ThrottleProfile.NonLinear
                ' The knots sit at 0, 25, 37.5, 50, 62.5, 75 and 100 percent of the calibrated
                ' range, closer together between 25 and 75.
                x(0) = pMin
                x(1) = pMin + ((pMax - pMin) * 0.25)
                x(2) = pMin + ((pMax - pMin) * 0.375)
                x(3) = pMin + ((pMax - pMin) * 0.5)
                x(4) = pMin + ((pMax - pMin) * 0.625)
                x(5) = pMin + ((pMax - pMin) * 0.75)
                x(6) = pMax

                ' With the defaults MapMid 25, MapSlope 2, MapMax 63 and factor 1, the outputs are
                ' 0, 19, 23, 25, 27, 31 and 63. The setter ranges keep them rising: MapMid − 3 ×
                ' MapSlope is at least 1, MapMid + 3 × MapSlope is at most 49, and MapMax is at
                ' least 50.
                y(0) = 0
                y(1) = ((MapMid - (MapSlope * 3))) * myPower
                y(2) = ((MapMid - MapSlope)) * myPower
                y(3) = (MapMid) * myPower
                y(4) = ((MapMid + MapSlope)) * myPower
                y(5) = ((MapMid + (MapSlope * 3))) * myPower
                y(6) = (MapMax) * myPower
                ' The first elements of x and y are passed with the point count 7; only results 0
                ' and 43 are used, and any other result gives zero throttle.
                succ = XtrFun.Spline(x(0), y(0), 7, value, y1)
                If succ = 0 Or succ = 43 Then 'We had success
                    TransformTRInput = y1
                Else
                    TransformTRInput = 0
                End If
            Case Else
                TransformTRInput = 0
        End Select

        ' The final clamp keeps the result within the six throttle bits, whatever the profile or
        ' spline returns.
        If TransformTRInput > 63 Then TransformTRInput = 63
        If TransformTRInput < 0 Then TransformTRInput = 0
    End Function
    ''' <summary>
    ''' Applies race and car limits to a 0–63 throttle in a fixed order. Each step only lowers or
    ''' keeps s, so a zero from an earlier step stays zero.
    ''' </summary>
    Private Function TransformTROutput(ByVal s As Integer) As Integer
        Dim w As Decimal
        'Pitlane check
        If pCar.Pitlane Then
            s = Math.Min(s, pCar.SafetySpeed)
        End If

        'Start Delay
        If Now < pCar.Race.StartTime.AddSeconds(pCar.StartDelay) Then
            s = 0
        End If

        'Empty tank check
        If pCar.FuelTankPercentage < 0.1 And MySettings.DisableOnEmpty = RegistrySettings.EmptyBehaviourTypes.Disable Then
            w = CDec(Rnd())
            If w < 0.5 Then s *= 0.5
        End If
        ' An empty tank either cuts power or caps it at SafetySpeed, depending on DisableOnEmpty;
        ' other settings leave s unchanged.
        If pCar.FuelTankPercentage = 0 Then
            Select Case MySettings.DisableOnEmpty
                Case RegistrySettings.EmptyBehaviourTypes.Disable
                    s = 0
                Case RegistrySettings.EmptyBehaviourTypes.Slow
                    s = Math.Min(s, pCar.SafetySpeed)
            End Select
        End If

        'Race status checks
        Select Case pCar.Race.Status
            Case Race.StatusValues.Starting
                If Not MySettings.PowerStart Then s = 0
            Case Race.StatusValues.Ending, Race.StatusValues.Saving, Race.StatusValues.Ended
                s = 0
            Case Else
                If pCar.Finished Then
                    Select Case MySettings.PowerEnd
                        Case RegistrySettings.PowerEndTypes.Disable
                            s = 0
                        Case RegistrySettings.PowerEndTypes.Slow
                            s = Math.Min(s, pCar.SafetySpeed)
                    End Select
                End If
        End Select

        'Trackcall check
        If pCar.Race.IsRunning(Nothing) And pCar.Race.TrackCall(Nothing) Then
            If MySettings.TrackCallStop Then
                s = 0
            Else
                s = Math.Min(s, pCar.SafetySpeed)
            End If
        End If

        'Penalty 3 check
        If pCar.PenaltyCount = 3 And MySettings.Penalty3Slow Then
            s = Math.Min(s, pCar.SafetySpeed)
        End If

        Return s
    End Function
    Private Function TransformBRInput(ByVal value As Boolean) As Boolean
        'We can apply some processing here if required
        'There are two types of C7042 (Standard and Pit) version and powerbase pro version
        'For the C7042 it is only a brake button whereas for the PBPro it is possible to
        'have any button as the brake button

        Select Case pCar.PB.PBType
            Case Powerbase.PowerbaseType.C7042
                ' On C7042 the result is True when the brake button is pressed and assigned to
                ' Brake, or when dynamic braking is on and the previous output throttle was below
                ' 3, so easing off the trigger brakes automatically.
                If (value And (Me.BrakeButton = BrakeButtonType.Brake)) Or (DynamicBrake And ThrottleOut < 3) Then
                    'If the button was pressed last time then don't reset the brake count
                    If Not pBrakeMid Then pBrakeCount = 0

                    Return True
                Else
                    Return False
                End If
            ' PBPro passes the bit through; any other type matches no case, and the function
            ' returns its default False.
            Case Powerbase.PowerbaseType.PBPro
                Return value
        End Select
    End Function
    ''' <summary>
    ''' On C7042, turns a held brake into a pulse pattern across getter calls, so that softer
    ''' settings brake on fewer updates.
    ''' </summary>
    Private Function TransformBROutput(ByVal value As Boolean) As Boolean
        Select Case pCar.PB.PBType
            Case Powerbase.PowerbaseType.C7042
                'Make sure to stay in the pitlane, must control brake during the pitlane
                If pCar.Pitlane Then
                    ' For the first 200 ms after pit entry, the brake is forced on regardless of
                    ' input.
                    If Now.Subtract(pCar.PitEntryTime).TotalMilliseconds < 200 Then
                        Return True
                    End If
                End If

                'C7042s in dash need to use the button to control the number of brakes
                If pCar.ChipType = Car.ChipTypes.InCarPro Then Return value

                'So here we are setting the brake power level
                'If the throttle information is OK then check to see if we want to reset the brake level
                If value Then
                    If pBrakeCount = 0 Then
                        'If we've just turned brake on then set it to full strength
                        pBrakeCount = 1
                        pvBrakeStrength = pBrakeStrength
                        Return True
                    Else
                        If pBrakeCount > pvBrakeStrength Then
                            'Need to reset the count
                            pBrakeCount = 1
                            ' Progressive braking brings each later pulse one update sooner until
                            ' it brakes on every update. With MediumHard held, the pulses come
                            ' after two, then one, then zero skipped updates.
                            If pProgressiveBrake And pvBrakeStrength > 0 Then pvBrakeStrength -= 1
                            Return True
                        Else
                            pBrakeCount += 1
                            Return False
                        End If
                    End If
                Else
                    Return False
                End If
            Case Powerbase.PowerbaseType.PBPro
                ' This is handled at the powerbase level
                'For the powerbase pro then this is dealt with at the powerbase level
                Return value
        End Select
    End Function
    Private Function TransformLCInput(ByVal value As Boolean) As Boolean
        'We can apply some processing here if required
        Return value
    End Function
    Private Function TransformLCOutput(ByVal value As Boolean) As Boolean
        'We can apply some processing here if required
        Return value
    End Function
    ''' <summary>
    ''' Fills the middle-stage throttle, lane change and brake for a pace car from its fixed
    ''' settings, from a recorded pacer profile, or with random lane changes.
    ''' </summary>
    Private Sub SetPaceCarThrottleValues()
        Dim v As Byte
        Dim w As Decimal

        ' And binds tighter than Or, so TestPaceCars gates only FreePractice. Running and
        ' LeaderFinished always enter this block, and any other status holds the pace car stopped
        ' with the brake on.
        If MySettings.TestPaceCars And pCar.Race.Status = Race.StatusValues.FreePractice Or pCar.Race.Status = Race.StatusValues.Running Or pCar.Race.Status = Race.StatusValues.LeaderFinished Then
            'We're in testing mode so we will set the throttle at a constant value
            'If lap count is -1 then we are not actually testing
            If pCar.LapCount < 0 Then
                'Speed needs to be set to 63 for pittiming
                pThrottleMid = pCar.PaceCarSpeed
                pLaneChangeMid = False
                pBrakeMid = False
            Else
                If pCar.PaceCarVariableThrottle Then
                    ' w is the clock less PBStartTime, less LapEnd at the current lap count and
                    ' TrackCallTime at the next lap. GetThrottle returns a full byte whose bits 6
                    ' and 7 are read as lane change and brake.
                    w = pCar.PB.ClockTime - pCar.Race.PBStartTime - pCar.LapEnd(pCar.LapCount) - pCar.TrackCallTime(pCar.LapCount + 1)
                    v = pCar.Race.Pacers.GetThrottle(pCar.CarID, pCar.Race.TrackID, w, pCar.PB.PBType)
                    pLaneChangeMid = BitHandling.IsBitSet(v, 6)
                    pBrakeMid = BitHandling.IsBitSet(v, 7)
                    v = v And (&HFFFFFFFFFFFFFFBFUL And &HFFFFFFFFFFFFFF7FUL) 'This ensures that lane change and brake aren't counted as throttle
                    If v = 0 Then
                        'Apply dynamic braking if selected
                        If pDynamicBrake Then pBrakeMid = True
                        pThrottleMid = 0
                    Else
                        ' The speed adjustment is added only to a non-zero throttle and clamped to
                        ' 0–63; 40 with −5 gives 35, and 60 with +10 gives 63.
                        If v + pCar.PaceCarSpeedAdj < 0 Then
                            pThrottleMid = 0
                        ElseIf v + pCar.PaceCarSpeedAdj > 63 Then
                            pThrottleMid = 63
                        Else
                            pThrottleMid = v + pCar.PaceCarSpeedAdj
                        End If
                    End If
                Else
                    ' Fixed mode clamps speed plus adjustment to 0–63 and never brakes.
                    pThrottleMid = Math.Min(63, Math.Max(0, pCar.PaceCarSpeed + pCar.PaceCarSpeedAdj))
                    pBrakeMid = False
                    If pCar.PaceCarLaneChange Then
                        ' Rnd returns a value in [0, 1), so a PaceCarLaneChangePercentage of 30
                        ' passes on to the lane change checks on about 30% of reads.
                        If Rnd() >= (pCar.PaceCarLaneChangePercentage / 100) Then
                            'Not on the lane change
                            pLaneChangeMid = False
                        Else
                            If pCar.LapCount < 0 Then
                                pLaneChangeMid = False
                            ElseIf pCar.TrackCallTime(pCar.LapCount) > 0 Then
                                pLaneChangeMid = False
                            Else
                                w = pCar.PB.ClockTime - pCar.Race.PBStartTime - pCar.LapEnd(pCar.LapCount) - pCar.TrackCallTime(pCar.LapCount + 1)
                                ' Lane change is held off inside the pit entrance window and set
                                ' everywhere else in the lap. With PitEntranceMin 9.5 and
                                ' PitEntranceMax 0.5, the window wraps and covers w ≥ 9.5 or w ≤
                                ' 0.5.
                                If pCar.Race.PitEntranceMin > pCar.Race.PitEntranceMax Then 'Targets split over the start/finish line
                                    If w >= pCar.Race.PitEntranceMin Or w <= pCar.Race.PitEntranceMax Then
                                        pLaneChangeMid = False
                                    Else
                                        pLaneChangeMid = True
                                    End If
                                Else 'pitlane targets not split over start/finish line
                                    If w >= pCar.Race.PitEntranceMin And w <= pCar.Race.PitEntranceMax Then
                                        pLaneChangeMid = False
                                    Else
                                        pLaneChangeMid = True
                                    End If
                                End If
                            End If
                        End If
                    Else
                        pLaneChangeMid = False
                    End If
                End If
            End If
        Else
            pThrottleMid = 0
            pLaneChangeMid = False
            pBrakeMid = True
        End If
    End Sub
    Public ReadOnly Property ThrottleIn() As Integer
        Get
            Return pThrottleIn
        End Get
    End Property
    Public ReadOnly Property ThrottleOut() As Integer
        Get
            Return pThrottleOut
        End Get
    End Property
    Public ReadOnly Property BrakeIn() As Boolean
        Get
            Return pBrakeIn
        End Get
    End Property
    Public ReadOnly Property BrakeOut() As Boolean
        Get
            Return pBrakeOut
        End Get
    End Property
    Public ReadOnly Property LaneChangeIn() As Boolean
        Get
            Return pLaneChangeIn
        End Get
    End Property
    Public ReadOnly Property LaneChangeOut() As Boolean
        Get
            Return pLaneChangeOut
        End Get
    End Property
    Public ReadOnly Property UpdateFrequency() As Integer
        Get
            Return pUpdateFrequency
        End Get
    End Property
    Public Property MapProfile() As ThrottleProfile
        Get
            Return pMapProfile
        End Get
        Set(ByVal value As ThrottleProfile)
            pMapProfile = value
        End Set
    End Property
    Public Property MapMax() As Integer
        Get
            Return pMapMax
        End Get
        Set(ByVal value As Integer)
            If value < 50 Then Exit Property
            If value > 63 Then Exit Property
            pMapMax = value
        End Set
    End Property
    Public Property MapMid() As Integer
        Get
            Return pMapMid
        End Get
        Set(ByVal value As Integer)
            ' Accepts only 10–40 and otherwise keeps the old value, which keeps the lowest
            ' non-zero knot at least 1.
            If value < 10 Then Exit Property
            If value > 40 Then Exit Property
            pMapMid = value
        End Set
    End Property
    Public Property MapSlope() As Double
        Get
            Return pMapSlope
        End Get
        Set(ByVal value As Double)
            ' Accepts only 0.5–3, so MapMid ± 3 × MapSlope stays within 1–49.
            If value < 0.5 Then Exit Property
            If value > 3 Then Exit Property
            pMapSlope = value
        End Set
    End Property
    Public Property ThrottleType() As ThrottleTypes
        Get
            Return pThrottleType
        End Get
        Set(ByVal value As ThrottleTypes)
            If pThrottleType = value Then Exit Property
            pThrottleType = value
        End Set
    End Property
    Public ReadOnly Property IsPowerbase() As Boolean
        Get
            Return pThrottleType = ThrottleTypes.Powerbase
        End Get
    End Property
    Public ReadOnly Property IsBluetooth() As Boolean
        Get
            Return pThrottleType = ThrottleTypes.Bluetooth
        End Get
    End Property
    Public ReadOnly Property IsScorpius() As Boolean
        Get
            Return pThrottleType = ThrottleTypes.Scorpius
        End Get
    End Property
    ''' <summary>
    ''' Rename, timeout, recalibrate and buzz requests are dropped when no wireless throttle is
    ''' held.
    ''' </summary>
    Public Sub RenameWireless(ByVal name As String)
        If Not pWThrottle Is Nothing Then pWThrottle.Rename(name)
    End Sub
    Public Sub UpdateTimeout()
        If Not pWThrottle Is Nothing Then pWThrottle.SetTimeout(MySettings.WirelessTimeout)
    End Sub
    ''' <summary>
    ''' Any existing wireless throttle is disposed first, so at most one is held; its three events
    ''' go to MyThrottleProcessor rather than to this class.
    ''' </summary>
    Public Sub EnableBluetooth(ByVal radio As InTheHand.Net.Bluetooth.BluetoothRadio, ByVal address As InTheHand.Net.BluetoothAddress)
        DisableBluetooth()
        pWThrottle = New BluetoothThrottle(radio, address, pCar.ID)
        AddHandler pWThrottle.ThrottleDataReceived, AddressOf MyThrottleProcessor.ThrottleDataReceived
        AddHandler pWThrottle.ThrottleConnectedChanged, AddressOf MyThrottleProcessor.ThrottleConnectedChanged
        AddHandler pWThrottle.ThrottleConnectionEnded, AddressOf MyThrottleProcessor.ThrottleConnectionEnded
    End Sub
    Public Sub DisableBluetooth()
        ' Does nothing when no wireless throttle is held.
        If pWThrottle Is Nothing Then Exit Sub
        pWThrottle.Dispose()
        pWThrottle = Nothing
    End Sub
    Public Property SwitchButton() As SwitchButtonType
        Get
            Return pSwitchButton
        End Get
        Set(ByVal value As SwitchButtonType)
            pSwitchButton = value
        End Set
    End Property
    Public Property BrakeButton() As BrakeButtonType
        Get
            Return pBrakeButton
        End Get
        Set(ByVal value As BrakeButtonType)
            pBrakeButton = value
        End Set
    End Property
    Public Property BrakeValue() As Integer
        Get
            Return pBrakeValue
        End Get
        Set(ByVal value As Integer)
            ' Changing the value on a Standard chip also picks BrakeStrength and ProgressiveBrake
            ' from bands of the 0–63 range.
            If pBrakeValue = value Then Exit Property
            pBrakeValue = value
            'Also set the brake stregth/progressive brake state to track
            If pCar.ChipType = Car.ChipTypes.Standard Then
                ' The band is value × 12 / 63, rounded. Bands 0–5 pick progressive braking from
                ' VeryHard to VerySoft, bands 6–10 pick fixed braking back from VerySoft to Hard,
                ' and higher bands pick fixed VeryHard. For example, 30 gives 5.71, rounded to 6,
                ' which is VerySoft fixed.
                Select Case CInt((pBrakeValue * 12) / 63)
                    Case 0
                        Me.BrakeStrength = BrakeStregth.VeryHard
                        Me.ProgressiveBrake = True
                    Case 1
                        Me.BrakeStrength = BrakeStregth.Hard
                        Me.ProgressiveBrake = True
                    Case 2
                        Me.BrakeStrength = BrakeStregth.MediumHard
                        Me.ProgressiveBrake = True
                    Case 3
                        Me.BrakeStrength = BrakeStregth.MediumSoft
                        Me.ProgressiveBrake = True
                    Case 4
                        Me.BrakeStrength = BrakeStregth.Soft
                        Me.ProgressiveBrake = True
                    Case 5
                        Me.BrakeStrength = BrakeStregth.VerySoft
                        Me.ProgressiveBrake = True
                    Case 6
                        Me.BrakeStrength = BrakeStregth.VerySoft
                        Me.ProgressiveBrake = False
                    Case 7
                        Me.BrakeStrength = BrakeStregth.Soft
                        Me.ProgressiveBrake = False
                    Case 8
                        Me.BrakeStrength = BrakeStregth.MediumSoft
                        Me.ProgressiveBrake = False
                    Case 9
                        Me.BrakeStrength = BrakeStregth.MediumHard
                        Me.ProgressiveBrake = False
                    Case 10
                        Me.BrakeStrength = BrakeStregth.Hard
                        Me.ProgressiveBrake = False
                    Case Else
                        Me.BrakeStrength = BrakeStregth.VeryHard
                        Me.ProgressiveBrake = False
                End Select
            End If
        End Set
    End Property

    Public Property SwitchValue() As Boolean
        Get
            Return pSwitchValue
        End Get
        Set(ByVal value As Boolean)
            ' Acts only on a change of state, so holding the switch does nothing further.
            If value = pSwitchValue Then Exit Property
            pSwitchValue = value
            Select Case pSwitchButton
                Case SwitchButtonType.Lights
                    ' Lights need an in-car chip; Scorpius throttles follow the switch state
                    ' directly, and others toggle the lights on each press.
                    If pCar.ChipType = Car.ChipTypes.InCarPro Then
                        'Means we can switch the lights on
                        If ThrottleType = ThrottleTypes.Scorpius Then
                            pCar.LightsOn = pSwitchValue
                        Else
                            If pSwitchValue Then pCar.LightsOn = Not pCar.LightsOn
                        End If
                    End If
                Case SwitchButtonType.TrackCall
                    'This only applies to C7042s
                    If pSwitchValue Then
                        If pCar.PB.PBType = Powerbase.PowerbaseType.C7042 Then
                            If pCar.Race.IsRunning(pCar) And pCar.LapCount >= 0 Then
                                RaiseEvent TrackCall(pCar)
                            End If
                        End If
                    End If
                ' KERS follows the switch while the switch is assigned to it.
                Case SwitchButtonType.KERS
                    pKERSActive = pSwitchValue
            End Select
        End Set
    End Property
    Public Property BrakeStrength() As BrakeStregth
        Get
            Return pBrakeStrength
        End Get
        Set(ByVal value As BrakeStregth)
            pBrakeStrength = value
        End Set
    End Property
    Public Property Connected() As Boolean
        Get
            Return pConnected
        End Get
        Set(ByVal value As Boolean)
            ' Setting the same value again does nothing, so the resets below run only on a real
            ' change.
            If value = pConnected Then Exit Property
            pConnected = value

            'If we've just connected then reset the internal limits
            Select Case pConnected
                ' This branch runs only on connecting. It resets pMax and
                ' the idle state, but leaves pMin unchanged.
                Case True
                    pMax = 50
                    pIdleState = IdleStates.Active
            End Select
        End Set
    End Property
    Public Property Power() As Integer
        Get
            Return pPower
        End Get
        Set(ByVal value As Integer)
            ' Clamped to 0–100 because TransformTRInput divides it by 100 for a 0–1 factor; 150
            ' stores 100.
            If value > 100 Then
                pPower = 100
            ElseIf value < 0 Then
                pPower = 0
            Else
                pPower = value
            End If
        End Set
    End Property
    Public Property ProgressiveBrake() As Boolean
        Get
            Return pProgressiveBrake
        End Get
        Set(ByVal value As Boolean)
            pProgressiveBrake = value
        End Set
    End Property
    Public Property DynamicBrake() As Boolean
        Get
            Return pDynamicBrake
        End Get
        Set(ByVal value As Boolean)
            pDynamicBrake = value
        End Set
    End Property
    ''' <summary>
    ''' Times the idle period only when called, as it is on each Value set, so the move to Idle and
    ''' its Active(False) event come on the first update after the wait has passed.
    ''' </summary>
    Public Sub CheckIdle()
        Select Case pIdleState
            Case IdleStates.Active
                'Here we are active. 
                'If the throttle goes below the minimum then start timing the idle period
                If pThrottleIn < pMin Then
                    pIdleState = IdleStates.IdleStarted
                    pIdleStart = Now
                End If
            Case IdleStates.IdleStarted
                'Here we are looking for the throttle to increase again
                If pThrottleIn >= pMin Then
                    'We started moving again
                    pIdleState = IdleStates.Active
                Else
                    'We are stil awaiting movement
                    Dim currentTime As Date = Now
                    Dim idleTime As TimeSpan = currentTime.Subtract(pIdleStart)
                    ' AutoTrackCallTime is in seconds, so a setting of 5 needs more than 5000 ms
                    ' below pMin.
                    If idleTime.TotalMilliseconds > (Globals.MySettings.AutoTrackCallTime * 1000) Then
                        pIdleState = IdleStates.Idle
                        RaiseEvent Active(False)
                    End If
                End If
            Case IdleStates.Idle
                ' A reading at or above pMin returns the car to Active and raises Active(True),
                ' matching the earlier Active(False).
                If pThrottleIn >= pMin Then
                    pIdleState = IdleStates.Active
                    RaiseEvent Active(True)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Clears the per-update values and KERS state but keeps calibration, idle state, middle-stage
    ''' values and brake settings. Writing −1 to the field skips the Standard-chip band mapping in
    ''' BrakeValue and makes the getter fall back to BrakeStrength × 51.
    ''' </summary>
    Public Sub Reset()
        pThrottleIn = 0
        pThrottleOut = 0
        pLaneChangeIn = False
        pLaneChangeOut = False
        pBrakeIn = False
        pBrakeOut = False
        pBrakeValue = -1
        pSwitchValue = False
        pKERSBurning = False
        pKERSActive = False
        pKERSLastBurn = Now
    End Sub
    ''' <summary>
    ''' Returns the bounds to the constructor values 10 and 50, so TransformTRInput widens them
    ''' again from the next readings.
    ''' </summary>
    Public Sub Recalibrate()
        pMax = 50
        pMin = 10
        If Not pWThrottle Is Nothing Then
            pWThrottle.Recalibrate()
        End If

    End Sub
    Public Sub Buzz(ByVal count As Integer, ByVal duration As Integer, ByVal pause As Integer)
        If Not pWThrottle Is Nothing Then
            pWThrottle.Buzz(count, duration, pause)
        End If
    End Sub
    ''' <summary>
    ''' The defaults give Linear mapping, full power, progressive and dynamic braking at MediumHard,
    ''' and spline settings within the setter ranges. pBrakeValue is left at 0, so the getter sends
    ''' a raw brake level of 0 until Reset or BrakeValue changes it.
    ''' </summary>
    Sub New(ByVal c As Car)
        pCar = c
        pThrottleIn = 0
        pLaneChangeIn = False
        pBrakeIn = False
        pConnected = False
        pDynamicBrake = True
        pProgressiveBrake = True
        pBrakeStrength = BrakeStregth.MediumHard
        pPower = 100
        pMin = 10
        pMax = 50
        pMapProfile = ThrottleProfile.Linear
        pMapMax = 63
        pMapMid = 25
        pMapSlope = 2
        pBrakeButton = BrakeButtonType.Brake
        pThrottleType = ThrottleTypes.Powerbase
        pLastChange = Now
        pKERSBurning = False
        pKERSActive = False
        pKERSLastBurn = Now
        pUpdateFrequency = 0
    End Sub
End Class
