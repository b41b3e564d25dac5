Imports System.IO.Ports

''' <summary>
''' Wraps one serial link to a Scorpius module that listens either for throttles or for locators.
''' Events are raised on the worker thread, so UI handlers must marshal back to the UI thread.
''' </summary>
Public Class ScorpiusIF
    Enum ListenerTypes
        Throttle
        Locator
    End Enum

    Private SerialPort As New System.IO.Ports.SerialPort
    Private ListenerType As ListenerTypes

    Public Event LocatorDataReceived(ByVal CarID As Integer, ByVal SensorID As Integer)
    Public Event ThrottleDataReceived(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal ThrottleValue As Byte, ByVal BrakeValue As Byte, ByVal BrakeReal As Boolean, ByVal SwitchValue As Boolean)
    Public Event ThrottleConnectedChanged(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal Connected As Boolean)

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return SerialPort.IsOpen()
        End Get
    End Property

    Private WorkerThread As System.Threading.Thread

    ''' <summary>
    ''' Configures and opens the port, resets the module, sends the listener filter and starts the
    ''' worker. Returns False after showing a message if the port cannot be opened.
    ''' </summary>
    Public Function Open(ByVal portName As String, ByVal channel As Integer, ByVal listener As ListenerTypes) As Boolean
        ' This holds 11 bytes, but at most 8 are sent.
        Dim outData(10) As Byte 'channel/x/control
        Dim x As Integer

        ListenerType = listener

        Try
            SerialPort.PortName = portName
            ' These line settings must match the module, or no frame will parse.
            SerialPort.BaudRate = 512000
            SerialPort.DataBits = 8
            SerialPort.StopBits = StopBits.Two
            SerialPort.Parity = Parity.None
            SerialPort.Handshake = Handshake.None
            SerialPort.ReadTimeout = 50
            SerialPort.WriteTimeout = 50

            SerialPort.Open()
        Catch ex As Exception
            MsgBox("There was a problem connecting to the Scorpius serial port " & portName & ": " & ex.Message)
            Return False
        End Try

        'send reset command (this clears the add/remove queue)
        If IsOpen Then

            'reset the Scorpius module
            outData(0) = 90 'ASCII "Z"
            ' The reset goes out on its own, and its reply is discarded, so the reply is never
            ' read as throttle or locator data.
            SerialPort.Write(outData, 0, 1)

            'clean up the returned data from the reset to free up buffer space
            SerialPort.DiscardInBuffer()

            ' Bytes 0 to 7 form one command: E 0, S 0, P with the port ID, then C with the match
            ' criteria.
            outData(0) = 69 'ASCII "E" (expect this many sequence IDs)
            outData(1) = 0
            outData(2) = 83 'ASCII "S" (use these sequence IDs)
            outData(3) = 0

            Select Case ListenerType
                Case ListenerTypes.Locator
                    outData(4) = 80 'ASCII "P" (from this port)
                    outData(5) = 8 'this port ID
                    outData(6) = 67 'ASCII "C" (match this criteria)
                    outData(7) = 55 'from an ident 55 device
                Case ListenerTypes.Throttle
                    outData(4) = 80 'ASCII "P" (from this port)
                    outData(5) = 10 'this port ID
                    outData(6) = 67 'ASCII "C" (match this criteria)
                    ' The ident encodes the channel. For example, channel 2 sends 29.
                    outData(7) = 27 + channel 'from an ident 27 device, on this channel
            End Select


            SerialPort.Write(outData, 0, 8)

            ' The worker starts only after the filter has been written. Its high priority keeps it
            ' reading the fast line promptly.
            WorkerThread = New System.Threading.Thread(AddressOf ScorpiusWorker)
            WorkerThread.Priority = Threading.ThreadPriority.Highest
            WorkerThread.Start()

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Called by the worker after an I/O error. Failures are swallowed, so the worker simply tries
    ''' again on its next pass.
    ''' </summary>
    Private Sub ReOpen()
        If Not IsOpen Then
            'attempt to reopen the port    
            Try
                SerialPort.Open()
                ' This pairs with the ReRegisterForFinalize call in Close, which runs before the
                ' port is closed.
                If IsOpen Then System.GC.SuppressFinalize(SerialPort.BaseStream)
            Catch ex1 As System.IO.IOException
            Catch ex2 As UnauthorizedAccessException
                'do nothing - form knows not connected
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Interrupt only takes effect once the worker blocks or sleeps, so it is repeated every 2 ms
    ''' until the thread has ended. Errors while closing are ignored.
    ''' </summary>
    Public Sub Close()
        'send kill signal to worker thread
        While Not (WorkerThread Is Nothing) AndAlso WorkerThread.IsAlive
            WorkerThread.Interrupt()
            System.Threading.Thread.Sleep(2)
        End While

        Try
            If IsOpen Then
                GC.ReRegisterForFinalize(SerialPort.BaseStream)
                SerialPort.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loops until interrupted, parsing frames, tracking which throttles are connected, and raising
    ''' events.
    ''' </summary>
    Private Sub ScorpiusWorker()

        Dim inData As Byte '1 byte

        Dim inBuffer(10) As Byte

        'common
        Dim MID As Integer

        'throttle
        Dim throttleValue(6) As Integer
        Dim brakeRaw(6) As Integer
        Dim switchValue(6) As Integer
        Dim CombinedCCS(6) As Integer
        Dim brakeValue(6) As Integer
        Dim brakeRealFlag As Boolean
        Dim ccsData(6) As Boolean
        Dim switchState(6) As Boolean
        Dim lastTransmit(6) As Date

        'locator
        Dim SerialNumber As Integer
        Dim CID As Integer
        Dim ii As Integer
        Dim jj As Integer
        ' Indexed by car 0 to 6 and sensor 0 to 32. Starting every entry at Now suppresses any
        ' locator hit within 100 ms of the worker starting.
        Dim lastPacket(6, 32) As Date

        'STEP 1 - initialise local variables
        For ii = 1 To 6
            ccsData(ii) = False
            For jj = 0 To 32
                lastPacket(ii, jj) = DateAndTime.Now
            Next
        Next

        'STEP 2 - set up the timer resolution (initial estimate suggests 1 + 0 = 1ms)
        MultiMediaTimer.timeBeginPeriod(1)

        Try
            Do
                'determine if device is putting data on line
                Try
                    Select Case ListenerType
                        Case ListenerTypes.Throttle
                            'throttle code
                            While SerialPort.BytesToRead >= 10
                                inData = SerialPort.ReadByte()     'valid throttle data start
                                If inData = 83 Then 'ASCII "S"
                                    inData = SerialPort.ReadByte()
                                    If inData = 84 Then 'ASCII "T"

                                        'get remaining 8 bytes (no MID supplied out)
                                        Dim x As Integer = SerialPort.Read(inBuffer, 0, 8)

                                        If x = 8 Then

                                            brakeRealFlag = True

                                            'TWO BYTE-ONE WORD MESSAGE ID
                                            MID = inBuffer(1) * 100 + inBuffer(0)

                                            If MID >= 1 And MID <= 6 Then

                                                If Not ccsData(MID) Then
                                                    ccsData(MID) = True
                                                    RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Scorpius, MID, True)
                                                End If

                                                lastTransmit(MID) = Now 'last transmission time

                                                throttleValue(MID) = inBuffer(2)
                                                brakeRaw(MID) = inBuffer(3)
                                                switchValue(MID) = inBuffer(4)

                                                ' Scales 0 to 255 down to 0 to 63. For example, 255
                                                ' gives 63 and 128 gives 32. Bit 6 carries the
                                                ' switch, and bit 7 is set when inBuffer(6) is 1.
                                                CombinedCCS(MID) = CByte(throttleValue(MID) / 255 * 63)

                                                If switchValue(MID) = 1 Then CombinedCCS(MID) = BitHandling.BitSet(CombinedCCS(MID), 6, True)
                                                If inBuffer(6) = 1 Then CombinedCCS(MID) = BitHandling.BitSet(CombinedCCS(MID), 7, True)

                                                ' The brake value is inverted, so raw 255 gives 0
                                                ' and raw 0 gives 63. In any other case the car's
                                                ' last brake value is sent again.
                                                If CombinedCCS(MID) = 0 And inBuffer(6) <> 1 Then
                                                    brakeValue(MID) = 63 - CByte(brakeRaw(MID) / 255 * 63) 'if throttle set to zero, send brake command in CCS units
                                                End If

                                                ' A value of 2 in inBuffer(6) toggles the switch
                                                ' state, but only while CombinedCCS is below 2 or
                                                ' above 8.
                                                If inBuffer(6) = 2 And (CombinedCCS(MID) < 2 Or CombinedCCS(MID) > 8) Then switchState(MID) = Not switchState(MID)

                                                RaiseEvent ThrottleDataReceived(Throttle.ThrottleTypes.Scorpius, MID, CByte(CombinedCCS(MID)), CByte(brakeValue(MID)), True, switchState(MID))

                                                'note Scorpius throttle uses 63 as the MAX, rather than 64

                                            End If

                                        End If
                                    End If
                                End If
                            End While
                            '
                        Case ListenerTypes.Locator
                            'locator code
                            While SerialPort.BytesToRead > 8
                                ' A locator frame is "L" plus 7 bytes, and any other byte is
                                ' skipped to resync.
                                inData = SerialPort.ReadByte()     'valid locator data start
                                If Chr(inData) = "L" Then

                                    'get remaining 7 bytes
                                    SerialPort.Read(inBuffer, 0, 7)

                                    SerialNumber = inBuffer(0)
                                    CID = inBuffer(1)
                                    ' Car IDs above 6 or sensor IDs above 32 are ignored.
                                    If CID <= lastPacket.GetUpperBound(0) AndAlso SerialNumber <= lastPacket.GetUpperBound(1) Then
                                        ' Repeat hits of the same car on the same sensor within
                                        ' 100 ms are suppressed. Because the timestamp is
                                        ' refreshed on every packet, a steady stream repeats only
                                        ' after a gap of more than 100 ms.
                                        If (DateAndTime.Now - lastPacket(CID, SerialNumber)).TotalMilliseconds > 100 Then
                                            RaiseEvent LocatorDataReceived(CID, SerialNumber)
                                            frmSyslog.AddText(frmSyslog.EventTypes.Locator, "Car ID #" & CID & " at locator ID #" & SerialNumber)
                                        End If
                                        lastPacket(CID, SerialNumber) = DateAndTime.Now
                                    End If
                                End If
                            End While
                        Case Else
                            Debug.Assert(False)
                    End Select
                Catch ex1 As System.IO.IOException
                    ' After an I/O error the port is reopened and the loop carries on.
                    ReOpen()
                Catch ex2 As UnauthorizedAccessException
                    ReOpen()
                End Try

                'ccs disappears once the wireless timeout (in minutes) has passed since the last data sent by car
                For ii = 1 To 6
                    ' WirelessTimeout is in minutes. For example, 2 gives 120000 ms. The flag is
                    ' cleared so the disconnect is raised only once and a later frame raises the
                    ' connect again.
                    If ccsData(ii) And DateAndTime.Now.Subtract(lastTransmit(ii)).TotalMilliseconds > Globals.MySettings.WirelessTimeout * 60000 Then
                        RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Scorpius, ii, False)
                        ccsData(ii) = False
                    End If
                Next

                ' This sleep is where Close's Interrupt ends the loop.
                System.Threading.Thread.Sleep(5)
            Loop
        Catch ex As Threading.ThreadInterruptedException
            'normal exit code
        End Try

        'STEP 17 - kill worker threads and heaps on exit 
        MultiMediaTimer.timeEndPeriod(1)

        'set UI state
        Globals.All_Off = True

    End Sub

End Class
