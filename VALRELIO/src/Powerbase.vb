''' <summary>
''' Drives a powerbase over a serial port from a dedicated high-priority worker thread, polling the
''' C7042 model with fixed 9-byte command packets or reading packets from the PBPro model, and
''' turning the replies into events and queued PBData samples. Callers set PortName and PBType, call
''' Open to start the matching worker, and call Close to interrupt it and release the port. Other
''' threads reach the worker only through ProducerConsumer queues: command codes go in through
''' WorkerMessageQueue, raw packets through WriteQueue, and decoded samples come back out through
''' GetData. The worker updates the clock, current, power and error fields that the read-only
''' properties expose, and it passes each button byte through ButtonState to raise press and release
''' events.
''' </summary>
Public Class Powerbase

    ''' <summary>
    ''' Commands queued for the worker thread; the C7042 worker also stores the two timer codes in
    ''' pTimerState, where they become the top bits of the LED byte in normal packets.
    ''' </summary>
    Public Enum WorkerMessageCodes As Integer
        NotAffected = &H0
        SendAuxPkt = 1
        ''' <summary>
        ''' ID1 to ID6 select cars 1 to 6 in turn; the C7042 worker turns each one into carid = code
        ''' - 1.
        ''' </summary>
        ID1 = 2
        ID2 = 3
        ID3 = 4
        ID4 = 5
        ID5 = 6
        ID6 = 7
        ''' <summary>
        ''' &amp;H80 and &amp;HC0 use only bits 6 and 7, so LEDPacket can set LED bits 0-5 without
        ''' disturbing them.
        ''' </summary>
        StartTimerCode = &H80
        StopResetTimerCode = &HC0
    End Enum

    ''' <summary>
    ''' Each value is the bit index of that button in the button byte from the C7042 reply.
    ''' </summary>
    Public Enum PowerbaseButton As Integer
        Start = 0
        Right
        Up
        Enter
        Left
        Down
    End Enum

    Public Enum PowerbaseType
        C7042
        PBPro
    End Enum

    Private pSerialPort As New IO.Ports.SerialPort

    Private pPort As String
    Private WorkerThread As Threading.Thread
    Private pWriteReadTime As Long
    ''' <summary>
    ''' Seconds shown as ClockTime; both workers advance it between hardware timestamps and
    ''' resynchronise it when a timestamp arrives.
    ''' </summary>
    Private pClockTime As Decimal
    ''' <summary>
    ''' Amount added to the C7042 hardware time so the reported clock does not run backwards;
    ''' cleared by both timer codes.
    ''' </summary>
    Private pClockOffset As Decimal
    Private pReadError As Boolean
    Private pCurrent As Integer
    Private pTrackPower As Boolean
    ''' <summary>
    ''' Button bits are active low, so a cleared bit means the button is held; 0 is also the "no
    ''' reading yet" marker set by Open.
    ''' </summary>
    Private pButtonState As Byte
    ''' <summary>
    ''' Timer code last queued (StartTimerCode or StopResetTimerCode), sent in every normal C7042
    ''' packet.
    ''' </summary>
    Private pTimerState As Byte

    Private pPBType As PowerbaseType

    Private pAnalogMode As Boolean
    Private pAuxTransmit As Boolean

    ''' <summary>
    ''' Indexed by car ID 1 to 6 in both workers, so it must hold those keys before Open starts a
    ''' worker.
    ''' </summary>
    Public Cars As CarCollection
    ''' <summary>
    ''' Commands from caller threads; each worker takes at most one command per loop pass.
    ''' </summary>
    Private WorkerMessageQueue As ProducerConsumer
    ''' <summary>
    ''' PBData samples produced by the worker and taken one at a time by GetData.
    ''' </summary>
    Private ReadQueue As New ProducerConsumer
    ''' <summary>
    ''' Raw packets from SendData; only the PBPro worker drains this queue, the C7042 worker never
    ''' reads it.
    ''' </summary>
    Private WriteQueue As New ProducerConsumer

    ''' <summary>
    ''' Does not wait: returns the oldest queued sample, or Nothing when the worker has queued none
    ''' since the last call.
    ''' </summary>
    Public Function GetData() As PBData
        If ReadQueue.Count > 0 Then
            GetData = CType(ReadQueue.Consume, PBData)
        Else
            GetData = Nothing
        End If
    End Function

    Public Sub SendData(ByVal d As PBWriteData)
        WriteQueue.Produce(d)
    End Sub

    Public Property PortName() As String
        Get
            PortName = pPort
        End Get
        Set(ByVal value As String)
            pPort = value
        End Set
    End Property

    Public Property PBType() As PowerbaseType
        Get
            PBType = pPBType
        End Get
        Set(ByVal value As PowerbaseType)
            pPBType = value
        End Set
    End Property

    Public Property ButtonState() As Byte
        Get
            ButtonState = pButtonState
        End Get
        Set(ByVal value As Byte)
            Dim I As Integer

            ' No events fire when the old state is 0, so the first byte after Open only records
            ' the state. Example: old &H3F, new &H3E, bit 0 went from 1 to 0 and Start raises
            ' ButtonPressed.
            If value <> pButtonState And pButtonState <> 0 Then
                For I = 0 To 7
                    If BitHandling.IsBitSet(value, CByte(I)) <> BitHandling.IsBitSet(pButtonState, CByte(I)) Then
                        Select Case BitHandling.IsBitSet(value, CByte(I))
                            Case False
                                RaiseEvent ButtonPressed(CType(I, PowerbaseButton))
                            Case True
                                RaiseEvent ButtonReleased(CType(I, PowerbaseButton))
                        End Select
                    End If
                Next I
            End If
            pButtonState = value
        End Set
    End Property

    ''' <summary>
    ''' True when the button's bit is clear, because the powerbase reports buttons active low.
    ''' </summary>
    Default Public ReadOnly Property ButtonDown(ByVal btn As PowerbaseButton) As Boolean
        Get
            ButtonDown = Not BitHandling.IsBitSet(pButtonState, CByte(btn))
        End Get
    End Property

    Public ReadOnly Property SerialPort() As IO.Ports.SerialPort
        Get
            SerialPort = pSerialPort
        End Get
    End Property

    Public ReadOnly Property WriteReadTime() As Long
        Get
            WriteReadTime = pWriteReadTime
        End Get
    End Property

    Public ReadOnly Property ClockTime() As Decimal
        Get
            ClockTime = pClockTime
        End Get
    End Property

    Public ReadOnly Property ReadError() As Boolean
        Get
            ReadError = pReadError
        End Get
    End Property

    Public ReadOnly Property Current() As Integer
        Get
            Current = pCurrent
        End Get
    End Property

    Public ReadOnly Property TrackPower() As Boolean
        Get
            TrackPower = pTrackPower
        End Get
    End Property

    Public Property AnalogMode() As Boolean
        Get
            AnalogMode = pAnalogMode
        End Get
        Set(ByVal value As Boolean)
            ' Ignored on the PBPro and when the value does not change; otherwise an aux packet is
            ' queued so the new flag reaches the C7042 as bit 7 of byte 7.
            If value <> pAnalogMode And PBType = PowerbaseType.C7042 Then
                pAnalogMode = value
                SendAuxPkt()
            End If
        End Set
    End Property

    Public Property AuxTransmit() As Boolean
        Get
            AuxTransmit = pAuxTransmit
        End Get
        Set(ByVal value As Boolean)
            ' Same rule as AnalogMode; the flag travels as bit 6 of byte 7 of the aux packet.
            If value <> pAuxTransmit And PBType = PowerbaseType.C7042 Then
                pAuxTransmit = value
                SendAuxPkt()
            End If
        End Set
    End Property

    Public ReadOnly Property IsOpen()
        Get
            IsOpen = SerialPort.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' Only IDs 1 to 6 are queued, and only on an open C7042; any other ID does nothing.
    ''' </summary>
    Public Sub IDCar(ByVal ID As Integer)
        If PBType = PowerbaseType.C7042 And IsOpen Then
            Select Case ID
                Case 1
                    WorkerMessageQueue.Produce(WorkerMessageCodes.ID1)
                Case 2
                    WorkerMessageQueue.Produce(WorkerMessageCodes.ID2)
                Case 3
                    WorkerMessageQueue.Produce(WorkerMessageCodes.ID3)
                Case 4
                    WorkerMessageQueue.Produce(WorkerMessageCodes.ID4)
                Case 5
                    WorkerMessageQueue.Produce(WorkerMessageCodes.ID5)
                Case 6
                    WorkerMessageQueue.Produce(WorkerMessageCodes.ID6)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Queues a packet that sends each car's AuxByte together with the AnalogMode and AuxTransmit
    ''' flags instead of the throttle values.
    ''' </summary>
    Public Sub SendAuxPkt()
        If PBType = PowerbaseType.C7042 Then
            WorkerMessageQueue.Produce(WorkerMessageCodes.SendAuxPkt)
        End If
    End Sub

    ''' <summary>
    ''' Stop then start are queued in that order, and the caller blocks until the worker has taken
    ''' both, so the aux packet queued afterwards goes out after the timer restart. The wait ends
    ''' early if the port closes or the worker stops.
    ''' </summary>
    Public Sub ResetTimer()
        If PBType = PowerbaseType.C7042 Then
            WorkerMessageQueue.Produce(WorkerMessageCodes.StopResetTimerCode)
            WorkerMessageQueue.Produce(WorkerMessageCodes.StartTimerCode)
            Do While IsOpen AndAlso WorkerThread IsNot Nothing AndAlso WorkerThread.IsAlive AndAlso WorkerMessageQueue.Count > 0
                Threading.Thread.Sleep(5)
            Loop
            'force update of auxiliary packet (to get correct park position on podium)
            WorkerMessageQueue.Produce(WorkerMessageCodes.SendAuxPkt)
        End If
    End Sub

    Public Function Open() As Boolean
        ' Clears the button state so the first reply cannot raise spurious press or release
        ' events.
        pButtonState = 0
        Try
            SerialPort.PortName = PortName
            Select Case PBType
                Case PowerbaseType.C7042
                    ' The two models differ only in baud rate; the framing below is the same for
                    ' both.
                    SerialPort.BaudRate = 19200
                Case PowerbaseType.PBPro
                    SerialPort.BaudRate = 38400
            End Select
            SerialPort.DataBits = 8
            SerialPort.StopBits = IO.Ports.StopBits.One
            SerialPort.Parity = IO.Ports.Parity.None
            SerialPort.Handshake = IO.Ports.Handshake.None
            ' The 50 ms timeouts bound every blocking ReadByte or Write call, so a silent port
            ' raises an exception the worker handles instead of hanging the loop.
            SerialPort.ReadTimeout = 50
            SerialPort.WriteTimeout = 50
            SerialPort.Open()
        Catch ex As Exception
            ' Any setup or open failure is shown to the user and reported as False; no worker
            ' thread is started.
            MsgBox("There was a problem connecting to the serial port " + PortName + ": " + ex.Message)
            Return False
        End Try

        If IsOpen Then
            ' Keeps the base stream from being finalized while the worker uses it; Close
            ' re-registers it before closing so normal cleanup resumes.
            GC.SuppressFinalize(SerialPort.BaseStream)
            Select Case PBType
                Case PowerbaseType.C7042
                    WorkerThread = New Threading.Thread(AddressOf C7042ReadWriteWorker)
                Case PowerbaseType.PBPro
                    ' The PBPro model is served by the C7030 worker.
                    WorkerThread = New Threading.Thread(AddressOf C7030ReadWriteWorker)
            End Select
            ' Highest priority keeps the C7042's roughly 33 ms poll cycle and the sleeps close to
            ' their targets.
            WorkerThread.Priority = Threading.ThreadPriority.Highest
            WorkerThread.Start()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Called by the workers after a port exception; open failures are swallowed so the next loop
    ''' pass simply tries again.
    ''' </summary>
    Private Sub ReOpen()
        If Not IsOpen Then
            Try
                SerialPort.Open()
                If IsOpen Then
                    GC.SuppressFinalize(SerialPort.BaseStream)
                End If
            Catch ex As System.IO.IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End If
    End Sub

    Public Sub Close()
        ' Interrupt only takes effect while the worker is blocked in Sleep, so it is repeated
        ' every 2 ms until the thread has left its loop and ended.
        While WorkerThread IsNot Nothing AndAlso WorkerThread.IsAlive
            WorkerThread.Interrupt()
            Threading.Thread.Sleep(2)
        End While

        Try
            If IsOpen Then
                ' Undoes the SuppressFinalize from Open or ReOpen before the port is closed.
                GC.ReRegisterForFinalize(SerialPort.BaseStream)
                SerialPort.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()
        MyBase.New()
        WorkerMessageQueue = New ProducerConsumer
        ' Both fields already default to False, so these setters change nothing and queue no aux
        ' packet.
        AnalogMode = False
        AuxTransmit = False
    End Sub

    Public Event ThrottleConnectedChanged(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal Connected As Boolean)
    Public Event ThrottleDataReceived(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal ThrottleValue As Byte, ByVal BrakeValue As Byte, ByVal BrakeReal As Boolean, ByVal SwitchValue As Boolean)
    Public Event PBDataReceived()
    Public Event RecordLap(ByVal c As Car)
    Public Event ButtonPressed(ByVal button As PowerbaseButton)
    Public Event ButtonReleased(ByVal button As PowerbaseButton)

    ''' <summary>
    ''' Starts from the code byte and overwrites bits 0-5 with the six LED flags. Example: code
    ''' &amp;H80 with LEDs 1 and 3 on gives &amp;H85.
    ''' </summary>
    Private Function LEDPacket(ByVal l1 As Boolean, ByVal l2 As Boolean, ByVal l3 As Boolean, ByVal l4 As Boolean, ByVal l5 As Boolean, ByVal l6 As Boolean, ByVal code As Byte) As Byte
        Dim var As Byte
        var = code
        var = BitHandling.BitSet(var, 0, l1)
        var = BitHandling.BitSet(var, 1, l2)
        var = BitHandling.BitSet(var, 2, l3)
        var = BitHandling.BitSet(var, 3, l4)
        var = BitHandling.BitSet(var, 4, l5)
        var = BitHandling.BitSet(var, 5, l6)
        LEDPacket = var
    End Function

    ''' <summary>
    ''' PBPro worker: each pass handles one command, reads at most one packet, sends every queued
    ''' write, publishes decoded data, runs pace cars every 50 ms, then sleeps 5 ms.
    ''' </summary>
    Private Sub C7030ReadWriteWorker()
        ' Six 6-byte lap blocks, one per car, kept between packets so every block can be decoded
        ' after a full read.
        Dim lapinfostore()() As Byte = {New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 0, 0, 0}, New Byte() {0, 0, 0, 0, 0, 0}}
        Dim b As Byte, cmd As Byte, i As Integer
        Dim PBWritePkt As PBWriteData
        Dim lapdata As PBData, dataavail As Boolean
        Dim writebuf(64) As Byte
        Dim startwr As Long, stopwr As Long, pktnr As Byte, idpkt As Byte, installedid As Byte
        Dim wc As WorkerMessageCodes, effectiveCar As Byte, t As Date
        Dim ReturnCode As Integer
        Dim raceCar As Car

        t = Now
        ' Paired with timeEndPeriod at exit, so the 1 ms period requested here is released when
        ' the worker stops.
        MultiMediaTimer.timeBeginPeriod(1)

        Try
            pClockTime = 0
            ' Stays True until the first valid packet is decoded.
            pReadError = True
            ' This model reports no handset presence, so all six throttles are reported as
            ' connected once at start.
            For I = 1 To 6
                RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Powerbase, I, True)
            Next

            While True
                dataavail = False
                startwr = MultiMediaTimer.timeGetTime

                If WorkerMessageQueue.Count > 0 Then
                    wc = CType(WorkerMessageQueue.Consume, WorkerMessageCodes)
                    Select Case wc
                        Case WorkerMessageCodes.StartTimerCode
                            ' Starting and stopping the race is left to PbPro; start also zeroes
                            ' the local clock.
                            PbPro.StartRace(Me)
                            pClockTime = 0
                        Case WorkerMessageCodes.StopResetTimerCode
                            PbPro.StopRace(Me)
                    End Select
                End If

                Try
                    'read available complete packet
                    If SerialPort.BytesToRead > 5 Then
                        b = CType(SerialPort.ReadByte(), Byte)
                        If b = (&HA0 + 2) Then
                            cmd = CType(SerialPort.ReadByte, Byte)
                            If cmd = 1 Then
                                effectiveCar = CType(SerialPort.ReadByte, Byte)
                                pktnr = CType(SerialPort.ReadByte, Byte)
                                idpkt = CType(SerialPort.ReadByte, Byte)
                                ' When the byte read as effectiveCar is 2, six lap blocks follow;
                                ' otherwise a single byte follows. Either way the packet counts as
                                ' data, and the clock advances 0.1 s.
                                If effectiveCar = 2 Then
                                    For i = 0 To 5
                                        ' Waits with no limit for each full block; the Sleep also
                                        ' lets Close interrupt the wait.
                                        Do Until SerialPort.BytesToRead >= 6
                                            Threading.Thread.Sleep(1)
                                        Loop
                                        ReturnCode = SerialPort.Read(lapinfostore(i), 0, 6)
                                    Next i
                                    dataavail = True
                                Else
                                    installedid = CType(SerialPort.ReadByte(), Byte)
                                    dataavail = True
                                End If
                                PbPro.CheckActiveEEPROMRequest(Me)
                                pClockTime += 0.1
                            End If
                        ElseIf b = &H53 Then
                            cmd = CType(SerialPort.ReadByte, Byte)
                            If cmd = &HCA Then
                                PbPro.CheckEEPROM(Me)
                            End If
                        End If
                    End If
                    'write complete packet
                    Do While WriteQueue.Count > 0
                        PBWritePkt = CType(WriteQueue.Consume, PBWriteData)
                        SerialPort.Write(PBWritePkt.Buffer, 0, PBWritePkt.Length)
                        If Globals.MyTraceFile.IsOpen Then
                            Globals.MyTraceFile.Hex(PBWritePkt.Comment, PBWritePkt.Buffer, 0, PBWritePkt.Length)
                        End If
                    Loop

                Catch ex As System.IO.IOException
                    ReOpen()
                    pReadError = True
                Catch ex As System.UnauthorizedAccessException
                    ReOpen()
                    pReadError = True
                Catch ex As InvalidOperationException
                    ReOpen()
                    pReadError = True
                End Try

                If dataavail Then
                    pReadError = False
                    lapdata = New PBData
                    lapdata.RaceStatus = pktnr
                    lapdata.Current = 0
                    lapdata.Power = True
                    pTrackPower = lapdata.Power
                    ' Bits 6 and 7 of idpkt select track call 7 or 8 only when exactly one of them
                    ' is set; any lap block whose byte 0 has bit 1 set overrides this, with the
                    ' highest car winning.
                    If BitHandling.IsBitSet(idpkt, 6) And Not BitHandling.IsBitSet(idpkt, 7) Then
                        lapdata.TrackCallID = 7
                    ElseIf Not BitHandling.IsBitSet(idpkt, 6) And BitHandling.IsBitSet(idpkt, 7) Then
                        lapdata.TrackCallID = 8
                    Else
                        lapdata.TrackCallID = Nothing
                    End If

                    If effectiveCar = 2 Then
                        For i = 0 To 5
                            If BitHandling.IsBitSet(lapinfostore(i)(0), 1) Then
                                lapdata.TrackCallID = i + 1
                            End If
                            ' Bytes 1-4 of the block are read as an Int32 of milliseconds in
                            ' machine byte order, so 12345 becomes 12.345 s.
                            lapdata.Times(i) = CDec(BitConverter.ToInt32(lapinfostore(i), 1) / 1000) ' DIVERSION TO CREATE PC CLOCK FROM C7030'S TIME
                            If lapdata.Times(i) > 0 Then
                                ' The clock snaps to the lap time when it lags behind it or runs
                                ' more than 0.1 s ahead. Example: clock 12.0 and lap 12.345 gives
                                ' 12.345; clock 12.40 stays, being under 12.445.
                                If pClockTime < lapdata.Times(i) Or pClockTime > lapdata.Times(i) + 0.1 Then
                                    pClockTime = lapdata.Times(i)
                                End If
                                ' Raised for every block with a non-zero time, each time a lap
                                ' packet arrives.
                                RaiseEvent RecordLap(Cars(i + 1))
                            End If
                            ' Byte 5 of each block is passed on as the throttle value, with no
                            ' brake or switch data.
                            RaiseEvent ThrottleDataReceived(Throttle.ThrottleTypes.Powerbase, i + 1, lapinfostore(i)(5), 0, False, False)
                        Next i
                    End If

                    ReadQueue.Produce(lapdata)
                    RaiseEvent PBDataReceived()
                End If


                ' Pace-car control runs about every 50 ms of wall-clock time, whatever the packet
                ' rate.
                If Now.Subtract(t).TotalMilliseconds > 50 Then
                    For Each raceCar In Cars
                        If raceCar.PaceCar Then PbPro.PaceCarControl(Me, raceCar)
                    Next raceCar
                    t = Now
                End If

                ' Sleep
                stopwr = MultiMediaTimer.timeGetTime
                ' Time spent on this pass in milliseconds, read through WriteReadTime.
                pWriteReadTime = stopwr - startwr
                Threading.Thread.Sleep(5)
            End While


        Catch ex As Threading.ThreadInterruptedException
        End Try

        MultiMediaTimer.timeEndPeriod(1)
    End Sub

    ''' <summary>
    ''' C7042 worker: each cycle sends one 9-byte packet, waits for a 15-byte reply with up to three
    ''' attempts, decodes it into events and a PBData sample, then sleeps out the rest of a 33 ms
    ''' cycle.
    ''' </summary>
    Private Sub C7042ReadWriteWorker()
        Dim writebuf(64) As Byte, readbuf(64) As Byte
        Dim startwr As Long, stopwr As Long
        Dim carid, thrcode As Integer, dataavail, id As Boolean
        Dim lapdata As PBData

        Dim i As Integer, j As Integer, wc As WorkerMessageCodes, elapsedtime As Integer
        Dim handsetConnected(64) As Boolean, auxpkt As Boolean
        Dim dt As Decimal

        MultiMediaTimer.timeBeginPeriod(1)

        For I = 0 To 63
            writebuf(I) = 0
        Next I

        Try
            pClockTime = 0
            pClockOffset = 0
            pReadError = True
            pTimerState = CType(WorkerMessageCodes.StartTimerCode, Byte)
            ' All handsets start as disconnected, so the first good reply raises
            ' ThrottleConnectedChanged for each connected one.
            For I = 0 To 5
                handsetConnected(I) = False
            Next

            While True
                auxpkt = False
                id = False
                dataavail = False

                ' Only one command is taken per cycle, so an ID or aux request replaces the normal
                ' packet for just that cycle.
                If WorkerMessageQueue.Count > 0 Then
                    wc = CType(WorkerMessageQueue.Consume, WorkerMessageCodes)
                    Select Case wc
                        Case WorkerMessageCodes.StartTimerCode, WorkerMessageCodes.StopResetTimerCode
                            ' Both timer codes zero the clock and offset; the stored code is then
                            ' sent in every normal packet until the next one.
                            pClockTime = 0
                            pClockOffset = 0
                            pTimerState = CType(wc, Byte)
                        Case WorkerMessageCodes.SendAuxPkt
                            auxpkt = True
                        Case WorkerMessageCodes.ID1
                            id = True
                            carid = 0 + 1
                        Case WorkerMessageCodes.ID2
                            id = True
                            carid = 1 + 1
                        Case WorkerMessageCodes.ID3
                            id = True
                            carid = 2 + 1
                        Case WorkerMessageCodes.ID4
                            id = True
                            carid = 3 + 1
                        Case WorkerMessageCodes.ID5
                            id = True
                            carid = 4 + 1
                        Case WorkerMessageCodes.ID6
                            id = True
                            carid = 5 + 1
                    End Select

                End If

                startwr = MultiMediaTimer.timeGetTime
                If auxpkt Then
                    ' Byte 0 marks the packet type: &HBF for aux, &HFF for normal.
                    writebuf(0) = &HBF '10111111... bit8 is set to one to indicate auxiliary packet
                Else
                    writebuf(0) = &HFF
                End If

                For I = 1 To 6
                    If auxpkt Then
                        ' Car values are sent ones-complemented, so a throttle of 0 goes out as
                        ' &HFF.
                        writebuf(I) = BitHandling.OnesComplement(Cars(I).AuxByte)
                    Else
                        writebuf(I) = BitHandling.OnesComplement(Cars(I).Throttle.Value)
                    End If
                Next I

                If id Then
                    writebuf(7) = &H40
                    ' ID packets set one bit above &H40 for the car. Example: car 3 gives &H44.
                    writebuf(7) = BitHandling.BitSet(writebuf(7), CType(carid - 1, Byte), True)
                Else
                    If auxpkt Then
                        writebuf(7) = 0
                        writebuf(7) = BitHandling.BitSet(writebuf(7), 7, AnalogMode)
                        writebuf(7) = BitHandling.BitSet(writebuf(7), 6, AuxTransmit)
                    Else
                        writebuf(7) = LEDPacket(Cars(1).LED, Cars(2).LED, Cars(3).LED, Cars(4).LED, Cars(5).LED, Cars(6).LED, pTimerState)
                    End If
                End If

                ' Byte 8 is the checksum over bytes 0-7.
                writebuf(8) = BitHandling.CheckSum(writebuf, 8)

                Try
                    For i = 1 To 3
                        If SerialPort.BytesToRead > 0 Then
                            frmSyslog.AddText(frmSyslog.EventTypes.Powerbase, "Discarding " & SerialPort.BytesToRead & " bytes")
                        End If
                        ' Stale input is dropped before each attempt, so the 15 bytes read next
                        ' belong to this packet.
                        SerialPort.DiscardInBuffer()
                        If i > 1 Then
                            writebuf(0) = BitHandling.BitSet(writebuf(0), 8, False)
                        End If
                        SerialPort.Write(writebuf, 0, 9)
                        If Globals.MyTraceFile.IsOpen Then
                            Globals.MyTraceFile.Hex("Write", writebuf, 0, 9)
                        End If

                        ' Waits up to about 100 ms (50 × 2 ms) for the full reply.
                        For j = 1 To 50
                            If SerialPort.BytesToRead >= 15 Then Exit For
                            Threading.Thread.Sleep(2)
                        Next j

                        If SerialPort.BytesToRead >= 15 Then
                            SerialPort.Read(readbuf, 0, 15)
                            ' Byte 14 is the reply checksum over bytes 0-13; a mismatch uses up
                            ' one of the three attempts.
                            If readbuf(14) = BitHandling.CheckSum(readbuf, 14) Then
                                If Globals.MyTraceFile.IsOpen Then
                                    Globals.MyTraceFile.Hex("Read", readbuf, 0, 15)
                                End If
                                dataavail = True
                                Exit For    'exit the with i = for loop
                            Else
                                If Globals.MyTraceFile.IsOpen Then
                                    Globals.MyTraceFile.Hex("Error", readbuf, 0, 15)
                                End If
                                frmSyslog.AddText(frmSyslog.EventTypes.Powerbase, "Read checksum error")
                                SerialPort.Write(writebuf, 0, 10)
                                dataavail = False
                            End If
                        Else
                            If Globals.MyTraceFile.IsOpen Then
                                Globals.MyTraceFile.Comment("Error: No reponse")
                            End If
                            frmSyslog.AddText(frmSyslog.EventTypes.Powerbase, "Incomplete response = " & SerialPort.BytesToRead & " bytes")
                            SerialPort.Write(writebuf, 0, 10)
                            dataavail = False
                            ' No reply ends this cycle's attempts at once rather than retrying.
                            Exit For    'exit the with i = for loop
                        End If
                    Next I

                Catch ex As System.IO.IOException
                    frmSyslog.AddText(frmSyslog.EventTypes.Powerbase, "IO exception")
                    ReOpen()
                    pReadError = True
                Catch ex As System.UnauthorizedAccessException
                    frmSyslog.AddText(frmSyslog.EventTypes.Powerbase, "Unauthorized access exception")
                    ReOpen()
                    pReadError = True
                Catch ex As InvalidOperationException
                    frmSyslog.AddText(frmSyslog.EventTypes.Powerbase, "Invalid operation exception")
                    ReOpen()
                    pReadError = True
                End Try

                ' Any cycle without a verified reply, including one that hit a port exception,
                ' sets pReadError.
                If dataavail Then
                    Dim k As Boolean
                    pReadError = False
                    lapdata = New PBData
                    ' Bit 0 of reply byte 0 is track power; bits 1-6 are the handset-present flags
                    ' for cars 1-6.
                    lapdata.Power = BitHandling.IsBitSet(readbuf(0), 0)
                    pTrackPower = lapdata.Power
                    For i = 0 To 5
                        k = BitHandling.IsBitSet(readbuf(0), CByte(i + 1))
                        ' Connection events fire only on a change, using the state kept from
                        ' earlier cycles.
                        If k <> handsetConnected(i) Then
                            handsetConnected(i) = k
                            RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Powerbase, i + 1, handsetConnected(i))
                        End If
                    Next i

                    For i = 0 To 5
                        ' Reply bytes 1-6 come back ones-complemented and are inverted before
                        ' being reported.
                        RaiseEvent ThrottleDataReceived(Throttle.ThrottleTypes.Powerbase, i + 1, BitHandling.OnesComplement(readbuf(i + 1)), 0, False, False)
                    Next i

                    lapdata.Current = readbuf(7)
                    pCurrent = lapdata.Current

                    ' The low three bits are masked off: 0 means a plain timestamp, while &H8 to
                    ' &H30 mean a lap for car code \ 8, so &H18 is car 3.
                    thrcode = readbuf(8) And Not &H7
                    ' Bytes 9-12 are an Int32 scaled by 6.4 / 1,000,000, so a raw count of
                    ' 1,000,000 is 6.4 s.
                    dt = CType(BitConverter.ToInt32(readbuf, 9) * 6.4 / 1000000, Decimal)
                    Select Case thrcode
                        Case &H0
                            If dt > 0 Then
                                ' If the hardware time plus offset would move the clock backwards,
                                ' the offset grows to hold it steady. Example: clock 10.0, dt 2.0,
                                ' offset 0 gives offset 8.0 and clock 10.0.
                                If dt + pClockOffset < pClockTime Then
                                    pClockOffset = pClockTime - dt
                                    If Globals.MyTraceFile.IsOpen Then Globals.MyTraceFile.Comment("Clock set back: Old time = " & pClockTime.ToString & ", new time = " & dt.ToString)
                                End If
                                pClockTime = dt + pClockOffset
                            End If
                        Case &H8, &H10, &H18, &H20, &H28, &H30
                            ' The lap time is stored at index car - 1, with the current offset
                            ' added so it matches ClockTime.
                            lapdata.Times(thrcode \ &H8 - 1) = dt + pClockOffset
                            RaiseEvent RecordLap(Cars(thrcode \ &H8))
                            If Globals.MyTraceFile.IsOpen Then Globals.MyTraceFile.Comment("Lap: Car ID " & thrcode \ &H8 & " at " & dt.ToString & " + " & pClockOffset.ToString)
                        Case Else
                            If Globals.MyTraceFile.IsOpen Then Globals.MyTraceFile.Comment("Error: Car ID " & thrcode \ &H8 & " at " & dt.ToString & " + " & pClockOffset.ToString)
                    End Select

                    ' Passing the byte through the property setter raises the press and release
                    ' events.
                    ButtonState = readbuf(13)
                    ReadQueue.Produce(lapdata)
                    RaiseEvent PBDataReceived()
                Else
                    pReadError = True
                End If

                stopwr = MultiMediaTimer.timeGetTime
                pWriteReadTime = stopwr - startwr

                ' Sleeps out the rest of a 33 ms cycle and adds that sleep to the clock until the
                ' next timestamp corrects it. Example: a 12 ms exchange gives a 21 ms sleep and
                ' +0.021 s.
                elapsedtime = CInt(33 - pWriteReadTime)

                If elapsedtime > 0 Then Threading.Thread.Sleep(elapsedtime)
                If elapsedtime > 0 Then pClockTime += elapsedtime / 1000
            End While

        Catch ex As Threading.ThreadInterruptedException
        End Try


        ' After Close interrupts the loop, one last packet sets every throttle to 0 and turns the
        ' LEDs off.
        writebuf(0) = &HFF
        For i = 1 To 6
            writebuf(i) = BitHandling.OnesComplement(0)
        Next I
        ' With code &HFF and all LEDs off, bits 0-5 are cleared, leaving &HC0, which is the
        ' StopResetTimerCode value.
        writebuf(7) = LEDPacket(False, False, False, False, False, False, &HFF)
        writebuf(8) = BitHandling.CheckSum(writebuf, 8)
        ' Send failures are ignored here, because the port may already be gone while shutting
        ' down.
        Try
            SerialPort.Write(writebuf, 0, 9)
        Catch ex As Exception
        End Try

        MultiMediaTimer.timeEndPeriod(1)
    End Sub

End Class
