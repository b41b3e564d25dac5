Module PbPro
    Public Enum StartType
        Immediate
        Standard
        Random
    End Enum
    ''' <summary>
    ''' Set when an EEPROM read-back has been requested and not yet read.
    ''' </summary>
    Private EEPROMRequestActive As Boolean
    ''' <summary>
    ''' Rows are indexed by car ID and hold the last map sent. Only columns 0 to 15 are written.
    ''' </summary>
    Private ThrottleMaps(6, 16) As Integer
    ''' <summary>
    ''' Sends data to the powerbase to set up bits of the race
    ''' </summary>
    ''' <param name="p">The powerbase to send to</param>
    ''' <param name="racetype">race or practice</param>
    ''' <param name="duration">race duration (seconds)</param>
    ''' <param name="falsestartcheck"></param>
    ''' <param name="startpower">Power on at start</param>
    ''' <param name="endpower">Power at end of race</param>
    ''' <param name="endlastlap">End on last lap</param>
    ''' <param name="trackcallstop"></param>
    ''' <remarks></remarks>
    Public Sub SetRaceMode(ByVal p As Powerbase, ByVal racetype As Race.TypeValues, ByVal duration As Integer, ByVal falsestartcheck As Boolean, ByVal startpower As Boolean, ByVal endpower As RegistrySettings.PowerEndTypes, ByVal endlastlap As Boolean, ByVal trackcallstop As Boolean)
        ' Or evaluates both sides, so p must not be Nothing. A non-PBPro or closed powerbase makes
        ' the call do nothing, and every sender below uses the same guard.
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $C0,$00,$03,timing disable+start power+endpower+endlastlap,"hh","mm"
        Dim packet As New PBWriteData(6, "Race Config")
        Dim m As Integer, s As Integer
        packet.Buffer(0) = &HC0
        packet.Buffer(2) = &H3
        packet.Buffer(3) = &H0           'disables the buggy "registered at zero"
        packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 0, falsestartcheck)
        packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 1, startpower)
        ' Bits 2 and 3 hold the end-of-race power mode, and both stay clear for Disable.
        Select Case endpower
            Case RegistrySettings.PowerEndTypes.Normal
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 2, True)
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 3, False)
            Case RegistrySettings.PowerEndTypes.Slow
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 2, False)
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 3, True)
            Case RegistrySettings.PowerEndTypes.Disable
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 2, False)
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 3, False)
        End Select
        ' Inverted sense: this bit is set when the race should not end on the last lap.
        packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 4, Not endlastlap)
        ' A race type not listed here leaves bytes 1, 4 and 5 at zero, the same mode code as
        ' GrandPrix.
        Select Case racetype
            Case Race.TypeValues.GrandPrix
                packet.Buffer(1) = &H0
                ' Decimal digits are read as hex, giving BCD: 45 sends &H00, &H45. A duration of
                ' 10000 or more overflows the byte.
                packet.Buffer(4) = Val("&H" & Math.Truncate(duration / 100))  '100s of minutes
                packet.Buffer(5) = Val("&H" & (duration - Math.Truncate(duration / 100) * 100))  'units of minutes
            Case Race.TypeValues.Endurance
                packet.Buffer(1) = &H1
                ' The 959 cap keeps minutes at 15 or less so they fit one hex digit. s comes from
                ' the same capped duration, so its tens value stays at 5 or less.
                m = Math.Truncate(Math.Min(duration, 959) / 60)
                s = Math.Min(duration, 959) - 60 * m
                ' Minutes go in one hex digit and tens of seconds in the low nibble. Units of
                ' seconds go in the high nibble of the next byte. For example, 125 gives m = 2, s
                ' = 5 and bytes &H20, &H50.
                packet.Buffer(4) = Val("&H" & m.ToString("X") & Math.Truncate(s / 10))  '10s of minutes and minutes
                packet.Buffer(5) = Val("&H" & (s * 10 - Math.Truncate(s / 10) * 100))  'units of seconds
            Case Race.TypeValues.Pursuit
                packet.Buffer(1) = &H3
                m = Math.Truncate(Math.Min(duration, 959) / 60)
                s = Math.Min(duration, 959) - 60 * m
                packet.Buffer(4) = Val("&H" & m.ToString("X") & Math.Truncate(s / 10))  '10s of minutes and minutes
                packet.Buffer(5) = Val("&H" & (s * 10 - Math.Truncate(s / 10) * 100))  'units of seconds
                packet.Buffer(3) = BitHandling.BitSet(packet.Buffer(3), 5, True)
            Case Race.TypeValues.Qualify
                packet.Buffer(1) = &H4
                m = Math.Truncate(Math.Min(duration, 959) / 60)
                s = Math.Min(duration, 959) - 60 * m
                packet.Buffer(4) = Val("&H" & m.ToString("X") & Math.Truncate(s / 10))  '10s of minutes and minutes
                packet.Buffer(5) = Val("&H" & (s * 10 - Math.Truncate(s / 10) * 100))  'units of seconds
        End Select
        p.SendData(packet)
        'set mode
        packet = New PBWriteData(3, "Set Mode")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H0
        ' Must use the same mode codes as byte 1 of the race config packet above.
        Select Case racetype
            Case Race.TypeValues.GrandPrix
                packet.Buffer(2) = &H0
            Case Race.TypeValues.Endurance
                packet.Buffer(2) = &H1
            Case Race.TypeValues.Pursuit
                packet.Buffer(2) = &H3
            Case Race.TypeValues.Qualify
                packet.Buffer(2) = &H4
        End Select
        p.SendData(packet)
        'set start mode as mass start with controls
        packet = New PBWriteData(3, "Start Mode")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H10
        packet.Buffer(2) = &H2
        p.SendData(packet)
        'set track call type
        packet = New PBWriteData(3, "Track Call Type")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H8
        If trackcallstop = True Then
            packet.Buffer(2) = &H0
        Else
            packet.Buffer(2) = &H1
        End If
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Send the start race command to the powerbase
    ''' </summary>
    ''' <param name="p">The powerbase to use</param>
    ''' <remarks></remarks>
    Public Sub StartRace(ByVal p As Powerbase)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $B0,$01,$00
        Dim packet As New PBWriteData(3, "Start Race")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H1
        packet.Buffer(2) = &H0
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Send the stop race command to the powerbase
    ''' </summary>
    ''' <param name="p">The powerbase to use for the race</param>
    ''' <remarks></remarks>
    Public Sub StopRace(ByVal p As Powerbase)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $B0,$02,$00
        Dim packet As New PBWriteData(3, "Stop Race")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H2
        packet.Buffer(2) = &H0
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Send the pause command to the powerbase
    ''' </summary>
    ''' <param name="p">The powerbase to pause</param>
    ''' <remarks></remarks>
    Public Sub PauseRace(ByVal p As Powerbase)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $B0,$03,$00
        Dim packet As New PBWriteData(3, "Pause Race")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H3
        packet.Buffer(2) = &H0
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Send the resume (un-pause) command to the powerbase
    ''' </summary>
    ''' <param name="p">The powerbase to resume</param>
    ''' <remarks></remarks>
    Public Sub ResumeRace(ByVal p As Powerbase)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $B0,$04,$00
        Dim packet As New PBWriteData(3, "Resume Race")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &H4
        packet.Buffer(2) = &H0
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Enable or disable a car within the powerbase
    ''' </summary>
    ''' <param name="p">The powerbase to use</param>
    ''' <param name="c">The car to enable or disable</param>
    ''' <param name="enabled">True enables, false disables</param>
    ''' <remarks></remarks>
    Public Sub CarEnable(ByVal p As Powerbase, ByVal c As Car, ByVal enabled As Boolean)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $Bn,$0E,$00/$01 (n=Car Number (0-5), 00 to enable 01 to disable)
        Dim packet As New PBWriteData(3, "Car Enable")
        ' c.ID is appended as a decimal digit after the hex B, so ID 3 gives &HB3. An ID above 9
        ' overflows the byte.
        packet.Buffer(0) = Val("&HB" & c.ID)
        packet.Buffer(1) = &HE
        If enabled Then
            packet.Buffer(2) = &H0
        Else
            packet.Buffer(2) = &H1
        End If
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Enable or disable the pace car status of the given car
    ''' </summary>
    ''' <param name="p">The powerbase to use for setting pace car</param>
    ''' <param name="c">The car to set pace car on</param>
    ''' <param name="enabled">True sets pace car on, false turns it off</param>
    ''' <remarks></remarks>
    Public Sub PaceCarEnable(ByVal p As Powerbase, ByVal c As Car, ByVal enabled As Boolean)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $Bn,$0B,$80/$00 (n=Car Number (0-5))  (80 to enable, 00 to disable)
        Dim packet As New PBWriteData(3, "Pace Car Enable")
        packet.Buffer(0) = Val("&HB" & c.ID)
        packet.Buffer(1) = &HB
        If enabled Then
            packet.Buffer(2) = &H80
        Else
            packet.Buffer(2) = &H0
        End If
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Send the current throttle demand to the given car
    ''' The pace car throttle must already be set within the car class
    ''' </summary>
    ''' <param name="p">The powerbase to send to</param>
    ''' <param name="c">The car to send to</param>
    ''' <remarks></remarks>
    Public Sub PaceCarControl(ByVal p As Powerbase, ByVal c As Car)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $Bn,$0F,00/FF (n=Car Number (0-5), 00=off FF=on)
        Dim packet As New PBWriteData(3, "Pace Car Control")
        packet.Buffer(0) = Val("&HB" & c.ID)
        packet.Buffer(1) = &HF
        ' Throttle.Value must be 0 to 255 to fit the byte.
        packet.Buffer(2) = c.Throttle.Value
        p.SendData(packet)
    End Sub
    Public Sub SetThrottleConfig(ByVal p As Powerbase, ByVal c As Car)
        If c Is Nothing Then Return
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $Bn,$05,maxpower,$06,tpscontrol,activbrake,$07,brakebutton
        Dim packet As PBWriteData
        Dim b As Byte = 0
        ' A pace car gets full power, bit 4 set and bits 3, 5, 6 and 7 clear, whatever its
        ' throttle settings.
        If c.PaceCar Then
            b = SetPowerBits(b, 100)
            b = BitHandling.BitSet(b, 3, False)
            b = BitHandling.BitSet(b, 4, True)
            b = BitHandling.BitSet(b, 5, False)
            b = BitHandling.BitSet(b, 6, False)
            b = BitHandling.BitSet(b, 7, False)
        Else
            b = SetPowerBits(b, 100)
            If Globals.MySettings.CarPerformance = True Then
                b = BitHandling.BitSet(b, 3, True)
            Else
                b = BitHandling.BitSet(b, 3, True)
            End If
            b = BitHandling.BitSet(b, 4, c.Throttle.DynamicBrake)
            ' An unlisted brake button type leaves bits 5 and 6 clear, the same as KERS.
            Select Case c.Throttle.BrakeButton
                Case Throttle.BrakeButtonType.Brake
                    b = BitHandling.BitSet(b, 5, True)
                    b = BitHandling.BitSet(b, 6, False)
                Case Throttle.BrakeButtonType.TrackCall
                    b = BitHandling.BitSet(b, 5, False)
                    b = BitHandling.BitSet(b, 6, True)
                Case Throttle.BrakeButtonType.KERS
                    b = BitHandling.BitSet(b, 5, False)
                    b = BitHandling.BitSet(b, 6, False)
            End Select
            b = BitHandling.BitSet(b, 7, False)
        End If
        packet = New PBWriteData(3, "Throttle Config")
        packet.Buffer(0) = Val("&HB" & c.ID)
        packet.Buffer(1) = &H5
        packet.Buffer(2) = b
        p.SendData(packet)
    End Sub
    ''' <summary>
    ''' Writes the power level into bits 0 to 2. 100 clears them, and any unlisted value leaves the
    ''' bits of a unchanged.
    ''' </summary>
    Private Function SetPowerBits(ByVal a As Byte, ByVal power As Integer) As Byte
        Dim b As Byte = a
        Select Case power
            Case 50
                b = BitHandling.BitSet(b, 0, True)
                b = BitHandling.BitSet(b, 1, False)
                b = BitHandling.BitSet(b, 2, False)
            Case 75
                b = BitHandling.BitSet(b, 0, False)
                b = BitHandling.BitSet(b, 1, True)
                b = BitHandling.BitSet(b, 2, False)
            Case 88
                b = BitHandling.BitSet(b, 0, True)
                b = BitHandling.BitSet(b, 1, True)
                b = BitHandling.BitSet(b, 2, False)
            Case 100
                b = BitHandling.BitSet(b, 0, False)
                b = BitHandling.BitSet(b, 1, False)
                b = BitHandling.BitSet(b, 2, False)
        End Select
        Return b
    End Function
    ''' <summary>
    ''' Send a throttle map to the powerbase using the data from the given car
    ''' </summary>
    ''' <param name="p">The powerbase to set the map for</param>
    ''' <param name="c">The car to set the map for</param>
    ''' <remarks></remarks>
    Public Sub SetThrottleMap(ByVal p As Powerbase, ByVal c As Car)
        Dim output As Double
        Dim packet As PBWriteData
        Dim j As Integer
        Dim mapPoints() As Integer
        Dim pwr As Decimal
        Dim datapt(7) As Double, powerpt(7) As Double
        mapPoints = New Integer(16) {}
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        If Globals.MySettings.CarPerformance = True Then
            ' With FuelTankPercentage 0 the fuel term drops out and pwr equals Power / 100, as in
            ' the other branch.
            pwr = (100 - (100 - c.FullTankSpeed) * c.FuelTankPercentage) * (c.Throttle.Power / 100) / 100
        Else
            pwr = c.Throttle.Power / 100
        End If
        ' Throttle positions on the same scale as i * 63 / 13 in the loop below. Indexes above 11
        ' lie beyond 55 and are still capped by powerpt(6).
        datapt(0) = 0           '0%throttle
        datapt(1) = 13.75        '25%throttle
        datapt(2) = 20.625        '3/8 throttle
        datapt(3) = 27.5        '1/2 throttle
        datapt(4) = 34.375        '5/8 throttle
        datapt(5) = 41.25       '3/4 throttle
        datapt(6) = 55        'full throttle
        powerpt(0) = 0            'throttle disabled
        powerpt(1) = (c.Throttle.MapMid - c.Throttle.MapSlope * 3) * pwr
        powerpt(2) = (c.Throttle.MapMid - c.Throttle.MapSlope) * pwr
        powerpt(3) = c.Throttle.MapMid * pwr
        powerpt(4) = (c.Throttle.MapMid + c.Throttle.MapSlope) * pwr
        powerpt(5) = (c.Throttle.MapMid + c.Throttle.MapSlope * 3) * pwr
        powerpt(6) = Math.Min(c.Throttle.MapMax * pwr, 63)
        For i As Integer = 0 To 15
            Select Case c.Throttle.MapProfile
                Case Throttle.ThrottleProfile.Linear  'linear
                    ' At pwr 1, index 13 gives exactly 63. Indexes 14 and 15 go above 63 and are
                    ' cut back by the cap below.
                    mapPoints(i) = (i * pwr * 63) / 13
                Case Throttle.ThrottleProfile.NonLinear  'non-linear
                    j = XtrFun.Spline(datapt(0), powerpt(0), 7, (i * 63) / 13, output)
                    mapPoints(i) = Math.Min(CInt(output), powerpt(6))
                Case Else   'custom
                    mapPoints(i) = 0
            End Select
            ' The pit lane limit takes priority. The empty-fuel and penalty rules apply only
            ' outside it, and the penalty rule applies only while fuel remains.
            If c.Pitlane Then
                mapPoints(i) = Math.Min(mapPoints(i), c.SafetySpeed)
            Else
                ' Other DisableOnEmpty values leave the curve unchanged.
                If c.FuelTankPercentage = 0 Then
                    Select Case Globals.MySettings.DisableOnEmpty
                        Case RegistrySettings.EmptyBehaviourTypes.Disable
                            mapPoints(i) = 0
                        Case RegistrySettings.EmptyBehaviourTypes.Slow
                            mapPoints(i) = Math.Min(mapPoints(i), c.SafetySpeed)
                    End Select
                ElseIf c.PenaltyCount = 3 And Globals.MySettings.Penalty3Slow Then
                    mapPoints(i) = Math.Min(mapPoints(i), c.SafetySpeed)
                End If
            End If
            ' Keeps every point at 63 or below, the same ceiling as powerpt(6). CByte below still
            ' throws OverflowException for a negative point.
            mapPoints(i) = Math.Min(mapPoints(i), 63)
        Next
        packet = New PBWriteData(19, "Throttle map")
        packet.Buffer(0) = Val("&HC" & c.ID)
        packet.Buffer(1) = &H10
        packet.Buffer(2) = &H10
        For i As Integer = 0 To 15
            packet.Buffer(i + 3) = CByte(mapPoints(i))
            ' Kept per car so CheckEEPROM can compare the read-back against what was sent.
            ThrottleMaps(c.ID, i) = mapPoints(i)
        Next
        p.SendData(packet)
        'now check to see if the returned checksum is correct
        If EEPROMRequestActive = False Then RequestEEPROMData(p)
    End Sub
    Private Sub RequestEEPROMData(ByVal p As Powerbase)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        'WriteData: $B0,$0A,$00
        Dim packet As New PBWriteData(3, "Request EEPROM")
        packet.Buffer(0) = &HB0
        packet.Buffer(1) = &HA
        packet.Buffer(2) = &H0
        p.SendData(packet)
        EEPROMRequestActive = True
    End Sub
    Public Sub CheckActiveEEPROMRequest(ByVal p As Powerbase)
        If p.PBType <> Powerbase.PowerbaseType.PBPro Or Not p.IsOpen Then Return
        ' Resends a request that is still pending, for example when an earlier reply was never
        ' read.
        If EEPROMRequestActive = True Then RequestEEPROMData(p)
    End Sub
    Public Sub CheckEEPROM(ByVal p As Powerbase)
        'compare the data from the powerbase EEPROM with the data we just wrote (if any)
        'write the same data back if incorrect
        Dim rxdata(255) As Byte
        Dim count As Integer
        'wait for the data to arrive
        Do While p.SerialPort.BytesToRead < 191
            Threading.Thread.Sleep(1)
            If p.SerialPort.IsOpen = False Then Return
        Loop
        count = p.SerialPort.Read(rxdata, 0, 191)
        ' Cleared before comparing so that a resend below can issue a fresh request. If the port
        ' closed while waiting, the flag stays set and CheckActiveEEPROMRequest can ask again.
        EEPROMRequestActive = False
        For i As Integer = 0 To 5
            For j As Integer = 0 To 15
                ' Car k's 16 map bytes start at offset 94 + (k - 1) * 16. Car 1 is at 94-109 and
                ' car 6 at 174-189, which is inside the 191 bytes read.
                If ThrottleMaps(i + 1, j) <> rxdata(94 + i * 16 + j) Then        'correct definition of rxdata value would be (bn_checksum - 5) X 16 + value index
                    ' SetThrottleMap resends the map. Since the flag was cleared above, it also
                    ' asks for another read-back, so the cycle repeats until the stored maps
                    ' match. Exit For leaves only this car's loop, and the next car is still
                    ' checked.
                    SetThrottleMap(p, Globals.MyCars(i + 1))
                    Exit For
                End If
            Next
        Next
    End Sub
End Module

Public Class PBWriteData
    ''' <summary>
    ''' Always 256 bytes whatever the length, and bytes not written stay zero. Length gives the
    ''' packet size and Comment a label.
    ''' </summary>
    Public Buffer(255) As Byte
    Private p_len As Integer
    Private p_comment As String
    Public ReadOnly Property Length() As Integer
        Get
            Return p_len
        End Get
    End Property
    Public ReadOnly Property Comment() As String
        Get
            Return p_comment
        End Get
    End Property
    Public Sub New(ByVal len As Integer, ByVal comment As String)
        p_len = len
        p_comment = comment
    End Sub
End Class
