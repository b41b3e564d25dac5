Public Class Car
#Region "Types"
    Public Enum CarTypes
        Standard
        ConstantPace
        VariablePace
    End Enum
    Public Enum ChipTypes
        Standard
        InCarPro
    End Enum
    Public Enum FuelBurnStates
        Unknown
        Burning
        Refuelling
    End Enum
    Private Enum LightStates
        Unknown
        Low1
        Low2
        Low3
        MidLow
        MidHigh
        High
        Off
    End Enum
    Public Enum PitlaneStates
        Outside
        Entering
        Inside
        Leaving
    End Enum
    Private Enum PaceSpeedChanges
        None
        Up
        Down
    End Enum

    ''' <summary>
    ''' Lets Active re-post itself with its argument.
    ''' </summary>
    Private Delegate Sub ActiveInvoker(ByVal active As Boolean)
#End Region

#Region "Fields"
    Public Race As Race
    Public PB As Powerbase
    Public Pit As PitBase
    Private pID As Integer
    Private pCarID As Integer
    Private pDriverID As Integer
    Private pDriverName As String
    Private pDriverPronounced As String
    Private pCarName As String
    Private pDriverColour As Color
    Private pCarColour As Color
    Private pCarPicture As Bitmap
    Private pDriverPicture As Bitmap
    Private pLapCount As Integer
    Private pFinished As Boolean
    Private pLapEnd As New List(Of Decimal)
    Private pLapFuel As New List(Of Decimal)
    Private pFuelEnd As New List(Of Decimal)
    Private pPitTime As New List(Of Decimal)
    Private pTrackCallTime As New List(Of Decimal)
    Private pPenalties As New List(Of Integer)
    Private pStartPosition As Integer
    Private pStartFuelPercentage As Decimal
    Private pStartDelay As Decimal
    Private pFuel As Decimal
    Private pTankSize As Decimal
    Private pBurnRateIndex As Integer
    Private pFullTankSpeed As Integer
    Private pFuelBurnState As FuelBurnStates
    Private pBurnLast As DateTime
    Private pRefuelLast As DateTime
    Private pSafetySpeed As Integer
    Private pVisible As Boolean
    Private pLED As Boolean
    Private pPitlaneState As PitlaneStates
    Private pPitEntryStart As DateTime
    Private pPitEntryTime As DateTime
    Private pPitExitStart As DateTime
    Private pPitRefuelFlag As Boolean
    Private pPitCount As Integer
    Private pPaceCar As Boolean
    Private pPaceCarSpeed As Integer
    Private pPaceCarSpeedAdj As Integer
    Private pPaceCarLastMod As PaceSpeedChanges
    Private pPaceCarLaneChange As Boolean
    Private pPaceCarLaneChangePercentage As Integer
    Private pPaceCarTargetTime As Decimal
    Private pPaceCarVariableThrottle As Boolean
    Private pPLLightState As LightStates
    Private pThrottle As Throttle
    Private pInstruments As CarInstruments
    Private pLightsOn As Boolean
    Private pChipType As Integer
    Private pKERSReserve As Decimal
    Private pPenaltyCount As Integer
    Private pFalseStart As Boolean
    Private pLapSound As String
#End Region

#Region "Properties"

    Public Property DriverID() As Integer
        Get
            Return pDriverID
        End Get
        Set(ByVal value As Integer)
            pDriverID = value
        End Set
    End Property
    Public Property CarID() As Integer
        Get
            Return pCarID
        End Get
        Set(ByVal value As Integer)
            pCarID = value
        End Set
    End Property

    Public Property DriverName() As String
        Get
            Return pDriverName
        End Get
        Set(ByVal value As String)
            pDriverName = value
            ' Instruments must be assigned before this setter runs.
            If MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.DriverName Then
                Instruments.Label.Text = DriverName
            End If
        End Set
    End Property
    Public Property DriverPronounced() As String
        Get
            Return pDriverPronounced
        End Get
        Set(ByVal value As String)
            pDriverPronounced = value
        End Set
    End Property
    Public Property CarName() As String
        Get
            Return pCarName
        End Get
        Set(ByVal value As String)
            pCarName = value
            If MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.CarName Then
                Instruments.Label.Text = CarName
            End If
        End Set
    End Property
    Public Property CarPicture() As Bitmap
        Get
            Return pCarPicture
        End Get
        Set(ByVal value As Bitmap)
            ' The car takes ownership and disposes the previous bitmap, so never assign the
            ' instance already held or one used elsewhere.
            If pCarPicture IsNot Nothing Then
                pCarPicture.Dispose()
            End If
            pCarPicture = value
            If MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.CarImage Then
                Instruments.Picture.Image = CarPicture
            End If
        End Set
    End Property
    Public Property DriverPicture() As Bitmap
        Get
            Return pDriverPicture
        End Get
        Set(ByVal value As Bitmap)
            ' Same ownership rule as CarPicture.
            If pDriverPicture IsNot Nothing Then
                pDriverPicture.Dispose()
            End If
            pDriverPicture = value
            If MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.DriverImage Then
                Instruments.Picture.Image = DriverPicture
            End If
        End Set
    End Property
    ''' <summary>
    ''' Bit 7 carries the lights state; the other bits are fixed.
    ''' </summary>
    Public ReadOnly Property AuxByte() As Byte
        Get
            ' update aux byte for a car & pass to pBase through aux bus
            Dim auxvalue As Byte = 31
            If LightsOn Then
                auxvalue = BitSet(auxvalue, 7, True)
            End If
            Return auxvalue
        End Get
    End Property
    ''' <summary>
    ''' The aux packet is sent only when the value changes.
    ''' </summary>
    Public Property LightsOn() As Boolean
        Get
            Return pLightsOn
        End Get
        Set(ByVal value As Boolean)
            If pLightsOn <> Value Then
                pLightsOn = Value
                PB.SendAuxPkt()
            End If
        End Set
    End Property
    Public Property ChipType() As ChipTypes
        Get
            Return pChipType
        End Get
        Set(ByVal value As ChipTypes)
            pChipType = value
        End Set
    End Property
    Public Property LapSound() As String
        Get
            Return pLapSound
        End Get
        Set(ByVal value As String)
            pLapSound = value
        End Set
    End Property
    Public Property LED() As Boolean
        Get
            Return pLED
        End Get
        Set(ByVal value As Boolean)
            pLED = value
        End Set
    End Property
    ''' <summary>
    ''' Logs only on a change.
    ''' </summary>
    Public Property FuelBurnState() As FuelBurnStates
        Get
            Return pFuelBurnState
        End Get
        Private Set(ByVal value As FuelBurnStates)
            If pFuelBurnState <> value Then
                pFuelBurnState = value
                Select Case pFuelBurnState
                    Case FuelBurnStates.Burning
                        frmSyslog.AddText(ID, "Burning fuel")
                    Case FuelBurnStates.Refuelling
                        frmSyslog.AddText(ID, "Refuelling")
                    Case Else
                        frmSyslog.AddText(ID, "Zero throttle")
                End Select
            End If
        End Set
    End Property
    Public Property PitLaneState() As PitlaneStates
        Get
            Return pPitlaneState
        End Get
        Private Set(ByVal value As PitlaneStates)
            If pPitlaneState <> value Then
                pPitlaneState = value
                Select Case pPitlaneState
                    Case PitlaneStates.Entering
                        frmSyslog.AddText(ID, "Entering pitlane (no sensors)")
                    Case PitlaneStates.Leaving
                        frmSyslog.AddText(ID, "Leaving pitlane (no sensors)")
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Posted to frmMain's thread with BeginInvoke, so the change happens later and is dropped if
    ''' frmMain is not open. Only a change of LED reaches Race, and becoming active also makes the
    ''' car visible.
    ''' </summary>
    Public Sub Active(ByVal value As Boolean)
        Dim fm As frmMain = Application.OpenForms("frmMain")
        If fm Is Nothing Then Exit Sub
        If fm.InvokeRequired Then
            fm.BeginInvoke(New ActiveInvoker(AddressOf Active), New Object() {value})
        Else
            If Value <> LED Then
                LED = Value
                If LED Then
                    If Not Visible Then
                        Visible = True
                    End If
                    Race.CarActive(Me)
                Else
                    Race.CarIdle(Me)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same thread hop, so the pit state changes asynchronously.
    ''' </summary>
    Public Sub PitIn()
        Dim fm As frmMain = Application.OpenForms("frmMain")
        If fm Is Nothing Then Exit Sub
        If fm.InvokeRequired Then
            fm.BeginInvoke(New MethodInvoker(AddressOf PitIn))
        Else
            Pitlane = True
        End If
    End Sub

    Public Sub PitOut()
        Dim fm As frmMain = Application.OpenForms("frmMain")
        If fm Is Nothing Then Exit Sub
        If fm.InvokeRequired Then
            fm.BeginInvoke(New MethodInvoker(AddressOf PitOut))
        Else
            Pitlane = False
        End If
    End Sub

    ''' <summary>
    ''' Reads True for Inside and Leaving. Entering is an unconfirmed sensorless entry and still
    ''' counts as outside. The setter acts only when the value changes, so duplicate sensor or
    ''' manual events are ignored.
    ''' </summary>
    Public Property Pitlane() As Boolean
        Get
            Select Case PitLaneState
                Case PitlaneStates.Inside, PitlaneStates.Leaving
                    Return True
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal Value As Boolean)
            ' This sub may be called by:
            '   - pitlane sensors
            '   - Car.PitIn & Car.PitOut
            '   - Car.Throttle.PitIn and Car.Throttle.PitOut
            '   - CarInstruments.Pitlane
            '   - BurnFuel (when throttle = 0 and is leaving pit so process after 500mS delay)
            '   - Reset()         

            If Value <> Pitlane Then ' Compare incoming value with this..IsPitLane
                If Value = False Then
                    ' Car has left pit - ignore duplicate sensors

                    ' CAR LEAVING PITLANE

                    '   - decrement penalties if sensible
                    '   - increment pit count
                    '   - reset Instruments.PitLaneLimit to avoid confusing the labhour
                    Instruments.Pitlane = False
                    pPitCount = PitCount + 1
                    ' A pace car's pit counter shows its speed adjustment instead (see AddLap).
                    If Not PaceCar Then Instruments.PitCounter.Value = PitCount
                    PitLaneState = PitlaneStates.Outside

                    ' Pit time goes to the lap in progress, index LapCount + 1 (index 0 before the
                    ' first crossing). AveLapTime then leaves that lap out.
                    pPitTime(LapCount + 1) += Instruments.PitLaneTimer.TotalTime

                    '   - check if speeding in pits exceeds minimum pit time
                    If MySettings.PenaltyPitSpeeding AndAlso Instruments.PitLaneTimer.MovingTime < Race.MinPitTime Then
                        PenaltyCount += 1
                        frmSyslog.AddText(ID, "Add pitlane speeding penalty")

                    ElseIf Not pPitRefuelFlag And Not Finished Then
                        '   - remove 1 penalty if refuelling has succeeded and time exceeds min stationary time
                        '   - remove 1 penalty if refuelling has not happened (race finished or refuel disallowed and time exceeds min stationary time
                        Select Case PenaltyCount
                            ' At most one penalty is served per stop, judged on the count at exit.
                            ' A drive-through clears it on any exit. A stop-and-go clears it only
                            ' if stationary time reached that penalty's time. A third penalty
                            ' under Disqualified is never served. Stops with a refuel, or after
                            ' the car finished, serve nothing.
                            Case 1
                                If MySettings.Penalty1Action = RegistrySettings.PenaltyActionTypes.DriveThrough Then
                                    PenaltyCount -= 1
                                ElseIf MySettings.Penalty1Action = RegistrySettings.PenaltyActionTypes.StopAndGo Then
                                    If Instruments.PitLaneTimer.StationaryTime >= MySettings.Penalty1Time Then
                                        PenaltyCount -= 1
                                    End If
                                End If
                            Case 2
                                If MySettings.Penalty2Action = RegistrySettings.PenaltyActionTypes.DriveThrough Then
                                    PenaltyCount -= 1
                                ElseIf MySettings.Penalty2Action = RegistrySettings.PenaltyActionTypes.StopAndGo Then
                                    If Instruments.PitLaneTimer.StationaryTime >= MySettings.Penalty2Time Then
                                        PenaltyCount -= 1
                                    End If
                                End If
                            Case 3
                                If MySettings.Penalty3Effect <> RegistrySettings.Penalty3EffectTypes.Disqualified Then
                                    If MySettings.Penalty3Action = RegistrySettings.PenaltyActionTypes.DriveThrough Then
                                        PenaltyCount -= 1
                                    ElseIf MySettings.Penalty3Action = RegistrySettings.PenaltyActionTypes.StopAndGo Then
                                        If Instruments.PitLaneTimer.StationaryTime >= MySettings.Penalty3Time Then
                                            PenaltyCount -= 1
                                        End If
                                    End If
                                End If
                        End Select
                    Else
                        frmSyslog.AddText(ID, "Pit stop refuel or race finished so no penalty removal")
                    End If

                    '   - add final lap (GP or PB endurance)
                    Select Case Pit.PitType
                        ' For these pit types the pit exit also counts as the line crossing, so a
                        ' lap is added at the powerbase clock. AddLap still rejects it if it comes
                        ' too soon.
                        Case PitBase.PitTypeValues.PitEntryOnlyAfterSF, PitBase.PitTypeValues.PitEntryExitAfterSF, PitBase.PitTypeValues.NoPitAfterSF
                            If AddLap(PB.ClockTime) Then    ' Add final lap - PitEntryOnlyAfterSF or PitEntryExitAfterSF
                                Race.CheckForEnd()
                            End If
                    End Select

                    '   - set classic car speed
                    If MySettings.CarPerformance Then
                        SetThrottleMap(PB, Me)
                    End If
                    Race.PitExit(Me)            ' inform all trackers
                    frmSyslog.AddText(ID, "Exit pitlane with " & PenaltyCount & " penalties")
                ElseIf Value = True Then
                    PitLaneState = PitlaneStates.Inside
                    pPitEntryTime = Now
                    pPitRefuelFlag = False

                    ' Timer limits come from the penalty count on entry. A penalty added while in
                    ' the pit is not shown here but is still judged at exit.
                    Instruments.PitLaneTimer.MovingLimit = Race.MinPitTime
                    Select Case PenaltyCount
                        Case 1
                            If MySettings.Penalty1Action = RegistrySettings.PenaltyActionTypes.StopAndGo Then
                                Instruments.PitLaneTimer.StationaryLimit = MySettings.Penalty1Time
                            Else
                                Instruments.PitLaneTimer.StationaryLimit = 0
                            End If
                        Case 2
                            If MySettings.Penalty2Action = RegistrySettings.PenaltyActionTypes.StopAndGo Then
                                Instruments.PitLaneTimer.StationaryLimit = MySettings.Penalty2Time
                            Else
                                Instruments.PitLaneTimer.StationaryLimit = 0
                            End If
                        Case 3
                            If MySettings.Penalty3Action = RegistrySettings.PenaltyActionTypes.StopAndGo Then
                                Instruments.PitLaneTimer.StationaryLimit = MySettings.Penalty3Time
                            Else
                                Instruments.PitLaneTimer.StationaryLimit = 0
                            End If
                        Case Else
                            Instruments.PitLaneTimer.StationaryLimit = 0
                    End Select
                    Instruments.Pitlane = True ' Display
                    PlaySound(Sounds.SoundFiles.PitEntry_Car, Me)       ' Play sound
                    If MySettings.CarPerformance Then ' Car now in pitlane - only class car speed
                        SetThrottleMap(PB, Me)
                    End If
                    Race.PitEntry(Me)           ' Inform all trackers
                    frmSyslog.AddText(ID, "Into pitlane with " & PenaltyCount & " penalties")
                Else
                    ' CarInstruments.Pitlane() may only change IsPitlane state if Value is False
                    '   - if Value true, event from Pitlane manual input
                End If
            Else
                ' No State Change, this should not happen
            End If
        End Set
    End Property

    Public Property FullTankSpeed() As Integer
        Get
            Return pFullTankSpeed
        End Get
        Set(ByVal Value As Integer)
            ' set from relevant form (not stored on car, required by car speed display)
            pFullTankSpeed = Value
        End Set
    End Property
    Public Property SafetySpeed() As Integer
        Get
            Return pSafetySpeed
        End Get
        Set(ByVal Value As Integer)
            ' set from relevant form (not stored on car, required by car speed display)
            pSafetySpeed = Value
        End Set
    End Property
    Public Property StartFuelPercentage() As Decimal
        Get
            Return pStartFuelPercentage
        End Get
        Set(ByVal Value As Decimal)
            pStartFuelPercentage = Value
        End Set
    End Property
    Public Property StartDelay() As Decimal
        Get
            Return pStartDelay
        End Get
        Set(ByVal value As Decimal)
            pStartDelay = value
        End Set
    End Property
    Public Property StartPosition() As Integer
        Get
            Return pStartPosition
        End Get
        Set(ByVal Value As Integer)
            ' Set from the lane's Grid box when the race manager starts a race; Reset keeps it, as it
            ' keeps the start fuel and delay.
            pStartPosition = Value
        End Set
    End Property

    Public Property PaceCar() As Boolean
        Get
            Return pPaceCar
        End Get
        Set(ByVal Value As Boolean)
            ' Only switching off acts here: the throttle is reset and pace control is disabled on
            ' MyPB.
            Dim lastpacecar As Boolean = pPaceCar
            pPaceCar = Value
            If lastpacecar And Not Value Then
                Throttle.Reset()
                PaceCarEnable(MyPB, Me, False)
            End If

        End Set
    End Property
    Public Property PaceCarSpeed() As Integer
        Get
            Return pPaceCarSpeed
        End Get
        Set(ByVal Value As Integer)
            ' A new base speed drops any learned adjustment.
            pPaceCarSpeed = Value
            pPaceCarSpeedAdj = 0
        End Set
    End Property
    Public ReadOnly Property PaceCarSpeedAdj() As Integer
        Get
            Return pPaceCarSpeedAdj
        End Get
    End Property
    Public Property PaceCarLaneChange() As Boolean
        Get
            Return pPaceCarLaneChange
        End Get
        Set(ByVal Value As Boolean)
            pPaceCarLaneChange = Value
        End Set
    End Property
    Public Property PaceCarLaneChangePercentage() As Integer
        Get
            Return pPaceCarLaneChangePercentage
        End Get
        Set(ByVal Value As Integer)
            pPaceCarLaneChangePercentage = Value
        End Set
    End Property
    Public Property PaceCarVariableThrottle() As Boolean
        Get
            Return pPaceCarVariableThrottle
        End Get
        Set(ByVal Value As Boolean)
            pPaceCarVariableThrottle = Value
        End Set
    End Property
    Public Property PaceCarTargetTime() As Decimal
        Get
            Return pPaceCarTargetTime
        End Get
        Set(ByVal Value As Decimal)
            pPaceCarTargetTime = Value
        End Set
    End Property
    Public Property TankSize() As Decimal
        Get
            Return pTankSize
        End Get
        Set(ByVal Value As Decimal)
            pTankSize = Value
        End Set
    End Property
    Public Property BurnRateIndex() As Integer
        Get
            Return pBurnRateIndex
        End Get
        Set(ByVal Value As Integer)
            pBurnRateIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' BurnRateIndex must be 0 to 10. Each step adds about 15%, and index 5 gives 1.0, the Defaults
    ''' value.
    ''' </summary>
    Public ReadOnly Property BurnRate() As Decimal
        Get
            Dim mult() As Decimal = {0.5D, 0.58D, 0.66D, 0.76D, 0.87D, 1D, 1.16D, 1.33D, 1.53D, 1.76D, 2D}
            Return mult(pBurnRateIndex)
        End Get
    End Property
    Public ReadOnly Property LapCount() As Integer
        ' Return the number of laps this car has covered during the race
        ' Used as the index into the LapTimes array
        Get
            LapCount = pLapCount
        End Get
    End Property
    ''' <summary>
    ''' Applies to endurance, pursuit, and GP without LastLap. Penalty seconds are turned into laps
    ''' using the average lap time and then subtracted. Penalty1EndAmt 10 with average 4 gives
    ''' CInt(2.5) = 2 laps, since CInt rounds halves to even. A zero average gives 0 laps, and the
    ''' result never drops below 0.
    ''' </summary>
    Public ReadOnly Property CorrectedLapCount() As Integer
        ' Return the number of laps this car has covered during the race
        ' Used as the index into the LapTimes array
        Get
            Dim averageLap As Decimal
            If Race.Type = Race.TypeValues.Endurance Or Race.Type = Race.TypeValues.Pursuit Or (Race.Type = Race.TypeValues.GrandPrix And Not MySettings.LastLap) Then
                averageLap = AveLapTime
                Select Case PenaltyCount
                    Case 0
                        CorrectedLapCount = LapCount
                    Case 1
                        If averageLap > 0 Then
                            CorrectedLapCount = LapCount - CInt(MySettings.Penalty1EndAmt / averageLap)
                        Else
                            CorrectedLapCount = 0
                        End If
                    Case 2
                        If averageLap > 0 Then
                            CorrectedLapCount = LapCount - CInt(MySettings.Penalty2EndAmt / averageLap)
                        Else
                            CorrectedLapCount = 0
                        End If
                    Case 3
                        If MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.Disqualified Then
                            CorrectedLapCount = LapCount
                        Else
                            If averageLap > 0 Then
                                CorrectedLapCount = LapCount - CInt(MySettings.Penalty3EndAmt / averageLap)
                            Else
                                CorrectedLapCount = 0
                            End If
                        End If
                End Select
            Else
                CorrectedLapCount = LapCount
            End If
            If CorrectedLapCount < 0 Then
                CorrectedLapCount = 0
            End If

        End Get
    End Property
    Public ReadOnly Property PitCount() As Integer
        Get
            PitCount = pPitCount
        End Get
    End Property
    Public ReadOnly Property Finished() As Boolean
        Get
            Return pFinished
        End Get
    End Property
    Default Public ReadOnly Property Penalties(ByVal i As Integer) As Integer
        Get
            Penalties = pPenalties(i)
        End Get
    End Property
    Public ReadOnly Property LapEnd(ByVal i As Integer) As Decimal
        Get
            LapEnd = pLapEnd(i)
        End Get
    End Property
    Public ReadOnly Property LapFuel(ByVal i As Integer) As Decimal
        Get
            Return pLapFuel(i)
        End Get
    End Property
    Public ReadOnly Property FuelEnd(ByVal i As Integer) As Decimal
        Get
            Return pFuelEnd(i)
        End Get
    End Property

    Public ReadOnly Property PitEntryTime() As DateTime
        Get
            Return pPitEntryTime
        End Get
    End Property
    Public ReadOnly Property PitTime(ByVal i As Integer) As Decimal
        Get
            PitTime = pPitTime(i)
        End Get
    End Property
    Public Property TrackCallTime(ByVal i As Integer) As Decimal
        Get
            TrackCallTime = pTrackCallTime(i)
        End Get
        Set(ByVal Value As Decimal)
            pTrackCallTime(i) = Value
        End Set
    End Property
    Public Property CarColour() As Color
        Get
            Return pCarColour
        End Get
        Set(ByVal Value As Color)
            pCarColour = Value
            ' update the instruments
            If MySettings.DisplayColour = RegistrySettings.DisplayColourTypes.Car Then
                Instruments.ForeColor = Value
            End If
        End Set
    End Property
    Public Property DriverColour() As Color
        Get
            Return pDriverColour
        End Get
        Set(ByVal Value As Color)
            pDriverColour = Value
            ' update the instruments
            If MySettings.DisplayColour = RegistrySettings.DisplayColourTypes.Driver Then
                Instruments.ForeColor = Value
            End If
        End Set
    End Property
    Public ReadOnly Property Throttle() As Throttle
        Get
            Return pThrottle
        End Get
    End Property
    Public Property Instruments() As CarInstruments
        Get
            Return pInstruments
        End Get
        Set(ByVal Value As CarInstruments)
            pInstruments = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns a fraction from 0 to 1, not a percentage: 25 of 50 gives 0.5. Fuel above TankSize
    ''' reads as 1, and a tank size of zero or less reads as 0.
    ''' </summary>
    Public ReadOnly Property FuelTankPercentage() As Decimal
        Get
            If TankSize > 0 AndAlso pFuel > 0 Then
                If pFuel > TankSize Then
                    Return 1
                Else
                    Return pFuel / TankSize
                End If
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property KERSReserve() As Decimal
        ' Returns the percentage of KERS charge remaining - index into graph
        ' Must handle no KERS umbrella
        Get
            Return pKERSReserve
        End Get
    End Property
    ''' <summary>
    ''' Every set first marks the car active, which is queued to the UI thread, then clamps to 0..3.
    ''' Adding at 3 or removing at 0 leaves the count unchanged but still logs. Setting 3 again
    ''' under Disqualified repeats the sound and end check.
    ''' </summary>
    Public Property PenaltyCount() As Integer
        Get
            Return pPenaltyCount
        End Get
        Set(ByVal Value As Integer)
            Active(True)
            If Value < 0 Then
                Value = 0
            End If
            If Value > 3 Then
                Value = 3
            End If
            frmSyslog.AddText(ID, "Penalty count = " & Value)
            Dim oldpenalty As Integer = pPenaltyCount
            pPenaltyCount = Value
            Instruments.PenaltyLeds.Value = Value

            ' Adjust throttle map if a penalty changed resulting in a low speed throttle response change
            If PB.PBType = Powerbase.PowerbaseType.PBPro And MySettings.Penalty3Slow AndAlso (Value = 3 Or oldpenalty = 3 And Value < 3) Then ' Adjust if going to or from level 3
                SetThrottleMap(PB, Me)
            End If

            ' Special case of 3 penalties in a disqualifying race
            If Value = 3 And MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.Disqualified Then
                ' Under Disqualified the third penalty finishes the car at once, and AddLap then
                ' rejects its laps.
                PlaySound(Sounds.SoundFiles.Disqualified, Me)       ' Play sound
                pFinished = True
                Race.CheckForEnd()
            End If

        End Set
    End Property
    ''' <summary>
    ''' Only the first True in a race counts; Reset clears it.
    ''' </summary>
    Public Property FalseStart() As Boolean
        Get
            Return pFalseStart
        End Get
        Set(ByVal Value As Boolean)
            ' Car has jumped the start light
            ' This can be called once only (during race start)
            ' Once called, ignore
            If Value And Not pFalseStart Then
                pFalseStart = True
                If MySettings.PenaltyFalseStart Then
                    PenaltyCount += 1
                End If
            End If
        End Set
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' The reserve is floored at 0. The display gets a fraction of KERSCapacity, e.g. 4 of 10 shows
    ''' 0.4, or 0 when capacity is 0.
    ''' </summary>
    Public Sub KERSBurn(ByVal duration As Decimal)
        ' Used to adjust the KERS reserve percentage for the car in a KERS race
        ' duration is the number of seconds to apply the race configured value
        pKERSReserve -= duration
        If pKERSReserve < 0 Then
            pKERSReserve = 0
        End If
        If Race.KERSCapacity > 0 Then
            Instruments.KERSStatus(pKERSReserve / Race.KERSCapacity)
        Else
            Instruments.KERSStatus(0)
        End If
    End Sub
    ''' <summary>
    ''' Capped at KERSCapacity; AddLap adds Race.KERSAddLap every lap.
    ''' </summary>
    Public Sub KERSStore(ByVal duration As Decimal)
        ' Used to adjust the KERS reserve percentage for the car in a KERS race
        ' duration is the number of seconds to apply the race configured value
        pKERSReserve += duration
        If pKERSReserve > Race.KERSCapacity Then
            pKERSReserve = Race.KERSCapacity
        End If
        If Race.KERSCapacity > 0 Then
            Instruments.KERSStatus(pKERSReserve / Race.KERSCapacity)
        Else
            Instruments.KERSStatus(0)
        End If
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return pID
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return pVisible
        End Get
        Set(ByVal Value As Boolean)
            pVisible = Value
            Instruments.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' 0 until lap 1; the lap-0 crossing does not count.
    ''' </summary>
    Public ReadOnly Property TotalTime() As Decimal
        Get
            If LapCount > 0 Then
                Return pLapEnd(LapCount)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Penalty seconds are added to the finish time, e.g. 120.5 with Penalty2EndAmt 10 gives 130.5.
    ''' </summary>
    Public ReadOnly Property CorrectedTotalTime() As Decimal
        ' used to calculate corrected positions in endurance events
        ' does not affect results display
        Get
            If LapCount > 0 Then
                CorrectedTotalTime = pLapEnd(LapCount)
            Else
                CorrectedTotalTime = 0
            End If
            Select Case PenaltyCount
                Case 1
                    CorrectedTotalTime += MySettings.Penalty1EndAmt
                Case 2
                    CorrectedTotalTime += MySettings.Penalty2EndAmt
                Case 3
                    If MySettings.Penalty3Effect <> RegistrySettings.Penalty3EffectTypes.Disqualified Then
                        CorrectedTotalTime += MySettings.Penalty3EndAmt
                    End If
            End Select
        End Get
    End Property
    ''' <summary>
    ''' 0 means no lap yet and doubles as the not-yet-set marker in the loop.
    ''' </summary>
    Public ReadOnly Property BestLapTime() As Decimal
        ' Return fastest lap recorded
        Get
            Dim i As Integer
            Dim tempmin, templap As Decimal
            tempmin = 0

            If LapCount > 0 Then
                For i = 1 To LapCount
                    templap = LapTime(i)
                    If templap < tempmin OrElse tempmin = 0 Then
                        tempmin = templap
                    End If
                Next
                BestLapTime = tempmin
            Else
                BestLapTime = 0
            End If

        End Get
    End Property
    ''' <summary>
    ''' Ties go to the earliest lap because the comparison is strict.
    ''' </summary>
    Public ReadOnly Property BestLap() As Integer
        ' Return number of fastest lap recorded
        Get
            If LapCount > 0 Then
                Dim i As Integer
                Dim tempmin As Decimal = LapTime(1)
                Dim templap As Integer = 1

                For i = 1 To LapCount
                    If LapTime(i) < tempmin Then
                        tempmin = LapTime(i)
                        templap = i
                    End If
                Next

                BestLap = templap
            Else
                BestLap = 0
            End If
        End Get

    End Property
    ''' <summary>
    ''' In a race, lap 1 runs from the race start, since LapEnd is measured from PBStartTime. In
    ''' free practice it runs from the lap-0 crossing. Out-of-range laps give 0. On a C7042 with
    ''' TrackCallStop the lap's track call time is deducted.
    ''' </summary>
    Public ReadOnly Property LapTime(ByVal lap As Integer) As Decimal
        ' Return the time taken for a specific lap
        Get
            If lap > 0 And lap <= LapCount Then
                If lap = 1 And Race.Status <> Race.StatusValues.FreePractice Then
                    LapTime = LapEnd(lap)
                Else
                    LapTime = LapEnd(lap) - LapEnd(lap - 1)
                End If

                If PB.PBType = Powerbase.PowerbaseType.C7042 Then
                    If MySettings.TrackCallStop Then
                        LapTime -= TrackCallTime(lap)
                    End If
                End If
            Else
                LapTime = 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Laps with pit time are left out. If every lap had a stop, it falls back to total time over
    ''' laps, e.g. 60 over 5 gives 12.
    ''' </summary>
    Public ReadOnly Property AveLapTime() As Decimal
        Get
            Dim i, ScoringLaps As Integer
            Dim Total As Decimal
            ' Return average lap times / (no lap or pit laps - for endurance races)
            ScoringLaps = 0
            Total = 0
            For i = 1 To LapCount
                If PitTime(i) = 0 Then
                    ScoringLaps += 1
                    Total += LapTime(i)
                End If
            Next
            If ScoringLaps > 0 Then
                Return Total / ScoringLaps
            ElseIf LapCount > 0 And TotalTime > 0 Then
                Return TotalTime / LapCount
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the gap as a negative number, or 0 when this car is level or ahead. On the same lap
    ''' it is the difference of lap-end times. When laps down, it adds one BestLapTime per lap
    ''' behind, plus the other car's best minus ours. In GP each correction is dropped once that car
    ''' has run the full duration. For example, 2 laps down with our best 4 and theirs 3.8 gives 8 +
    ''' 3.8 - 4 = 7.8, returned as -7.8.
    ''' </summary>
    Public ReadOnly Property RaceDifference(ByVal PrevCar As Car) As Decimal
        ' Returns the time difference to the previous car as measured
        ' from their current position
        Get
            Dim diff As Decimal = 0
            Dim i As Integer

            If PrevCar.LapCount > 0 Then
                If LapCount = PrevCar.LapCount AndAlso LapCount > 0 Then
                    diff = pLapEnd(LapCount) - PrevCar.pLapEnd(LapCount)
                ElseIf PrevCar.LapCount > LapCount Then
                    ' Reverse the difference
                    For i = LapCount + 1 To PrevCar.LapCount
                        diff += BestLapTime
                    Next
                    If Race.Type = Race.TypeValues.GrandPrix Then
                        If PrevCar.LapCount < Race.Duration Then
                            diff += PrevCar.BestLapTime
                        End If
                        If LapCount < Race.Duration Then
                            diff -= BestLapTime
                        End If
                    Else
                        diff += PrevCar.BestLapTime
                        diff -= BestLapTime
                    End If

                Else
                    diff = 0
                End If
            Else
                diff = 0
            End If
            If diff <= 0 Then
                Return 0
            Else
                Return -diff
            End If
        End Get
    End Property
    ''' <summary>
    ''' Negative when this car's best is slower, otherwise 0.
    ''' </summary>
    Public ReadOnly Property QualifyDifference(ByVal prevcar As Car) As Decimal
        ' Returns the time differece in best lap between this car
        ' and the car ahead, in a qualify race, when the next car
        ' crosses the start line.
        Get
            Dim diff As Decimal = BestLapTime - prevcar.BestLapTime
            If diff > 0 Then
                Return -diff
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns True only if the lap was counted. No lap is counted during Starting, for a finished
    ''' car, or after a third penalty under NoLaps.
    ''' </summary>
    Public Function AddLap(ByVal laptime As Decimal) As Boolean
        ' Only add a lap if it's over the lap time. This prevents
        ' false laps mid-race when Powerbase loses position
        ' but prevents laps in PB qualify when track revisited
        Dim laptemp, tempmax As Decimal
        Dim initialposition As Integer

        If LapCount > 0 AndAlso laptime - Race.PBStartTime - LapEnd(LapCount) < Race.MinLapTime Then
            ' Discard lap, only if not lap 1
            Return False
        End If

        ' Car.AddLap is called on start of race to set initial values
        If Race.Status = Race.StatusValues.Starting Then
            Return False
        End If

        ' Check that car hasn't finished
        If Finished Then
            Return False
        End If

        ' Check that car hasn't been disqualified by penalties
        If PenaltyCount = 3 And MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.NoLaps Then
            Return False
        End If

        ' Position is taken before the lap is added, so taking the lead can be announced.
        initialposition = Race.RacePosition(Me)
        ' The counter widens as the count passes 999; Reset returns it to 3 digits.
        If pLapCount = 999 Then
            Instruments.LapCount.Digits = 4
        End If
        ' Stored times are relative to Race.PBStartTime. Every per-lap list gains one entry here
        ' so the indexes stay aligned. LapEnd gains it before the count rises, since pace
        ' recording reads LapEnd(LapCount) on the throttle worker thread.
        pLapEnd.Add(laptime - Race.PBStartTime)
        pLapCount = pLapCount + 1 'Add 1 to number of laps counted so far
        frmSyslog.AddText(ID, "Adding lap, time = " & laptime & ", count = " & pLapCount)
        pFuelEnd.Add(FuelTankPercentage)
        ' Records the penalty count as it stands at the end of this lap.
        pPenalties.Add(PenaltyCount)    ' Adds same as last lap
        pLapFuel.Add(0)
        pPitTime.Add(0)
        pTrackCallTime.Add(0)
        Instruments.LapTime.Value = Me.LapTime(LapCount)
        Instruments.LapCount.Value = LapCount
        If MyLapTower.IsOpen Then
            MyLapTower.LapTime(ID, laptime)
        End If

        ' KERSStore reserve for lap
        KERSStore(Race.KERSAddLap)

        ' Grand Prix race has percentage fuel left. And count down the amount of laps left to cover
        If Race.Type = Race.TypeValues.GrandPrix And Race.Status <> Race.StatusValues.FreePractice Then ' Run a Grand Prix race
            ' Once the leader has finished and LastLap is off, a car's next crossing finishes it.
            ' The first car to reach Duration moves a Running race to LeaderFinished.
            If Race.Status = Race.StatusValues.LeaderFinished And Not MySettings.LastLap Then
                pFinished = True
            ElseIf LapCount >= Race.Duration Then ' When LapCount is racing's duration finished will be marked.
                pFinished = True
                If Race.Status = Race.StatusValues.Running Then
                    Race.Status = Race.StatusValues.LeaderFinished
                End If
            End If
        End If

        ' Calculate runs before the sounds so RacePosition below includes this lap.
        Race.Calculate() 'Now have laps so recalculate the race position

        If LapCount > 0 Then
            If Race.Status = Race.StatusValues.FreePractice Then
                ' Free practice
                PlaySound(Sounds.SoundFiles.Lap, Me)       ' Play sound
            Else
                Select Case Race.Type
                Case Race.TypeValues.GrandPrix
                    If Race.RacePosition(Me) = 1 Then
                        If LapCount = Race.Duration Then
                            PlaySound(Sounds.SoundFiles.Winner_GP, Me)       ' Play sound
                        ElseIf initialposition <> 1 OrElse LapCount = 1 Then
                            PlaySound(Sounds.SoundFiles.YouAreLeading_GP, Me)       ' Play sound
                        Else
                            PlaySound(Sounds.SoundFiles.Lap, Me)       ' Play sound
                        End If
                    Else
                        PlaySound(Sounds.SoundFiles.Lap, Me)       ' Play sound
                    End If
                Case Race.TypeValues.Endurance, Race.TypeValues.Pursuit
                    If Race.RacePosition(Me) = 1 And (initialposition <> 1 Or LapCount = 1) Then
                        PlaySound(Sounds.SoundFiles.YouAreLeading_GP, Me)       ' Play sound
                    Else
                        PlaySound(Sounds.SoundFiles.Lap, Me)       ' Play sound
                    End If
                Case Race.TypeValues.Qualify
                    If Race.RacePosition(Me) = 1 AndAlso BestLap = LapCount Then
                        PlaySound(Sounds.SoundFiles.FastestLap, Me)
                    Else
                        ' Race.RacePosition(Me) <> 1 
                        ' - next faster car will be called during its next pitexit
                        PlaySound(Sounds.SoundFiles.Lap, Me)       ' Play sound
                        frmSyslog.AddText(ID, "Best lap = " & BestLap & ", race position = " & Race.RacePosition(Me))
                    End If
                End Select
            End If
        End If

        ' No adjustment on laps with pit or track call time, or without a target time.
        If PaceCar And PitTime(LapCount) = 0 And TrackCallTime(LapCount) = 0 And PaceCarTargetTime > 0 Then
            ' Pacing speed adjustment
            ' No adjustments until second target lap
            ' No adjustments on pit laps (or track call laps)
            ' No adjustments if process turned off
            ' If variable throttle check limits before making adjustment
            ' calculate new reduced pacecar speed adj value on lap

            Select Case LapCount
                ' The start-line crossing starts the adjustment from zero.
                Case 0
                    ' Lap one
                    pPaceCarSpeedAdj = 0  ' Initially reset ready for adjustments
                    pPaceCarLastMod = PaceSpeedChanges.None
                Case 1
                    ' Variable throttle reaching this limit alters the throttle to zero
                    tempmax = Math.Max(PaceCarTargetTime * 1.5, PaceCarTargetTime + 5)
                    ' Alter targetlap to avoid timing problems with calculating the pacecar result.
                    ' Speed the car gets is equivalent to BestLapTime but the car can't do this so the
                    ' band is set up in pacecartargettime terms
                    ' Calculate the two limits by taking the larger

                    ' Lap 1 so now have result
                    laptemp = LapEnd(1) - LapEnd(0)
                    ' tempmax is the larger of 150% of target and target + 5, so target 4 gives 9
                    ' and target 20 gives 30. Lap 1 is measured from the lap-0 crossing. For
                    ' target 10: 15 or more lowers the adjustment, 10.5 to 15 raises it, 9.5 to
                    ' 10.5 holds, and under 9.5 lowers it.
                    If laptemp >= tempmax Then
                        TooFast()
                    ElseIf laptemp >= PaceCarTargetTime * 1.05 AndAlso laptemp < tempmax Then
                        Faster()
                    ElseIf laptemp >= PaceCarTargetTime * 0.95 AndAlso laptemp < PaceCarTargetTime * 1.05 Then
                        Constant()
                    ElseIf laptemp < PaceCarTargetTime * 0.95 Then
                        Slower()
                    End If
                Case Else
                    ' Must have moved to 3rd lap by now to adjust time
                    ' dont want to force a varible speed change on this so must
                    ' Max out the CORRECTED (average) lap time
                    ' Must add 5 seconds to fix the problem with confusion to the result when the
                    ' extra pacecar lane is used.  PaceCarTargetTime works ok in that it gets
                    ' unverified speed 'if the pacer catches up with the rest of the field, but
                    ' on average it needs extra time to deal with this.
                    ' Calculate the two limits by taking the larger
                    tempmax = Math.Max(PaceCarTargetTime * 1.5, PaceCarTargetTime + 5)
                    ' Lap 2> so now have last lap time
                    If Me.LapTime(LapCount) >= tempmax Then
                        ' From lap 2, a lap at or over tempmax raises the adjustment only if the
                        ' last change was None. After Up it is taken as the limit, and after Down
                        ' it is lowered again.
                        Select Case pPaceCarLastMod
                            Case PaceSpeedChanges.Down
                                TooFast()
                            Case PaceSpeedChanges.None
                                Faster()
                            Case PaceSpeedChanges.Up
                                ReachedLimit()
                        End Select
                    ElseIf Me.LapTime(LapCount) >= PaceCarTargetTime * 1.05 AndAlso Me.LapTime(LapCount) < tempmax Then
                        Select Case pPaceCarLastMod
                            Case PaceSpeedChanges.Up
                                ' After a raise, a lap more than 5% slower than the previous lap
                                ' counts as the limit rather than another raise.
                                If Me.LapTime(LapCount) > Me.LapTime(LapCount - 1) * 1.05 Then
                                    ReachedLimit()
                                Else
                                    Faster()
                                End If
                            Case Else
                                Faster()
                        End Select
                    ElseIf Me.LapTime(LapCount) >= PaceCarTargetTime * 0.95 AndAlso Me.LapTime(LapCount) < PaceCarTargetTime * 1.05 Then
                        Constant()
                    ElseIf Me.LapTime(LapCount) < PaceCarTargetTime * 0.95 Then
                        Slower()
                    End If
            End Select
        End If
        ' For a pace car the pit counter shows the speed adjustment.
        If PaceCar Then
            Instruments.PitCounter.Value = PaceCarSpeedAdj
        End If

        Return True
    End Function
    ''' <summary>
    ''' No bound is applied here; the adjustment is a signed step count.
    ''' </summary>
    Private Sub Faster()
        pPaceCarSpeedAdj += 1
        pPaceCarLastMod = PaceSpeedChanges.Up
    End Sub
    Private Sub Constant()
        ' Leaves the speed constant
        pPaceCarLastMod = PaceSpeedChanges.None
    End Sub
    Private Sub Slower()
        ' Drops the speed by one notch (10 adjustments possible)
        pPaceCarSpeedAdj -= 1
        pPaceCarLastMod = PaceSpeedChanges.Down
    End Sub
    ''' <summary>
    ''' Same effect on the adjustment as Slower.
    ''' </summary>
    Private Sub TooFast()
        ' Already going as quick as possible
        pPaceCarSpeedAdj -= 1
        pPaceCarLastMod = PaceSpeedChanges.Down
    End Sub
    ''' <summary>
    ''' Also replaces PaceCarTargetTime with the best lap time, so later bands are measured from it.
    ''' </summary>
    Private Sub ReachedLimit()
        ' Reached the throttle limit imposed by the variable throttle timer
        pPaceCarSpeedAdj -= 1
        pPaceCarLastMod = PaceSpeedChanges.Down
        PaceCarTargetTime = BestLapTime
    End Sub

    ''' <summary>
    ''' Fuel burnt is proportional to the time since the previous call. For that reason pBurnLast is
    ''' stamped at the end of every call, including the first call after a state change, which burns
    ''' nothing.
    ''' </summary>
    Public Sub BurnFuel()
        ' Fuel is only burnt if car is pitting (per V3.5.10.) or above full tank
        '  speed so there is no drop from the SafetySpeed to the lowest ThrottleIn
        Dim pertemp As Decimal
        Dim throtspeed, burntemp As Decimal

        pertemp = FuelTankPercentage

        ' If pitlane car reversing, adjust pitlane state from Car.Throttle events
        If Pitlane AndAlso Throttle.ThrottleOut > 2 Then
            If Not Globals.LocatorsContain(LocatorTypes.PitOut) Then
                If Pit.PitType = PitBase.PitTypeValues.NoPitAfterSF OrElse Pit.PitType = PitBase.PitTypeValues.PitEntryOnlyAfterSF OrElse Pit.PitType = PitBase.PitTypeValues.NoPitBeforeSF OrElse Pit.PitType = PitBase.PitTypeValues.PitEntryOnlyBeforeSF Then
                    ' only required if no pit exit sensors
                    ' options where no pit exit sensors AND sensors before the start/finish line
                    Select Case PitLaneState
                        Case PitlaneStates.Outside
                            ' do nothing
                        Case PitlaneStates.Entering
                            ' Reversed back before reaching cont sensor - give small degree of tolerance
                            PitLaneState = PitlaneStates.Outside

                        Case PitlaneStates.Inside
                            PitLaneState = PitlaneStates.Leaving
                            pPitExitStart = Now
                            ' Pitexit process dealt with in post burnfuels check
                        Case PitlaneStates.Leaving
                            ' If still has zero throttle and time out then treat as pit exit
                            If Now.Subtract(pPitExitStart).TotalSeconds > 0.5 Then
                                PitOut()
                            End If
                    End Select
                End If
            End If

            ' pitlaneState changing from leaving to inside
        ElseIf PitLaneState = PitlaneStates.Entering AndAlso Throttle.ThrottleOut > 2 Then
            ' Driver in pitlane with no cont sensors changed mind and reversed temporarily
            ' LightTimer expired before refuel size reached - so in lane with no
            ' light and no refuel
            ' This will cause a problem in the first section of the pitlane if there
            ' are no continuation sensors and will lose a pit stop IW
            ' To deal with this, increase the refuel time according to the reduction in
            ' throttle speed when the Race starts

            ' Adjust state to outside pitlane
            PitLaneState = PitlaneStates.Outside
            ' the refuel has already been stopped if required
        End If

        'Now deal with fuel burn
        If FuelBurnState <> FuelBurnStates.Burning Then
            ' Not refuelling - therefore change state to burning
            ' Do not measure time, just note this change of state
            FuelBurnState = FuelBurnStates.Burning
        Else
            If MySettings.BurnFuel Then
                ' Calculate throttlespeed required to produce minimum car speed
                ' Use that to scale the burnrate so a cars will always run out at the same point
                ' If it doesn't reach at min throttle it will never run out at max
                throtspeed = 63 * (100 - (100 - FullTankSpeed) * FuelTankPercentage) / 100
                ' Burn grows with the square of throttle. ThrottleOut 63, BurnRate 1 and an
                ' empty-tank throtspeed of 63 burn 1 unit per second, and half throttle burns a
                ' quarter of that. The whole gap since pBurnLast is charged, however long it is.
                burntemp = ((Throttle.ThrottleOut * BurnRate) / throtspeed) ^ 2 * Now.Subtract(pBurnLast).TotalSeconds
                pFuel = pFuel - burntemp
                If pFuel <= 0 Then
                    pFuel = 0
                End If
                ' Before the first start-line crossing LapCount is -1, so fuel goes to slot 1, the
                ' same slot the first lap then uses. Reset seeds two slots so this index exists.
                If LapCount = -1 Then
                    ' First lap just track temporarily into LapCount+2
                    pLapFuel(LapCount + 2) += burntemp
                Else
                    ' Race underway
                    pLapFuel(LapCount + 1) += burntemp
                End If

                ' Both checks compare the level before this burn with the level after it. Each
                ' sound therefore plays once per crossing of 25% or of empty, not on every call.
                If pertemp > 0.25 And FuelTankPercentage <= 0.25 Then
                    ' Pitstop: fuel drops under 25% capacity
                    PlaySound(Sounds.SoundFiles.NearlyOutOfFuel, Me)       ' Play sound
                ElseIf pertemp > 0 And FuelTankPercentage = 0 Then
                    ' Pitstop: car runs out of fuel
                    If MySettings.DisableOnEmpty = RegistrySettings.EmptyBehaviourTypes.Disable Then
                        PlaySound(Sounds.SoundFiles.Disqualified, Me)       ' Play sound
                        ' 3rd Pitstop: car run out of fuel; disable
                        pFinished = True
                        Race.CheckForEnd()          ' Check if race is over
                        CarEnable(PB, Me, False)    ' Stop the car from running
                    Else
                        ' if classic car running, need to adjust relative to ThrottleOut
                        If MySettings.CarPerformance Then ' Car has run out of fuel - only class car speed
                            SetThrottleMap(PB, Me)
                        End If
                    End If

                End If
                ' The needle runs 0 to 4 from empty to full; Reset sets 4.
                Instruments.Needle.Value = FuelTankPercentage * 4
                UpdateFuelLights(False)
            End If

        End If
        pBurnLast = Now
    End Sub

    ''' <summary>
    ''' Unknown makes the next BurnFuel start timing afresh.
    ''' </summary>
    Public Sub NoFuel()
        ' Do nothing
        FuelBurnState = FuelBurnStates.Unknown
    End Sub

    Public Sub Refuel()
        ' Refuel the car, assumes that the car is stationary in the pitlane
        ' Only change instrumentation. Fuel level per car is adjusted via a throttle
        ' call (which may be zero to refuel)
        ' the refuel time is configurable as a complete refuel when starting the race
        ' from 50% fuel tank
        ' Must be in first bay to refuel
        Dim pertemp As Decimal

        ' A car disqualified for running dry stays out. With Disable and an empty tank nothing is
        ' refuelled, so the re-enable below is reached only under the other empty behaviour.
        If MySettings.DisableOnEmpty = RegistrySettings.EmptyBehaviourTypes.Disable And FuelTankPercentage = 0 Then
            ' 08-04-09 Make sure that car cannot refuel when disqualified due to run out
            frmSyslog.AddText(ID, "No refuel after race exit")
            Exit Sub
        End If

        pertemp = FuelTankPercentage


        ' Sensorless pit entry applies only with no PitIn locator and these pit types, and refuel
        ' calls drive the state. The first call moves Outside to Entering and stamps the time. The
        ' first call more than RefuelTime seconds later raises PitIn, and a car at Leaving returns
        ' to Inside. Once inside, refuelling waits 0.5 s from PitEntryTime.
        If Not Globals.LocatorsContain(LocatorTypes.PitIn) Then
            If Pit.PitType = PitBase.PitTypeValues.NoPitBeforeSF OrElse Pit.PitType = PitBase.PitTypeValues.NoPitUsingSF OrElse Pit.PitType = PitBase.PitTypeValues.NoPitAfterSF Then
                ' Only required if no pitIN sensors
                If Not Pitlane Then
                    ' Add pitlane states
                    Select Case PitLaneState
                        Case PitlaneStates.Outside
                            ' should not happen
                            PitLaneState = PitlaneStates.Entering
                            pPitEntryStart = Now
                        Case PitlaneStates.Entering
                            If Now.Subtract(pPitEntryStart).TotalSeconds > MySettings.RefuelTime Then   ' Allow 1 seconds to set throttle before checking
                                PitIn()
                            End If
                        Case PitlaneStates.Inside
                            ' should not happen
                        Case PitlaneStates.Leaving
                            ' A pitstop stopped in pitlane and then changed mind and continued
                            PitLaneState = PitlaneStates.Inside
                    End Select
                Else
                    ' Otherwise pitlane card pitexit will interrupt the refuel - allow
                    ' sufficient time for the coasting process to finish
                    If Now.Subtract(PitEntryTime).TotalSeconds < 0.5 Then Exit Sub
                End If
            End If
        End If

        ' Refuelling needs Inside or Leaving, and no penalties unless PenaltyAllowRefuel is set.
        If Pitlane AndAlso (PenaltyCount = 0 Or MySettings.PenaltyAllowRefuel) Then
            ' Pitlane
            If FuelBurnState <> FuelBurnStates.Refuelling Then
                ' Change the state, set timer and wait for next call
                FuelBurnState = FuelBurnStates.Refuelling
                ' The first call only starts the clock; fuel is added from the next call on.
                pRefuelLast = Now
            Else
                ' Already refuelling, not first call
                ' Track call in or out so reduce fuel to zero in the meantime
                If Race.TrackCall(Nothing) Then
                    If MySettings.TrackCallRefuel Then
                        ' Added fuel is RefuelRate times the seconds since the last call, e.g.
                        ' rate 5 over a 0.2 s gap adds 1 unit.
                        pFuel += MySettings.RefuelRate * Now.Subtract(pRefuelLast).TotalSeconds
                    Else
                        ' pRefuelLast is still advanced below, so time spent in a track call is
                        ' never credited later.
                        frmSyslog.AddText(ID, "No refuelling during track call")
                        ' during track call no refuel will take place- set fuel back to zero
                        ' track call only works off pacecar state
                    End If
                Else
                    ' No track call just refuel
                    pFuel += MySettings.RefuelRate * Now.Subtract(pRefuelLast).TotalSeconds
                End If

                ' set timer and wait for next call
                pRefuelLast = Now
                ' Every call after the first sets this, even one that adds nothing during a track
                ' call. The pit exit then serves no penalty.
                pPitRefuelFlag = True     ' Set a flag so that refuel is detected and leaving the pitlane does not affect penalties

                ' The clamp lets FuelTankPercentage reach exactly 1, which the Full sound below
                ' depends on.
                If pFuel > pTankSize Then
                    pFuel = pTankSize
                End If
                ' Update fuel position if previous lap or if new data shown now
                Instruments.Needle.Value = FuelTankPercentage * 4
                UpdateFuelLights(False)

                '  If car has previously run out then re-enable and relocate the car immediately
                If pertemp = 0 And FuelTankPercentage > 0 Then
                    ' Note: no need to set to normal speed - done by driver
                    CarEnable(PB, Me, True)     ' Start the car
                    If MySettings.CarPerformance Then
                        SetThrottleMap(PB, Me)
                    End If
                End If

                ' Plays once, on the call that fills the tank.
                If pertemp < 1 And FuelTankPercentage = 1 Then
                    PlaySound(Sounds.SoundFiles.Full, Me)
                End If


            End If
        ElseIf Pitlane AndAlso (PenaltyCount > 0 And Not MySettings.PenaltyAllowRefuel) Then
            frmSyslog.AddText(ID, "No refuelling with penalties")

        End If
    End Sub
    ''' <summary>
    ''' pPLLightState caches the last pattern sent, so the pit lights are written only on a band
    ''' change; force clears the cache to resend. Bands by tank fraction are 0.75, 0.5, 0.25, 0.16,
    ''' 0.08, above 0, and empty. During Starting, or while hidden, the lights go off.
    ''' </summary>
    Public Sub UpdateFuelLights(ByVal force As Boolean)
        ' Set or unset lights as required
        ' This is the speed control panel on the car
        ' An actual picture could be drawn to the display - perhaps a later enhancement
        If force Then
            pPLLightState = Car.LightStates.Unknown
        End If
        If Visible AndAlso Race.Status <> Race.StatusValues.Starting Then
            If FuelTankPercentage >= 0.75 Then
                If pPLLightState <> LightStates.High Then
                    Pit.SetPLProCarLights(ID, True, True, True, PitBase.LightFlash.Off)
                    pPLLightState = Car.LightStates.High
                End If
            ElseIf FuelTankPercentage >= 0.5 AndAlso FuelTankPercentage < 0.75 Then
                If pPLLightState <> LightStates.MidHigh Then
                    Pit.SetPLProCarLights(ID, True, True, False, PitBase.LightFlash.Off)
                    pPLLightState = Car.LightStates.MidHigh
                End If
            ElseIf FuelTankPercentage >= 0.25 AndAlso FuelTankPercentage < 0.5 Then
                If pPLLightState <> LightStates.MidLow Then
                    Pit.SetPLProCarLights(ID, True, False, False, PitBase.LightFlash.Off)
                    ' The buzzer sounds only on a drop from the band directly above. Skipping
                    ' bands, refuelling upward or a forced refresh stays silent.
                    If pPLLightState = LightStates.MidHigh Then
                        Throttle.Buzz(2, 10, 10)
                    End If
                    pPLLightState = Car.LightStates.MidLow
                End If
            ElseIf FuelTankPercentage >= 0.16 AndAlso FuelTankPercentage < 0.25 Then
                If pPLLightState <> LightStates.Low3 Then
                    Pit.SetPLProCarLights(ID, True, True, True, PitBase.LightFlash.Slow)
                    If pPLLightState = LightStates.MidLow Then
                        Throttle.Buzz(4, 5, 8)
                    End If
                    pPLLightState = Car.LightStates.Low3
                End If
            ElseIf FuelTankPercentage >= 0.08 AndAlso FuelTankPercentage < 0.16 Then
                If pPLLightState <> LightStates.Low2 Then
                    Pit.SetPLProCarLights(ID, True, True, False, PitBase.LightFlash.Medium)
                    If pPLLightState = LightStates.Low3 Then
                        Throttle.Buzz(8, 3, 6)
                    End If
                    pPLLightState = Car.LightStates.Low2
                End If
            ElseIf FuelTankPercentage > 0 AndAlso FuelTankPercentage < 0.08 Then
                If pPLLightState <> LightStates.Low1 Then
                    Pit.SetPLProCarLights(ID, True, False, False, PitBase.LightFlash.Fast)
                    pPLLightState = Car.LightStates.Low1
                End If
            Else
                ' No fuel
                If pPLLightState <> LightStates.Off Then
                    Pit.SetPLProCarLights(ID, False, False, False, PitBase.LightFlash.Off)
                    pPLLightState = Car.LightStates.Off
                End If
            End If
        Else
            ' Not visible, hide the fuel panel
            If pPLLightState <> LightStates.Off Then
                Pit.SetPLProCarLights(ID, False, False, False, PitBase.LightFlash.Off)
                pPLLightState = Car.LightStates.Off
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same thread hop as Active.
    ''' </summary>
    Public Sub ToggleTrackCall()
        ' Only toggle the CarID's trackcall state if racestatus is running
        Dim fm As frmMain = Application.OpenForms("frmMain")
        If fm Is Nothing Then Exit Sub
        If fm.InvokeRequired Then
            fm.BeginInvoke(New MethodInvoker(AddressOf ToggleTrackCall))
        Else
            Race.ToggleTrackCall(Me)
        End If
    End Sub 'called when trackcall button pressed

    ''' <summary>
    ''' Must run before each race. LapCount starts at -1 so the first accepted AddLap, the
    ''' start-line crossing, becomes lap 0 and LapEnd(0). Fuel restarts from StartFuelPercentage,
    ''' which runs 0 to 100: TankSize 50 at 80 gives 40.
    ''' </summary>
    Public Sub [Reset]()
        ' To reset readings to suit a new race

        ' Pace recording reads LapCount and then LapEnd(LapCount) on the throttle worker thread
        ' (PaceThrottle.PBRecordThrottle), under the same lock, so it never sees one reset without the other.
        SyncLock Me
            pLapCount = -1
            pLapEnd.Clear()
        End SyncLock
        Instruments.LapCount.Digits = 3
        pPitCount = 0
        pFinished = False

        ' These were added following synthetic leader tests
        pFuel = pTankSize * pStartFuelPercentage / 100
        pKERSReserve = 0
        pPaceCarSpeedAdj = 0        ' Initially reset ready for adjustments
        pPLLightState = Car.LightStates.Unknown
        PitLaneState = Car.PitlaneStates.Outside
        ' Unknown makes the first BurnFuel after a reset only switch to Burning and stamp
        ' pBurnLast, so time before the race is never charged as fuel.
        FuelBurnState = Car.FuelBurnStates.Unknown

        ' Lists are rebuilt to match pLapCount = -1. pLapFuel gets two slots, and pPitTime and
        ' pTrackCallTime one each. AddLap then appends one entry to every list per lap. So
        ' pLapEnd, pFuelEnd and pPenalties hold LapCount + 1 entries, and index 0 is the
        ' start-line crossing. pPitTime and pTrackCallTime hold LapCount + 2, so the lap in
        ' progress always has a slot. pLapFuel runs one further ahead so BurnFuel can write before
        ' the first crossing.
        pLapFuel.Clear()
        pLapFuel.Add(0)
        pLapFuel.Add(0)
        pFuelEnd.Clear()
        pPitTime.Clear()
        pPitTime.Add(0)
        pTrackCallTime.Clear()
        pTrackCallTime.Add(0) ' No track call on first entry
        pPenalties.Clear()

        ' LED is written directly rather than through Active, so a reset raises no CarActive or
        ' CarIdle call.
        LED = False

        ' Field set directly because the PenaltyCount setter would call Active(True), log, and
        ' might finish the car with the disqualified sound.
        pPenaltyCount = 0
        pFalseStart = False

        Throttle.Reset()
        ' Visible is cleared before UpdateFuelLights(True), so the forced update takes the hidden
        ' branch and switches the pit lights off.
        Visible = False
        Instruments.LapTime.Value = 0
        Instruments.LapCount.Value = 0
        Instruments.Needle.Value = 4
        Instruments.Pitlane = False
        Instruments.PitCounter.Value = 0
        Instruments.PenaltyLeds.Value = 0
        UpdateFuelLights(True)

        SetThrottleMap(MyPB, Me)        ' only class car speed

    End Sub
    ''' <summary>
    ''' Instruments must be assigned first, since these setters update it. pFuel 100 against
    ''' TankSize 50 reads as full, and Reset recomputes the fuel anyway. Colours are set only for
    ''' IDs 1 to 6.
    ''' </summary>
    Public Sub Defaults()
        ' when a car is disabled the following details are used
        ' These names are only shown on the car label in the absence of
        ' a driver and car now
        TankSize = 50
        BurnRateIndex = 5
        StartFuelPercentage = 100
        pFuel = 100
        FullTankSpeed = 90
        SafetySpeed = 15
        PaceCar = False     ' Added
        DriverName = "Driver " & ID
        DriverPronounced = DriverName
        CarName = "Car " & ID
        LapSound = ""

        Throttle.Power = 100
        ChipType = ChipTypes.Standard
        Throttle.MapProfile = Throttle.ThrottleProfile.Linear
        Throttle.BrakeButton = Throttle.BrakeButtonType.Brake
        Throttle.SwitchButton = Throttle.SwitchButtonType.KERS

        ' to reset screen display
        Instruments.Label.Text = DriverName
        Instruments.Picture.Visible = False
        Instruments.Label.Visible = True 'Hide/Show lap info display
        Select Case ID
            Case 1
                CarColour = MySettings.SystemColour1
                DriverColour = MySettings.SystemColour1
            Case 2
                CarColour = MySettings.SystemColour2
                DriverColour = MySettings.SystemColour2
            Case 3
                CarColour = MySettings.SystemColour3
                DriverColour = MySettings.SystemColour3
            Case 4
                CarColour = MySettings.SystemColour4
                DriverColour = MySettings.SystemColour4
            Case 5
                CarColour = MySettings.SystemColour5
                DriverColour = MySettings.SystemColour5
            Case 6
                CarColour = MySettings.SystemColour6
                DriverColour = MySettings.SystemColour6
        End Select
        CarID = -1
        DriverID = -1
    End Sub
    ''' <summary>
    ''' Race, PB, Pit and Instruments are not set here. The owner must assign them before any member
    ''' that uses them runs.
    ''' </summary>
    Public Sub New(ByVal c As Integer)
        MyBase.New()
        pID = c
        pThrottle = New Throttle(Me)
        AddHandler pThrottle.BurnFuel, AddressOf BurnFuel
        AddHandler pThrottle.Refuel, AddressOf Refuel
        AddHandler pThrottle.NoFuel, AddressOf NoFuel
        AddHandler pThrottle.Active, AddressOf Active
        AddHandler pThrottle.TrackCall, AddressOf ToggleTrackCall
    End Sub

#End Region

End Class
