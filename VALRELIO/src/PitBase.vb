' Drives a serial pit-lane controller of one of two kinds (PitPro or C7030), reporting car
' detections as DataReceived events and, for PitPro, sending light commands. Open configures the
' port at 38400 8N1 and starts one background worker chosen by PitBaseType, and Close interrupts
' that worker before closing the port. The public light methods never touch the port: they pack
' one command byte each into WriteQueue, and the PitPro worker drains that queue between reads.
' DataReceived is raised on the worker thread, so handlers that update the UI must marshal
' themselves. Both workers call ReOpen on port errors and keep looping.
Imports System.Threading
Imports System.IO.Ports

Public Class PitBase

    Private SerialPort As New System.IO.Ports.SerialPort
    ''' <summary>
    ''' Single-byte light commands built on the caller's thread and consumed by
    ''' PitProReadWriteWorker; the C7030 worker never drains it.
    ''' </summary>
    Private WriteQueue As New ProducerConsumer
    Private WorkerThread As System.Threading.Thread

    ''' <summary>
    ''' Car is 1 to 6 for both workers: PitPro takes it from the low nibble of a byte, C7030 from
    ''' the index of a record plus one.
    ''' </summary>
    Public Delegate Sub DataReceivedEventHandler(ByVal Car As Integer)
    Public Event DataReceived As DataReceivedEventHandler

    Private pPortName As String
    Public Property PortName() As String
        Get
            Return pPortName
        End Get
        Set(ByVal value As String)
            pPortName = value
        End Set
    End Property

    Public Enum PitBaseTypeValues
        PitPro = 1
        C7030 = 2
    End Enum
    Private pPitBaseType As PitBaseTypeValues = PitBaseTypeValues.PitPro
    Public Property PitBaseType() As PitBaseTypeValues
        Get
            Return pPitBaseType
        End Get
        Set(ByVal value As PitBaseTypeValues)
            pPitBaseType = value
        End Set
    End Property

    Public Enum LightFlash As Integer
        Off = 1
        Slow = 2
        Medium = 3
        Fast = 0
    End Enum

    Public Enum LightType
        Red = 1
        Green = 2
        RedGreen = 3
    End Enum

    Public Enum PitTypeValues
        PitEntryOnlyBeforeSF = 1
        PitEntryOnlyAfterSF = 2
        PitEntryExitBeforeSF = 3
        PitEntryExitAfterSF = 4
        NoPitBeforeSF = 5
        NoPitAfterSF = 6
        PitEntryOnlyUsingSF = 7
        NoPitUsingSF = 8
    End Enum

    Private pPitType As PitTypeValues
    Public Property PitType() As PitTypeValues
        Get
            Return pPitType
        End Get
        Set(ByVal value As PitTypeValues)
            pPitType = value
        End Set
    End Property

    ''' <summary>
    ''' Reflects the live port state, so it turns False if the device drops, which is what the
    ''' workers' ReOpen checks.
    ''' </summary>
    Public ReadOnly Property IsOpen()
        Get
            Return SerialPort.IsOpen
        End Get
    End Property

    ''' <summary>
    ''' PortName must be set first. On failure the user sees a message box and no worker starts, so
    ''' no events will arrive.
    ''' </summary>
    Public Sub Open()

        Try
            With SerialPort
                .PortName = PortName
                .BaudRate = 38400
                .DataBits = 8
                .StopBits = StopBits.One
                .Parity = Parity.None
                .Handshake = Handshake.None
                .ReadTimeout = 50
                .WriteTimeout = 50
                .Open()
            End With
        Catch ex As Exception
            MsgBox("There was a problem connecting to the serial port " & PortName & ": " & ex.Message)
            Exit Sub
        End Try

        If IsOpen Then
            ' Holds back the base stream's finalizer while the port is open; Close re-registers it
            ' before closing, so the two calls must stay paired.
            GC.SuppressFinalize(SerialPort.BaseStream)

            Select Case PitBaseType
                Case PitBaseTypeValues.C7030
                    WorkerThread = New Thread(AddressOf Me.C7030ReadWriteWorker)
                Case PitBaseTypeValues.PitPro
                    WorkerThread = New Thread(AddressOf Me.PitProReadWriteWorker)
            End Select
            WorkerThread.Start()
        End If

    End Sub

    ''' <summary>
    ''' Reuses the settings from Open and swallows the two open failures, so a missing device just
    ''' leaves the port closed and the worker's next pass tries again.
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

    ''' <summary>
    ''' The worker is stopped before the port closes so it is not reading a closed port. Interrupt
    ''' only takes effect once the thread is in Sleep, so this polls every 2 ms until the thread
    ''' ends.
    ''' </summary>
    Public Sub Close()

        Do While Not (WorkerThread Is Nothing)
            If WorkerThread.IsAlive Then
                WorkerThread.Interrupt()
                Thread.Sleep(2)
            Else
                Exit Do
            End If
        Loop

        Try
            If IsOpen Then
                ' Undoes the SuppressFinalize from Open or ReOpen.
                GC.ReRegisterForFinalize(SerialPort.BaseStream)
                SerialPort.Close()
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reads C7030 frames: a start byte &amp;HA2 and session byte 1, then car, checksum and
    ''' reserved bytes, then either six 6-byte records or one more byte. A byte that is not &amp;HA2
    ''' is consumed and dropped, one per pass, so the reader slides forward until it reaches a frame
    ''' start.
    ''' </summary>
    Private Sub C7030ReadWriteWorker()
        Dim DataBuffer(1024) As Byte
        Dim Car As Byte
        Dim CurrentCar As Byte
        Dim Start As Byte
        Dim Sess As Byte
        Dim ChkSum As Byte
        Dim Reserved As Byte
        Dim n As Integer

        ' One row per record; each Read overwrites a row in place.
        Dim C7030Value()() As Byte = {New Byte() {&H0, &H0, &H0, &H0, &H0, &H0}, _
                                      New Byte() {&H0, &H0, &H0, &H0, &H0, &H0}, _
                                      New Byte() {&H0, &H0, &H0, &H0, &H0, &H0}, _
                                      New Byte() {&H0, &H0, &H0, &H0, &H0, &H0}, _
                                      New Byte() {&H0, &H0, &H0, &H0, &H0, &H0}, _
                                      New Byte() {&H0, &H0, &H0, &H0, &H0, &H0}}

        Dim Value As Long

        ' Paired with timeEndPeriod(1) after the loop, which runs on normal exit and on interrupt
        ' because the interrupt is caught inside.
        MultiMediaTimer.timeBeginPeriod(1)

        Try

            Try
                SerialPort.DiscardInBuffer()
            Catch ex As Exception
            End Try

            Do While True

                Try


                    ' At least 6 bytes must be buffered before a frame is touched, so the header
                    ' reads below do not wait on the 50 ms read timeout.
                    If SerialPort.BytesToRead > 5 Then
                        Start = SerialPort.ReadByte
                        If Start = &HA2 Then
                            Sess = SerialPort.ReadByte
                            If Sess = &H1 Then
                                Car = SerialPort.ReadByte
                                ChkSum = SerialPort.ReadByte
                                Reserved = SerialPort.ReadByte
                                ' Only car byte 2 introduces the six records; any other value is
                                ' followed by a single byte, which is read and discarded.
                                If Car = &H2 Then
                                    For n = 0 To 5
                                        ' Each record is read only once all 6 of its bytes are
                                        ' buffered.
                                        Do While SerialPort.BytesToRead < 6
                                            Thread.Sleep(1)
                                        Loop

                                        SerialPort.Read(C7030Value(n), 0, 6)
                                        ' Bytes 1 to 4 of the record form a little-endian Int32 on
                                        ' Windows. For example, the bytes 0, 5, 0, 0, 0, 0 in row
                                        ' 2 give 5, so DataReceived(3) is raised. Zero or a
                                        ' negative value raises nothing.
                                        Value = BitConverter.ToInt32(C7030Value(n), 1)
                                        If Value > 0 Then
                                            RaiseEvent DataReceived(n + 1)
                                        End If
                                    Next
                                Else
                                    CurrentCar = SerialPort.ReadByte()
                                End If

                            End If
                        End If
                    End If

                Catch ex As System.IO.IOException
                    ' Port errors do not end the thread; only the interrupt from Close does.
                    ReOpen()

                Catch ex As UnauthorizedAccessException
                    ReOpen()

                Catch ex As InvalidOperationException
                    ReOpen()
                End Try

                ' Paces the loop and is also where Close's Interrupt lands as
                ' ThreadInterruptedException.
                Thread.Sleep(5)
            Loop

        Catch ex As Threading.ThreadInterruptedException
        End Try

        MultiMediaTimer.timeEndPeriod(1)

    End Sub

    ''' <summary>
    ''' Each pass first sends every queued command byte one at a time, then reads at most one
    ''' incoming byte, then sleeps 5 ms.
    ''' </summary>
    Private Sub PitProReadWriteWorker()
        Dim DataBuffer(255) As Byte
        Dim AckByte As Byte
        Dim CarNumber As Integer

        MultiMediaTimer.timeBeginPeriod(1)

        Try

            Try
                SerialPort.DiscardInBuffer()
            Catch ex As Exception
            End Try

            Do While True

                Do While WriteQueue.Count > 0
                    ' Consume's result is narrowed to a byte, matching the single byte each Set
                    ' method produced.
                    DataBuffer(0) = CType(WriteQueue.Consume(), Byte)
                    Try
                        ' A failed write is ignored and its byte is lost; it is not put back on
                        ' the queue.
                        SerialPort.Write(DataBuffer, 0, 1)
                    Catch ex As Exception

                    End Try
                Loop

                Try
                    If SerialPort.BytesToRead > 0 Then
                        AckByte = SerialPort.ReadByte()
                        ' Only the low four bits are used as the car number. For example, &H23
                        ' gives 3 and raises DataReceived(3), while &H27 gives 7 and is ignored.
                        CarNumber = (AckByte And &HF)
                        If CarNumber >= 1 And CarNumber <= 6 Then
                            RaiseEvent DataReceived(CarNumber)
                        End If
                    End If
                Catch ex As System.IO.IOException
                    ReOpen()

                Catch ex As UnauthorizedAccessException
                    ReOpen()

                Catch ex As InvalidOperationException
                    ReOpen()

                End Try

                Thread.Sleep(5)
            Loop

        Catch ex As Threading.ThreadInterruptedException
        End Try

        MultiMediaTimer.timeEndPeriod(1)

    End Sub

    ''' <summary>
    ''' Packs one PitPro car command: c goes in the low positions, l1 to l3 at positions 5, 4 and 3,
    ''' and the flash rate at positions 6 and 7. Calls are dropped unless the unit is PitPro and c
    ''' is 1 to 6.
    ''' </summary>
    Public Sub SetPLProCarLights(ByVal c As Integer, _
                                 ByVal l1 As Boolean, _
                                 ByVal l2 As Boolean, _
                                 ByVal l3 As Boolean, _
                                 ByVal flash As LightFlash)
        Dim b As Byte

        If PitBaseType <> PitBaseTypeValues.PitPro Then Exit Sub
        If c < 1 Or c > 6 Then Exit Sub

        ' c is at most 6 here, so it stays clear of positions 3 to 7, which are set next.
        b = CByte(c)
        b = BitHandling.BitSet(b, 5, l1)
        b = BitHandling.BitSet(b, 4, l2)
        b = BitHandling.BitSet(b, 3, l3)

        ' Off sets neither position, Slow sets only 6, Medium sets only 7, and Fast sets both. The
        ' mapping goes by enum name, not by the enum's numeric values.
        Select Case flash
            Case LightFlash.Off
                b = BitHandling.BitSet(b, 6, False)
                b = BitHandling.BitSet(b, 7, False)
            Case LightFlash.Slow
                b = BitHandling.BitSet(b, 6, True)
                b = BitHandling.BitSet(b, 7, False)
            Case LightFlash.Medium
                b = BitHandling.BitSet(b, 6, False)
                b = BitHandling.BitSet(b, 7, True)
            Case LightFlash.Fast
                b = BitHandling.BitSet(b, 6, True)
                b = BitHandling.BitSet(b, 7, True)
            Case Else
                Exit Sub
        End Select

        WriteQueue.Produce(b)

    End Sub

    ''' <summary>
    ''' Main-light commands start from 0, so their car field is zero. This keeps them apart from car
    ''' commands, which always carry 1 to 6. Position 5 is set for every light type, and status
    ''' drives position 3 for red, position 4 for green, or both.
    ''' </summary>
    Public Sub SetPLProMainLights(ByVal light As LightType, _
                                  ByVal status As Boolean, _
                                  ByVal flash As LightFlash)
        Dim b As Byte

        If PitBaseType <> PitBaseTypeValues.PitPro Then Exit Sub

        b = 0
        Select Case light
            Case LightType.Red
                b = BitHandling.BitSet(b, 5, True)
                b = BitHandling.BitSet(b, 4, False)
                b = BitHandling.BitSet(b, 3, status)
            Case LightType.Green
                b = BitHandling.BitSet(b, 5, True)
                b = BitHandling.BitSet(b, 4, status)
                b = BitHandling.BitSet(b, 3, False)
            Case LightType.RedGreen
                b = BitHandling.BitSet(b, 5, True)
                b = BitHandling.BitSet(b, 4, status)
                b = BitHandling.BitSet(b, 3, status)
            Case Else
                Exit Sub
        End Select

        ' Uses the same flash encoding as SetPLProCarLights.
        Select Case flash
            Case LightFlash.Off
                b = BitHandling.BitSet(b, 6, False)
                b = BitHandling.BitSet(b, 7, False)
            Case LightFlash.Slow
                b = BitHandling.BitSet(b, 6, True)
                b = BitHandling.BitSet(b, 7, False)
            Case LightFlash.Medium
                b = BitHandling.BitSet(b, 6, False)
                b = BitHandling.BitSet(b, 7, True)
            Case LightFlash.Fast
                b = BitHandling.BitSet(b, 6, True)
                b = BitHandling.BitSet(b, 7, True)
            Case Else
                Exit Sub
        End Select

        WriteQueue.Produce(b)

    End Sub

    ''' <summary>
    ''' Shows a digit 0 to 5 on cars 1 to 5, read as five rows of three lights (l1, l2, l3), with
    ''' car 6 blanked. For example, 1 lights only the middle column. Each digit queues six bytes,
    ''' and any other number clears all six cars.
    ''' </summary>
    Public Sub PLProNumber(ByVal number As Integer)

        If PitBaseType <> PitBaseTypeValues.PitPro Then Exit Sub

        Select Case number
            Case 0
                SetPLProCarLights(1, True, True, True, LightFlash.Off)
                SetPLProCarLights(2, True, False, True, LightFlash.Off)
                SetPLProCarLights(3, True, False, True, LightFlash.Off)
                SetPLProCarLights(4, True, False, True, LightFlash.Off)
                SetPLProCarLights(5, True, True, True, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)

            Case 1
                SetPLProCarLights(1, False, True, False, LightFlash.Off)
                SetPLProCarLights(2, False, True, False, LightFlash.Off)
                SetPLProCarLights(3, False, True, False, LightFlash.Off)
                SetPLProCarLights(4, False, True, False, LightFlash.Off)
                SetPLProCarLights(5, False, True, False, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)

            Case 2
                SetPLProCarLights(1, True, True, True, LightFlash.Off)
                SetPLProCarLights(2, False, False, True, LightFlash.Off)
                SetPLProCarLights(3, True, True, True, LightFlash.Off)
                SetPLProCarLights(4, True, False, False, LightFlash.Off)
                SetPLProCarLights(5, True, True, True, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)

            Case 3
                SetPLProCarLights(1, True, True, True, LightFlash.Off)
                SetPLProCarLights(2, False, False, True, LightFlash.Off)
                SetPLProCarLights(3, True, True, True, LightFlash.Off)
                SetPLProCarLights(4, False, False, True, LightFlash.Off)
                SetPLProCarLights(5, True, True, True, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)

            Case 4
                SetPLProCarLights(1, False, False, True, LightFlash.Off)
                SetPLProCarLights(2, False, True, True, LightFlash.Off)
                SetPLProCarLights(3, True, False, True, LightFlash.Off)
                SetPLProCarLights(4, True, True, True, LightFlash.Off)
                SetPLProCarLights(5, False, False, True, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)

            Case 5
                SetPLProCarLights(1, True, True, True, LightFlash.Off)
                SetPLProCarLights(2, True, False, False, LightFlash.Off)
                SetPLProCarLights(3, True, True, True, LightFlash.Off)
                SetPLProCarLights(4, False, False, True, LightFlash.Off)
                SetPLProCarLights(5, True, True, True, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)

            Case Else
                SetPLProCarLights(1, False, False, False, LightFlash.Off)
                SetPLProCarLights(2, False, False, False, LightFlash.Off)
                SetPLProCarLights(3, False, False, False, LightFlash.Off)
                SetPLProCarLights(4, False, False, False, LightFlash.Off)
                SetPLProCarLights(5, False, False, False, LightFlash.Off)
                SetPLProCarLights(6, False, False, False, LightFlash.Off)
        End Select

    End Sub
End Class
