' Owns one Bluetooth serial-port link to a wireless throttle identified by CarID. The constructor
' starts a high-priority worker thread that does all connection I/O. That thread connects when the
' device is in range, sends commands queued by Rename, Recalibrate, Buzz and SetTimeout, then
' polls for readings or receives streamed ones, decodes them and raises ThrottleDataReceived. A
' one-second timer on another thread counts missed replies and asks the worker to disconnect
' through an Interlocked flag. Dispose interrupts the worker until it exits, then closes the link.
Imports System.Net.Sockets
Imports System.IO
Imports InTheHand.Net
Imports InTheHand.Net.Sockets
Imports InTheHand.Net.Bluetooth
Imports System.Threading
Imports System.Timers

Public Class BluetoothThrottle
    Implements IDisposable

    Private CarID As Integer
    Private Radio As BluetoothRadio
    Private Client As BluetoothClient
    Private ClientAddress As BluetoothAddress
    Private WorkerThread As Thread
    ''' <summary>
    ''' Only a command code is queued, and its arguments are kept in fields, so the worker sends
    ''' whatever values those fields hold at send time.
    ''' </summary>
    Private WorkerMessageQueue As ProducerConsumer
    Private Disposed As Boolean = False
    Private BluetoothName As String
    ''' <summary>
    ''' Seconds, always 2 to 60 because SetTimeout drops any other value.
    ''' </summary>
    Private IdleTimeout As Byte
    Private BuzzCount As Integer
    Private BuzzDuration As Integer
    Private BuzzPause As Integer
    ''' <summary>
    ''' Armed after each poll, or while streaming, and fires Client_Timeout when no byte 255 arrives
    ''' within 1 s.
    ''' </summary>
    Private ReadTimeoutTimer As System.Timers.Timer
    ''' <summary>
    ''' Consecutive timeouts. It is reset by each received 255 and on connect.
    ''' </summary>
    Private ReadTimeoutCount As Integer
    ''' <summary>
    ''' Set to 1 by the timer thread and read and cleared by the worker, so the actual disconnect
    ''' happens on the worker thread.
    ''' </summary>
    Private TimeoutDisconnect As Integer
    ''' <summary>
    ''' True when the device sends readings unasked. In this mode each packet carries an extra
    ''' checksum byte.
    ''' </summary>
    Private StreamMode As Boolean
    ''' <summary>
    ''' Holds bytes read but not yet parsed across loop passes, so a packet split between reads is
    ''' finished on a later pass.
    ''' </summary>
    Private ReadBuffer As Queue(Of Byte)

    Public Sub New(ByVal btradio As BluetoothRadio, ByVal address As BluetoothAddress, ByVal id As Integer)
        CarID = id
        Radio = btradio
        ClientAddress = address

        ReadTimeoutTimer = New System.Timers.Timer
        ReadBuffer = New Queue(Of Byte)
        ' Elapsed is raised on a thread-pool thread, not on the worker.
        AddHandler ReadTimeoutTimer.Elapsed, AddressOf Client_Timeout
        WorkerMessageQueue = New ProducerConsumer()
        ' Start the worker thread
        WorkerThread = New System.Threading.Thread(AddressOf BluetoothWorker)
        WorkerThread.Priority = ThreadPriority.Highest
        WorkerThread.Start()
    End Sub

    Private Sub BluetoothWorker()
        Dim shift As Boolean
        Dim value As Byte
        Dim sw As Boolean
        Dim flag As Boolean
        Dim CmdBuf(10) As Byte
        Dim msgid As WorkerMessageCodes
        Dim tmpbyte As Byte
        Dim throttleval As Byte

        ' A zero date makes the first reconnect check pass at once.
        Dim LastReconnect As Date = New Date(0)
        ' Asks for 1 ms system timer resolution so the 5 ms poll spacing and Sleep(2) hold.
        ' timeEndPeriod after the loop undoes it.
        MultiMediaTimer.timeBeginPeriod(1)
        Dim lastsend As Long = MultiMediaTimer.timeGetTime()
        Try
            If InRange() = True Then Client_Connect()
            While True
                ' Reading and clearing in one step makes each timeout request cause exactly one
                ' disconnect.
                If Interlocked.Exchange(TimeoutDisconnect, 0) = 1 Then Client_Disconnect()
                If Not Client Is Nothing AndAlso Client.Connected = True Then
                    ' Check for messages from the main thread
                    If WorkerMessageQueue.Count > 0 Then
                        ' At most one queued command is sent per pass. Every command begins with
                        ' 255 followed by a command byte.
                        msgid = CType(WorkerMessageQueue.Consume, WorkerMessageCodes)
                        Try
                            Select Case msgid
                                Case WorkerMessageCodes.RecalibrateWorkerCode
                                    Client.GetStream().WriteByte(255)
                                    Client.GetStream().WriteByte(6)
                                Case WorkerMessageCodes.RenameWorkerCode
                                    Client.GetStream().WriteByte(255)
                                    Client.GetStream().WriteByte(3)
                                    ' Sent one byte per character and zero-terminated. Characters
                                    ' above code 255 make Convert.ToByte throw OverflowException,
                                    ' which ends the command at that character.
                                    For cnt As Integer = 0 To BluetoothName.Length - 1
                                        Client.GetStream().WriteByte(Convert.ToByte(BluetoothName.Chars(cnt)))
                                    Next
                                    Client.GetStream().WriteByte(0)
                                Case WorkerMessageCodes.SetTimeoutCode
                                    Client.GetStream().WriteByte(255)
                                    Client.GetStream().WriteByte(7)
                                    Client.GetStream().WriteByte(IdleTimeout)
                                Case WorkerMessageCodes.StartBuzzer
                                    Client.GetStream().WriteByte(255)
                                    Client.GetStream().WriteByte(2)
                                    ' CByte throws OverflowException for values outside 0 to 255.
                                    ' The bytes already written stay sent, and the rest of the
                                    ' command is dropped.
                                    Client.GetStream().WriteByte(CByte(BuzzCount))
                                    Client.GetStream().WriteByte(CByte(BuzzDuration))
                                    Client.GetStream().WriteByte(CByte(BuzzPause))
                            End Select
                        Catch ex As System.IO.IOException
                            'connection fault, ignore and let client get resyncd as usual
                        Catch ex As System.OverflowException
                            'value does not fit in a byte, command dropped
                        End Try
                    End If

                    'has anything been read?
                    If StreamMode = False Then
                        'not streaming
                        If ReadTimeoutTimer.Enabled = False And (MultiMediaTimer.timeGetTime() - lastsend >= 5) Then
                            'yes, request a read
                            CmdBuf(0) = 255
                            CmdBuf(1) = 0
                            lastsend = MultiMediaTimer.timeGetTime()
                            Try
                                Client.GetStream().Write(CmdBuf, 0, 2)
                            Catch ex As System.IO.IOException
                                'connection fault, ignore and let client get resyncd as usual
                            End Try
                            'start read timeout timer
                            ReadTimeoutTimer.Interval = 1000
                            ReadTimeoutTimer.Start()
                        End If
                    Else
                        'yes, reset timeout timer
                        If ReadTimeoutTimer.Enabled = False Then
                            ReadTimeoutTimer.Interval = 1000
                            ReadTimeoutTimer.Start()
                        End If
                    End If
                    ' Drains whatever has arrived without blocking.
                    While Client.GetStream().DataAvailable
                        ReadBuffer.Enqueue(CByte(Client.GetStream().ReadByte()))
                    End While
                    flag = False
                    ' A streamed packet is 255, throttle, buttons, checksum (4 bytes); a polled
                    ' reply is 255, throttle, buttons (3). Any byte other than 255 at the head is
                    ' dropped one at a time until the stream lines up again.
                    While (StreamMode = True And ReadBuffer.Count >= 4) Or _
                          (StreamMode = False And ReadBuffer.Count >= 3)
                        tmpbyte = ReadBuffer.Dequeue
                        If (tmpbyte = 255) Then
                            If ReadTimeoutTimer.Enabled Then ReadTimeoutTimer.Stop()
                            ReadTimeoutCount = 0
                            If (StreamMode) Then
                                ' The bytes are peeked, not dequeued, so on a checksum failure
                                ' only the 255 is consumed and the next pass searches these bytes
                                ' for a new start.
                                CmdBuf(0) = ReadBuffer.ElementAtOrDefault(0)
                                CmdBuf(1) = ReadBuffer.ElementAtOrDefault(1)
                                CmdBuf(2) = ReadBuffer.ElementAtOrDefault(2)
                                If (CheckSum(CmdBuf, 2) = CmdBuf(2)) Then
                                    ReadBuffer.Dequeue()
                                    ReadBuffer.Dequeue()
                                    ReadBuffer.Dequeue()
                                    throttleval = CmdBuf(0)
                                    ' Clears bits 6 and 7, leaving 0 to 63. Example: buttons byte
                                    ' &HC5 gives value 5, shift False (bit 6 set) and sw True (bit
                                    ' 7 set).
                                    value = CmdBuf(1) And &HFFFFFFFFFFFFFFBFUL And &HFFFFFFFFFFFFFF7FUL 'mask off the shift and switch bits
                                    ' Bit 6 is inverted: shift is True when that bit is clear.
                                    shift = Not IsBitSet(CmdBuf(1), 6)
                                    sw = IsBitSet(CmdBuf(1), 7)
                                    flag = True
                                Else
                                    frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, String.Format("checksum error on ID#{0}, buf = {1:x} {2:x} {3:x} {4:x}/{5:x}", CarID, tmpbyte, CmdBuf(0), CmdBuf(1), CmdBuf(2), CheckSum(CmdBuf, 2)))
                                End If
                            Else
                                CmdBuf(0) = ReadBuffer.Dequeue
                                CmdBuf(1) = ReadBuffer.Dequeue
                                throttleval = CmdBuf(0)
                                value = CmdBuf(1) And &HFFFFFFFFFFFFFFBFUL And &HFFFFFFFFFFFFFF7FUL 'mask off the shift and switch bits
                                shift = Not IsBitSet(CmdBuf(1), 6)
                                sw = IsBitSet(CmdBuf(1), 7)
                                flag = True
                            End If

                        End If

                    End While
                    ' Reports only the last complete packet of this pass, since earlier ones in
                    ' the same pass are overwritten.
                    If flag = True Then
                        RaiseEvent ThrottleDataReceived(Throttle.ThrottleTypes.Bluetooth, CarID, throttleval, value, shift, sw)
                    End If
                Else
                    ' While disconnected, a reconnect is tried at most every 15 s. If reconnect is
                    ' turned off, the loop exits and the worker ends with ThrottleConnectionEnded.
                    If Globals.MySettings.WirelessReconnect Then
                        Dim Lapsed As TimeSpan = Now().Subtract(LastReconnect)
                        If Lapsed.TotalSeconds > 15 Then
                            If InRange() = True Then Client_Connect()
                            ' Updated even when the device is not in range, so range checks are
                            ' also spaced 15 s apart.
                            LastReconnect = Now()
                        End If
                    Else
                        frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " auto reconnect disabled, resetting throttle")
                        Exit While
                    End If
                End If ' ClientConnected = True
                System.Threading.Thread.Sleep(2)
            End While
        Catch ex As System.Threading.ThreadInterruptedException
            ' Swallowing a thread interruption will terminate the loop
        End Try
        MultiMediaTimer.timeEndPeriod(1)
        RaiseEvent ThrottleConnectionEnded(Throttle.ThrottleTypes.Bluetooth, CarID)
    End Sub

    ''' <summary>
    ''' Called only on the worker thread. It resets the timeout state, replaces any old client,
    ''' requests pairing with a fixed PIN when the device is not authenticated, then connects and
    ''' probes for streaming mode.
    ''' </summary>
    Private Sub Client_Connect()
        Dim CmdBuf(10) As Byte
        ReadTimeoutTimer.Stop()
        ReadTimeoutCount = 0

        StreamMode = False

        Client_Disconnect()

        Client = Radio.StackFactory.CreateBluetoothClient()

        Dim info As New InTheHand.Net.Sockets.BluetoothDeviceInfo(ClientAddress)

        If info.Authenticated = False Then
            BluetoothSecurity.PairRequest(ClientAddress, "0000")
        End If

        Try
            ' On failure Client is left Nothing, so the worker's next pass takes the reconnect
            ' branch.
            Client.Connect(ClientAddress, BluetoothService.SerialPort)
            frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " connect success")
        Catch ex As Exception
            frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " connect failed")
            Client_Disconnect()
            Exit Sub
        End Try

        ' The 200 ms limits keep a stalled link from blocking the worker for long.
        Client.GetStream().ReadTimeout = 200
        Client.GetStream().WriteTimeout = 200
        Dim cnt As Integer = 0
        ' Sends the command 255, 8, 10 up to six times, waiting 200 ms after each. More than 3
        ' pending bytes means the device has started streaming; otherwise polled mode stays in
        ' effect.
        Do
            cnt += 1
            Try
                Client.GetStream().WriteByte(255)
                Client.GetStream().WriteByte(8)
                Client.GetStream().WriteByte(10)
            Catch ex As Exception
                'ignore write errors here
            End Try
            ' wait for some data to come in ..
            Thread.Sleep(200)

            If Client.Available > 3 Then
                StreamMode = True
                frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " streaming started")
            End If
        Loop Until StreamMode = True Or cnt > 5

        ' Only queues the command, which the worker sends on a later pass. A settings value
        ' outside 2 to 60 sends nothing.
        SetTimeout(Globals.MySettings.WirelessTimeout)
        RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Bluetooth, CarID, True)
    End Sub

    ''' <summary>
    ''' Runs on the timer's thread and stops the timer so the worker re-arms it. Each firing reports
    ''' an all-zero reading so a silent throttle reads as idle. The tenth firing in a row (count
    ''' already 9) reports the link as down and flags the worker to disconnect.
    ''' </summary>
    Private Sub Client_Timeout()
        ReadTimeoutTimer.Stop()
        frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " client timeout count = " & ReadTimeoutCount)

        RaiseEvent ThrottleDataReceived(Throttle.ThrottleTypes.Bluetooth, CarID, 0, 0, False, False)
        If ReadTimeoutCount >= 9 Then
            'close connection
            RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Bluetooth, CarID, False)
            Interlocked.Exchange(TimeoutDisconnect, 1)
        Else
            ReadTimeoutCount += 1
        End If
    End Sub

    Private Sub Client_Disconnect()
        ' Does nothing when Client is already Nothing, so it can be called repeatedly.
        If Not Client Is Nothing Then
            frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " disconnecting")
            If Client.Connected Then Client.Close()
            Client.Dispose()
            Client = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Treats a successful serial-port service lookup as in range and any exception as out of
    ''' range. The returned records are not used.
    ''' </summary>
    Private Function InRange() As Boolean
        Dim info As New InTheHand.Net.Sockets.BluetoothDeviceInfo(ClientAddress)

        Try
            Dim srs() As ServiceRecord = info.GetServiceRecords(BluetoothService.SerialPort)
            Return True
        Catch ex As Exception
            frmSyslog.AddText(frmSyslog.EventTypes.Bluetooth, "ID#" & CarID & " not in range")
            Return False
        End Try
    End Function

    Public Sub Rename(ByVal name As String)
        ' The name is stored before the code is queued, so if Rename is called twice before
        ' sending, both commands send the latest name.
        BluetoothName = name
        WorkerMessageQueue.Produce(WorkerMessageCodes.RenameWorkerCode)
    End Sub

    Public Sub Recalibrate()
        WorkerMessageQueue.Produce(WorkerMessageCodes.RecalibrateWorkerCode)
    End Sub

    Public Sub Buzz(ByVal count As Integer, ByVal duration As Integer, ByVal pause As Integer)
        BuzzCount = count
        BuzzDuration = duration
        BuzzPause = pause
        WorkerMessageQueue.Produce(WorkerMessageCodes.StartBuzzer)
    End Sub

    Public Sub SetTimeout(ByVal t As Integer)
        ' Any value outside 2 to 60 is ignored without queuing anything; for example, 90 changes
        ' nothing.
        If t >= 2 And t <= 60 Then
            IdleTimeout = CByte(t)
            WorkerMessageQueue.Produce(WorkerMessageCodes.SetTimeoutCode)
        End If
    End Sub

    ''' <summary>
    ''' The worker passes its decoded value as BrakeValue and its shift flag as BrakeReal.
    ''' </summary>
    Public Event ThrottleDataReceived(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal ThrottleValue As Byte, ByVal BrakeValue As Byte, ByVal BrakeReal As Boolean, ByVal SwitchValue As Boolean)
    Public Event ThrottleConnectedChanged(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal Connected As Boolean)
    Public Event ThrottleConnectionEnded(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer)

    ''' <summary>
    ''' Internal queue codes only. The bytes sent to the device are set in the worker's Select Case.
    ''' </summary>
    Public Enum WorkerMessageCodes
        RecalibrateWorkerCode = 0
        RenameWorkerCode = 1
        SetTimeoutCode = 2
        StartBuzzer = 3
    End Enum

    Private Sub Dispose(ByVal Disposing As Boolean)
        If Not Me.Disposed Then
            If Disposing Then
                ' Kill the worker thread (Not very pretty, but works)
                Do While Not Me.WorkerThread Is Nothing AndAlso Me.WorkerThread.IsAlive
                    Me.WorkerThread.Interrupt()
                    System.Threading.Thread.Sleep(2)
                Loop
                ReadTimeoutTimer.Stop()
                ReadTimeoutTimer.Dispose()
                RaiseEvent ThrottleConnectedChanged(Throttle.ThrottleTypes.Bluetooth, CarID, False)
                Client_Disconnect()
            End If
            Me.WorkerMessageQueue = Nothing
            Me.WorkerThread = Nothing
        End If
        ' Marks the object disposed, so a second call skips all cleanup.
        Me.Disposed = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

End Class
