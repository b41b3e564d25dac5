' Polls a Bluetooth throttle from one worker thread about every 30 ms and raises events with its
' throttle, brake and switch readings and with connection changes. Public methods queue codes on
' WorkerMessageQueue, and the worker takes at most one per cycle and writes its command before
' that cycle's poll, so every stream write comes from the worker. Connecting runs asynchronously:
' the worker starts it, and Connect_Callback sets stream timeouts, reports the connection and
' queues the stored idle timeout.
Imports System.Threading
Imports InTheHand.Net.Sockets
Imports System.Net.Sockets
Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

Partial Public Class WirelessThrottle
    Implements IDisposable

    ''' <summary>
    ''' Passed unchanged in every event so listeners can tell throttles apart.
    ''' </summary>
    Private CarID As Integer
    Private Client As BluetoothClient
    Private EndPoint As BluetoothEndPoint
    ''' <summary>
    ''' Set together with Client in Client_Connect, so it is never Nothing while Client is not.
    ''' </summary>
    Private ClientConnecting As IAsyncResult
    Private WorkerThread As Thread
    Private WorkerMessageQueue As ProducerConsumer
    Private Disposed As Boolean
    Private BluetoothName As String
    ''' <summary>
    ''' Stays within 2 to 60, because SetTimeout rejects other values.
    ''' </summary>
    Private IdleTimeout As Byte

    Public Enum WorkerMessageCodes
        EndWorkerCode = -1
        RecalibrateWorkerCode = 0
        RenameWorkerCode
        SetTimeoutCode
    End Enum

    Public Shadows Event WirelessThrottleDataReceived(ByVal CarID As Integer, ByVal ThrottleValue As Byte, ByVal BrakeValue As Byte, ByVal SwitchValue As Boolean)
    Public Shadows Event WirelessThrottleConnectedChanged(ByVal CarID As Integer, ByVal Connected As Boolean)

    'timeBeginPeriod,which is a Win API implemented in WinMM.dll(Windows multimedia library)
    'allows us to check timer resolution on MS Windows. This function gets the minimum timer
    'resolution in Milliseconds. After getting timer resolution using timeBeginPeriod function
    'we can request for the time in milliseconds from our application using timeGetTime function.
    Public Declare Function timeGetTime Lib "winmm.dll" () As Integer
    Public Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Int32) As Int32
    Public Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Int32) As Int32

    Private Sub WirelessWorker()
        Dim Recalibrate As Boolean = False
        Dim PrevTime As Int64
        Dim CurrTime As Int64
        timeBeginPeriod(1)

        ' A cycle handles at most one queued code, then does one poll, then sleeps out the
        ' remainder of 30 ms.
        Do
            If WorkerMessageQueue.Count > 0 Then
                Select Case CType(WorkerMessageQueue.Consume(), WorkerMessageCodes)
                    Case WorkerMessageCodes.EndWorkerCode
                        ' Ends the loop after this cycle's poll; the shutdown steps below the loop
                        ' then run.
                        Recalibrate = True
                    Case WorkerMessageCodes.RecalibrateWorkerCode
                        If Client IsNot Nothing AndAlso Client.Connected Then
                            Client.GetStream.WriteByte(255)
                            Client.GetStream.WriteByte(6)
                        End If
                    Case WorkerMessageCodes.RenameWorkerCode
                        If Client IsNot Nothing AndAlso Client.Connected Then
                            Client.GetStream.WriteByte(255)
                            Client.GetStream.WriteByte(3)
                            ' Characters above code 255 don't fit in a byte and are sent as 63; a
                            ' 0 byte ends the name, so "Car1" goes out as 255, 3, the four
                            ' character bytes, then 0.
                            For i = 0 To BluetoothName.Length - 1
                                Client.GetStream.WriteByte(If(AscW(BluetoothName(i)) > 255, CByte(63), Convert.ToByte(BluetoothName(i))))
                            Next
                            Client.GetStream.WriteByte(0)
                        End If
                    Case WorkerMessageCodes.SetTimeoutCode
                        If Client IsNot Nothing AndAlso Client.Connected Then
                            Client.GetStream.WriteByte(255)
                            Client.GetStream.WriteByte(7)
                            Client.GetStream.WriteByte(IdleTimeout)
                        End If
                End Select
            End If

            PrevTime = timeGetTime

            If Client IsNot Nothing AndAlso Client.Connected Then
                Try
                    Client.GetStream.Flush()
                    Client.GetStream.WriteByte(255)
                    Client.GetStream.WriteByte(0)

                'Потом подождать ответ с таймаутом
                    ' Uses the 100 ms ReadTimeout set on connect. A timeout throws, and so does
                    ' CByte on the -1 returned at end of stream; both land in the Catch.
                    Dim read As Byte = CByte(Client.GetStream().ReadByte())

                    If read = 255 Then
                        Dim ThrottleValue As Byte = CByte(Client.GetStream().ReadByte())
                        Dim BrakeSwitch As Byte = CByte(Client.GetStream().ReadByte())
                        ' Clears bits 6 and 7, so 200 (128+64+8) gives a brake value of 8, while
                        ' bit 7 becomes the switch value.
                        Dim BrakeValue As Byte = CByte(BrakeSwitch And Not 64UL And Not 128UL)

                        RaiseEvent WirelessThrottleDataReceived(CarID, ThrottleValue, BrakeValue, BitHandling.IsBitSet(BrakeSwitch, 7))
                    End If
                Catch ex As Exception
                    ' A read timeout on a link that is still connected only skips this cycle's
                    ' data; only a dropped link is reported as lost and reconnected.
                    If Client.Connected = False Then
                        Client_Lost()
                        Client_Connect()
                    End If
                End Try
            Else
                ' Called on every cycle without a connection, but it starts a new attempt only
                ' when none is pending.
                Client_Connect()
            End If

            CurrTime = timeGetTime

            ' With timeBeginPeriod(1) in effect, Sleep is accurate to about a millisecond: a cycle
            ' that took 12 ms sleeps 18, and one that took 30 ms or more doesn't sleep.
            If (CurrTime - PrevTime) < 30 Then Thread.Sleep(CInt(30 - (CurrTime - PrevTime)))

        Loop Until Recalibrate = True

        timeEndPeriod(1)

        ' Raises zero readings and a disconnected event so listeners don't keep stale values after
        ' the worker stops.
        Client_Lost()
        If Client IsNot Nothing Then Client.Close()

    End Sub

    Private Sub Client_Connect()
        ' A new attempt is made only once the previous BeginConnect has completed without
        ' connecting, so attempts never overlap; the old client is closed first, ignoring errors.
        If (Client Is Nothing) OrElse ((ClientConnecting.IsCompleted = True) And (Client.Connected = False)) Then
            If Client IsNot Nothing Then
                Try
                    Client.Close()
                    Client.Dispose()
                Catch ex As Exception
                End Try
            End If

            BluetoothSecurity.PairRequest(EndPoint.Address, "0000")
            Client = New BluetoothClient
            ClientConnecting = Client.BeginConnect(EndPoint, AddressOf Connect_Callback, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Runs on the thread that completes the connect, so both events and SetTimeout may be raised
    ''' from there rather than from the worker.
    ''' </summary>
    Private Sub Connect_Callback(ByVal ar As IAsyncResult)
        If ar.IsCompleted = True Then
            If Client.Connected Then
                Client.GetStream.ReadTimeout = 100
                Client.GetStream.WriteTimeout = 100
                RaiseEvent WirelessThrottleConnectedChanged(CarID, True)
                ' Queues the configured timeout again on each connect.
                SetTimeout(Globals.MySettings.WirelessTimeout)
            End If
        End If
    End Sub
    Private Sub Client_Lost()
        RaiseEvent WirelessThrottleDataReceived(CarID, 0, 0, False)
        RaiseEvent WirelessThrottleConnectedChanged(CarID, False)
    End Sub

    Public Sub Rename(ByVal name As String)
        BluetoothName = name

        ' The name is stored even when disconnected, but the rename command is queued only while
        ' connected.
        If Client.Connected Then WorkerMessageQueue.Produce(WorkerMessageCodes.RenameWorkerCode)
    End Sub
    Public Sub Recalibrate()
        If Client.Connected Then WorkerMessageQueue.Produce(WorkerMessageCodes.RecalibrateWorkerCode)
    End Sub
    Public Sub SetTimeout(ByVal t As Integer)
        If (t >= 2) And (t <= 60) Then
            IdleTimeout = CByte(t)

            ' Out-of-range values are ignored entirely and leave the previous timeout in place.
            If Client.Connected Then WorkerMessageQueue.Produce(WorkerMessageCodes.SetTimeoutCode)
        End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
