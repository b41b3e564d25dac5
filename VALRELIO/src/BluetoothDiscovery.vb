' Runs one asynchronous Bluetooth device inquiry at a time through the InTheHand BluetoothClient
' and exposes its progress and results. Start creates a client and begins discovery only when none
' is in progress. The Completed callback later collects the devices, disposes the client, clears
' the state and raises DiscoveryComplete. stateLock guards btClient and discoveryStatus, which the
' caller's thread and the callback's thread both touch. PercentComplete estimates progress from
' the elapsed time against the inquiry length.
Imports InTheHand.Net
Imports InTheHand.Net.Sockets
Imports InTheHand.Net.Bluetooth

Public Class BluetoothDiscovery
    Private btClient As BluetoothClient
    Private discoveryStatus As IAsyncResult = Nothing
    Private ReadOnly stateLock As New Object
    Private discoveryStart As Date
    Private peers() As BluetoothDeviceInfo
    Public Event DiscoveryComplete()
    Public ReadOnly Property Active() As Boolean
        Get
            If discoveryStatus Is Nothing Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property PercentComplete() As Integer
        Get
            If discoveryStatus Is Nothing Then Return 0
            Dim client As BluetoothClient = btClient
            If client Is Nothing Then Return 0
            Dim currentTime As Date = Now()
            Dim Lapsed As TimeSpan = currentTime.Subtract(discoveryStart)
            ' Example: an inquiry length of 10 s with 2.5 s elapsed gives 25. The clamps below
            ' keep the value at 0 to 100 once elapsed time passes the inquiry length.
            PercentComplete = Lapsed.TotalMilliseconds / client.InquiryLength.TotalMilliseconds * 100
            If PercentComplete < 0 Then PercentComplete = 0
            If PercentComplete > 100 Then PercentComplete = 100
        End Get
    End Property
    Public ReadOnly Property Devices() As BluetoothDeviceInfo()
        Get
            Return peers
        End Get
    End Property
    Public Sub Start(ByVal btRadio As BluetoothRadio, ByVal timeout As Integer)
        SyncLock stateLock
            ' A second Start while a discovery is pending does nothing, and so does a call without
            ' a radio. timeout is in seconds.
            If btClient Is Nothing And (Not btRadio Is Nothing) And discoveryStatus Is Nothing Then
                btClient = btRadio.StackFactory.CreateBluetoothClient()
                btClient.InquiryLength = New TimeSpan(0, 0, timeout)
                ' Asks for up to 255 devices; Completed is called when the inquiry ends.
                Dim result As IAsyncResult = btClient.BeginDiscoverDevices(255, _
                                                                True, True, True, False, _
                                                                AddressOf Me.Completed, Nothing)
                ' Only a pending inquiry is recorded, so if the call already finished, Active
                ' stays False and progress reads 0.
                If Not result.IsCompleted Then
                    discoveryStatus = result
                    discoveryStart = Now()
                End If
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Runs on the callback's thread. Clearing btClient and discoveryStatus lets the next Start go
    ''' ahead. The event is raised after the lock is released, when Devices already holds the
    ''' results and Active is False.
    ''' </summary>
    Private Sub Completed(ByVal ar As System.IAsyncResult)
        SyncLock stateLock
            peers = btClient.EndDiscoverDevices(ar)
            btClient.Close()
            btClient.Dispose()
            btClient = Nothing
            discoveryStatus = Nothing
        End SyncLock
        RaiseEvent DiscoveryComplete()
    End Sub
End Class
