' Drives a serial throttle unit at 512,000 baud, decodes its packets for up to six cars and
' reports them through events. Open configures and resets the device, then starts a high-priority
' worker thread. That thread is the only reader of the shared SerialPort. It scans for "ST"
' packets, converts the raw throttle, brake and switch bytes into 6-bit values with flag bits, and
' raises connect and disconnect events from per-car timestamps. Both events are raised on the
' worker thread, not the UI thread. Close must follow a successful Open to stop the thread and
' release the port. VerticalProgressBar is a separate ProgressBar that sets a native style bit.
Imports System.Threading
Imports System.IO.Ports

Public Class ScorpiusThrottleIF

    '	ScorpiusThrottleIF.vb
    '	Uses the Scorpius throttle's unique 512,000 baud serial protocol to send 
    '   throttle values to VALRELIO.

    Private WorkerThread As Thread
    Private SerialPort As New SerialPort

    Public Event ThrottleDataReceived(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal ThrottleValue As Byte, ByVal BrakeValue As Byte, ByVal BrakeReal As Boolean, ByVal SwitchValue As Boolean)
    Public Event ThrottleConnectedChanged(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal Connected As Boolean)

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return SerialPort.IsOpen
        End Get
    End Property

    Public Function Open(ByVal portName As String, ByVal channel As Integer) As Boolean
        ' Eleven bytes are allocated, but at most the first eight are ever written.
        Dim Buffer(10) As Byte

        Try
            SerialPort.PortName = portName
            SerialPort.BaudRate = 512000
            SerialPort.DataBits = 8
            SerialPort.StopBits = StopBits.Two
            SerialPort.Parity = Parity.None
            SerialPort.Handshake = Handshake.None
            ' The 50 ms timeouts keep a stalled device from blocking the worker for long before
            ' ReOpen is tried.
            SerialPort.ReadTimeout = 50
            SerialPort.WriteTimeout = 50

            SerialPort.Open()
        Catch ex As Exception
            MsgBox("There was a problem connecting to the Scorpius serial port " + portName + ": " + ex.Message)
            ' On failure no worker thread is started, so Close later skips its interrupt loop.
            Return False
        End Try

        If IsOpen Then
            'Reset scorpius
            Buffer(0) = AscW("Z")
            SerialPort.Write(Buffer, 0, 1)
            ' Discarding input right after the reset keeps bytes buffered from before the reset
            ' from being parsed as packets.
            SerialPort.DiscardInBuffer()

            'Put Scorpius in binary positioning mode
            Buffer(0) = AscW("E")
            Buffer(1) = &H0
            Buffer(2) = AscW("S")
            Buffer(3) = &H0
            Buffer(4) = AscW("P")
            Buffer(5) = &HA
            Buffer(6) = AscW("C")
            ' The channel byte is 27 plus the channel, so channel 1 sends 28. This line is outside
            ' the Try, so a channel that puts the sum outside 0 to 255 makes CByte throw out of
            ' Open.
            Buffer(7) = CByte(27 + channel)
            SerialPort.Write(Buffer, 0, 8)

            WorkerThread = New Thread(AddressOf ScorpiusWorker)
            WorkerThread.Priority = ThreadPriority.Highest
            WorkerThread.Start()

            Return True
        Else
            Return False
        End If
    End Function

    Private Sub ReOpen()

        If Not IsOpen Then
            Try
                SerialPort.Open()
                ' Suppressing the base stream's finalizer is undone by ReRegisterForFinalize in
                ' Close just before the port closes.
                If IsOpen Then GC.SuppressFinalize(SerialPort.BaseStream)
            Catch ex As IO.IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End If

    End Sub

    Public Sub Close()

        ' Interrupt only takes effect once the worker blocks or sleeps, so it is re-sent every 2
        ' ms until the thread has exited.
        While Not WorkerThread Is Nothing AndAlso WorkerThread.IsAlive
            WorkerThread.Interrupt()
            Thread.Sleep(2)
        End While

        Try
            If IsOpen Then
                GC.ReRegisterForFinalize(SerialPort.BaseStream)
                SerialPort.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ScorpiusWorker()

        Dim Buffer(10) As Byte
        Dim CB As Byte
        Dim CmdLen As Integer

        ' The arrays have seven slots so CarID 1 to 6 can index them directly; slot 0 is unused.
        Dim RawThrottle(6) As Integer
        Dim Brake(6) As Integer
        Dim SwitchType(6) As Integer
        Dim ConnectedAlertCID(6) As Boolean
        Dim LastPacket(6) As DateTime
        Dim X As Integer
        Dim CarID As Integer
        Dim NewSwitchValue As Boolean
        Dim NewThrottleValue(6) As Integer
        Dim NewBrakeValue(6) As Integer

        ' Scorpius allows up to 6 cars to be plugged into the throttle simultaneously
        ' Initialize an array to keep track of which cars are connected.
        For X = 1 To 6
            ConnectedAlertCID(X) = False
        Next

        ' This call is paired with timeEndPeriod(1) after the loop, which runs only once the
        ' interrupt has ended the thread.
        MultiMediaTimer.timeBeginPeriod(1)

        Try
            Do
                ' Try to check for serial errors; if error; reopen serial port
                Try
                    ' Process the new requests
                    Do While (SerialPort.BytesToRead >= 10)

                        CB = SerialPort.ReadByte()
                        If CB = Asc("S") Then
                            CB = SerialPort.ReadByte()
                            If CB = Asc("T") Then

                                CmdLen = SerialPort.Read(Buffer, 0, 8)
                                If CmdLen = 8 Then

                                    NewSwitchValue = True
                                    ' The ID is low byte plus 100 times the high byte, so bytes
                                    ' 3,0 give car 3. Any ID outside 1 to 6 is dropped without an
                                    ' event.
                                    CarID = (Buffer(1) * 100) + Buffer(0) ' CarID is first two bytes
                                    If (CarID >= 1) And (CarID <= 6) Then

                                        If Not ConnectedAlertCID(CarID) Then
                                            ConnectedAlertCID(CarID) = True
                                            RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Scorpius, CarID, True)
                                        End If
                                        LastPacket(CarID) = Now

                                        RawThrottle(CarID) = CInt(Buffer(2))        ' Raw throttle value (0 -255)
                                        Brake(CarID) = CInt(Buffer(3))              ' Raw brake value (0 - 255)
                                        SwitchType(CarID) = CInt(Buffer(4))         ' Toggle value (0 = up; 1 = down)
                                        ' Throttle is scaled from 0-255 to 0-63, so raw 128 gives
                                        ' 31.6, rounded to 32. The switch flags bit 6 and a full
                                        ' brake of 255 flags bit 7, so both together turn 32 into
                                        ' 224.
                                        NewThrottleValue(CarID) = CByte(Math.Round(RawThrottle(CarID) / 255 * 63))
                                        If SwitchType(CarID) = 1 Then NewThrottleValue(CarID) = BitHandling.BitSet(CByte(NewThrottleValue(CarID)), 6, True)
                                        If Brake(CarID) = 255 Then NewThrottleValue(CarID) = BitHandling.BitSet(CByte(NewThrottleValue(CarID)), 7, True)

                                        ' Brake is inverted, so raw 0 becomes 63 and raw 255
                                        ' becomes 0.
                                        NewBrakeValue(CarID) = 63 - CByte(Math.Round((Brake(CarID) / 255 * 63)))
                                        RaiseEvent ThrottleDataReceived(Throttle.ThrottleTypes.Scorpius, CarID, CByte(NewThrottleValue(CarID)), CByte(NewBrakeValue(CarID)), True, False)

                                    End If
                                End If
                            End If
                        End If
                    Loop

                Catch ex As IO.IOException
                    ' ReOpen swallows its own failures, so a missing port is retried on every pass
                    ' of the loop, roughly every 5 ms.
                    ReOpen()
                Catch ex As UnauthorizedAccessException
                    ReOpen()
                Catch ex As InvalidOperationException
                    ReOpen()
                End Try

                ' check for Throttle Timeout
                For X = 1 To 6
                    If ConnectedAlertCID(X) = True Then
                        ' WirelessTimeout is multiplied by 60000 ms, so a value of 1 means one
                        ' minute of silence. Clearing the flag lets the next packet raise a
                        ' connected event again.
                        If Now.Subtract(LastPacket(X)).TotalMilliseconds > MySettings.WirelessTimeout * 60000 Then
                            RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Scorpius, X, False)
                            ConnectedAlertCID(X) = False
                        End If
                    End If
                Next
                ' This sleep is the usual point where Close's Interrupt arrives as
                ' ThreadInterruptedException.
                Thread.Sleep(5)
            Loop

        Catch ex As Threading.ThreadInterruptedException
        End Try
        MultiMediaTimer.timeEndPeriod(1)

    End Sub

End Class

Public Class VerticalProgressBar
    Inherits ProgressBar

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adds style &H4 to the native progress control, which Windows treats as the
            ' vertical-orientation style.
            cp.Style = cp.Style Or &H4
            Return cp
        End Get
    End Property

End Class
