' Moves throttle readings from their senders onto one high-priority worker thread, which applies
' them to the car slots in Globals.MyCars. ThrottleDataReceived and ThrottleConnectedChanged pack
' a ThrottleData and Produce it into ThrottleQueue, and ThrottleWorker drains the queue into each
' car's Throttle. While a slot is connected it belongs to one throttle type, and input from other
' types for that slot is ignored. ThrottleConnectionEnded runs on the main form's UI thread. After
' Close drops the queue, producers silently discard data.
Imports System.Threading

Public Class ThrottleProcessor

    ''' <summary>
    ''' One queued sample for a car slot, where CarID indexes Globals.MyCars.
    ''' </summary>
    Public Structure ThrottleData

        Public CarID As Integer
        Public ThrottleValue As Byte
        Public BrakeValue As Byte
        Public BrakeReal As Boolean
        Public SwitchValue As Boolean

    End Structure

    ''' <summary>
    ''' Matches ThrottleConnectionEnded's signature so that method can re-post itself to the UI
    ''' thread.
    ''' </summary>
    Private Delegate Sub ThrottleConnectionEndedInvoker(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer)

    Private ThrottleQueue As ProducerConsumer
    Private WorkerThread As Thread

    Private Sub ThrottleWorker()

        Dim ThrottleData As ThrottleData
        Dim MyData As Object

        ' Requests 1 ms timer resolution for the Sleep(1) polling below, and timeEndPeriod
        ' releases it once the loop ends.
        MultiMediaTimer.timeBeginPeriod(1)

        Try
            ' The loop has no exit condition of its own and ends only when Close interrupts the
            ' thread, normally while it sleeps, which raises ThreadInterruptedException.
            While (True)

                While ThrottleQueue.Count > 0

                    MyData = ThrottleQueue.Consume()
                    If Not MyData Is Nothing Then ThrottleData = CType(MyData, ThrottleData)

                    ' The brake value is overwritten only when the sender reports a real brake, so
                    ' otherwise the slot keeps its previous brake value.
                    If ThrottleData.BrakeReal Then Globals.MyCars(ThrottleData.CarID).Throttle.BrakeValue = ThrottleData.BrakeValue
                    Globals.MyCars(ThrottleData.CarID).Throttle.SwitchValue = ThrottleData.SwitchValue
                    Globals.MyCars(ThrottleData.CarID).Throttle.Value = ThrottleData.ThrottleValue

                End While

                System.Threading.Thread.Sleep(1)

            End While

        Catch ex As ThreadInterruptedException

        End Try

        MultiMediaTimer.timeEndPeriod(1)

    End Sub


    Public Sub ThrottleDataReceived(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal ThrottleValue As Byte, ByVal BrakeValue As Byte, ByVal BrakeReal As Boolean, ByVal SwitchValue As Boolean)
        Dim ThrottleData As ThrottleData

        ' Readings are dropped unless the slot is connected and owned by the same throttle type
        ' that sent them.
        If Globals.MyCars(CarID).Throttle.Connected And Globals.MyCars(CarID).Throttle.ThrottleType = ThrottleType Then

            ThrottleData = New ThrottleData
            ThrottleData.CarID = CarID
            ThrottleData.ThrottleValue = ThrottleValue
            ThrottleData.BrakeReal = BrakeReal
            ThrottleData.BrakeValue = BrakeValue
            ThrottleData.SwitchValue = SwitchValue

            ' Reads the field once into a local, so Close setting ThrottleQueue to Nothing between
            ' the check and Produce cannot break the call, and after Close the sample is simply
            ' dropped.
            Dim Queue As ProducerConsumer = ThrottleQueue
            If Not Queue Is Nothing Then
                Queue.Produce(ThrottleData)
            End If

        End If

    End Sub

    Public Sub ThrottleConnectedChanged(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer, ByVal Connected As Boolean)

        Dim ThrottleData As ThrottleData

        If Globals.MyCars(CarID).Throttle.Connected And Globals.MyCars(CarID).Throttle.ThrottleType <> ThrottleType Then
            'ignore any other connections we get for this slot until the current one disconnects
        Else
            ' A connect claims the slot for this type and recalibrates it. A disconnect frees the
            ' slot and queues a zero sample, so the worker sets the throttle to 0 and the switch
            ' off, while BrakeReal False leaves the brake value as it was.
            If Connected Then
                Globals.MyCars(CarID).Throttle.ThrottleType = ThrottleType
                Globals.MyCars(CarID).Throttle.Connected = True
                Globals.MyCars(CarID).Throttle.Recalibrate()
            Else
                Globals.MyCars(CarID).Throttle.Connected = False

                ThrottleData = New ThrottleData
                ThrottleData.CarID = CarID
                ThrottleData.ThrottleValue = 0
                ThrottleData.BrakeReal = False
                ThrottleData.BrakeValue = 0
                ThrottleData.SwitchValue = False

                Dim Queue As ProducerConsumer = ThrottleQueue
                If Not Queue Is Nothing Then
                    Queue.Produce(ThrottleData)
                End If

            End If
        End If

    End Sub

    Public Sub ThrottleConnectionEnded(ByVal ThrottleType As Throttle.ThrottleTypes, ByVal CarID As Integer)

        Dim thr As ThrottleControl
        ' Without the main form open there is no UI thread to marshal to, so nothing is done.
        Dim Wnd As frmMain = CType(Application.OpenForms("frmMain"), frmMain)

        If Wnd Is Nothing Then
            Exit Sub
        End If

        Try
            If Wnd.InvokeRequired Then
                ' When called off the UI thread, the method re-posts itself asynchronously and
                ' returns at once, and the re-posted call then takes the Else branch.
                Wnd.BeginInvoke(New ThrottleConnectionEndedInvoker(AddressOf ThrottleConnectionEnded), ThrottleType, CarID)
            Else
                If Globals.MyCars(CarID).Throttle.Connected And _
                  Globals.MyCars(CarID).Throttle.ThrottleType <> ThrottleType Then
                    'ignore any other connections we get for this slot until the current one disconnects
                Else
                    ' Only car IDs 1 to 6 have a throttle control, so any other ID leaves the slot
                    ' untouched.
                    Select Case CarID
                        Case 1
                            thr = frmThrottles.ThrottleControl1
                        Case 2
                            thr = frmThrottles.ThrottleControl2
                        Case 3
                            thr = frmThrottles.ThrottleControl3
                        Case 4
                            thr = frmThrottles.ThrottleControl4
                        Case 5
                            thr = frmThrottles.ThrottleControl5
                        Case 6
                            thr = frmThrottles.ThrottleControl6
                        Case Else
                            Exit Sub
                    End Select

                    Globals.MyCars(CarID).Throttle.DisableBluetooth()
                    thr.DisableWireless()
                End If
            End If
        Catch

        End Try


    End Sub

    ''' <summary>
    ''' Interrupt only affects a thread that is blocked or about to block, so it is repeated every 2
    ''' ms until the worker has exited, and any samples still queued are discarded.
    ''' </summary>
    Public Sub Close()

        While Not WorkerThread Is Nothing AndAlso WorkerThread.IsAlive
            WorkerThread.Interrupt()
            System.Threading.Thread.Sleep(2)
        End While

        ThrottleQueue.Clear()
        ThrottleQueue = Nothing
    End Sub

    Public Sub New()

        ' The queue is created before the worker starts, so the worker never sees it unset.
        ThrottleQueue = New ProducerConsumer
        WorkerThread = New Thread(AddressOf ThrottleWorker)
        WorkerThread.Priority = ThreadPriority.Highest
        WorkerThread.Start()
    End Sub

End Class
