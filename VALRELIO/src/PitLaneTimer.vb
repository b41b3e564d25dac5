''' <summary>
''' Times a car's stop in the pit lane, splitting the time since StartTimer into stationary and
''' moving parts. TimerStationary and TimerMoving open and close stationary intervals, and StopTimer
''' freezes the total. A 100 ms DisplayTimer repaints both readouts, each green once it reaches its
''' limit and red until then. Every public method re-posts itself to the UI thread of the open
''' frmMain, so it can be called from a serial worker thread; if frmMain is not open, the call is
''' dropped.
''' </summary>
Public Class PitLaneTimer

    Public Enum TimerStatus
        TimerMoving = 0
        TimerStationary = 1
    End Enum

    Private pTimerStatus As TimerStatus
    Private pTimerStart As DateTime
    Private pStationaryStart As DateTime
    Private pTotalTime As Decimal
    Private pStationaryTime As Decimal

    Public StationaryLimit As Decimal
    Public MovingLimit As Decimal

    ''' <summary>
    ''' Both readouts are recomputed from the clock on each tick, not accumulated, so a missed tick
    ''' loses no time.
    ''' </summary>
    Private Sub DisplayTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayTimer.Tick

        If MovingTime >= MovingLimit Then
            MoveTimeDisplay.OnColor = Color.LawnGreen
        Else
            MoveTimeDisplay.OnColor = Color.Red
        End If
        MoveTimeDisplay.Value = CType(MovingTime, Double)
        If StationaryTime >= StationaryLimit Then
            StaticTimeDisplay.OnColor = Color.LawnGreen
        Else
            StaticTimeDisplay.OnColor = Color.Red
        End If
        StaticTimeDisplay.Value = CType(StationaryTime, Double)

    End Sub

    ''' <summary>
    ''' Live while the timer runs and frozen at the StopTimer value afterwards. For example, after
    ''' running for 10 s with 3 s stationary, MovingTime is 10 - 3 = 7.
    ''' </summary>
    Public ReadOnly Property TotalTime() As Decimal
        Get
            If DisplayTimer.Enabled = False Then
                Return pTotalTime
            Else
                Return CType(Now.Subtract(pTimerStart).TotalSeconds, Decimal)
            End If
        End Get
    End Property

    Public ReadOnly Property MovingTime() As Decimal
        Get
            Return TotalTime - StationaryTime
        End Get
    End Property

    ''' <summary>
    ''' Adds the stationary interval still open to the closed intervals already summed.
    ''' </summary>
    Public ReadOnly Property StationaryTime() As Decimal
        Get
            If pTimerStatus = TimerStatus.TimerStationary Then
                Return CType(pStationaryTime + Now.Subtract(pStationaryStart).TotalSeconds, Decimal)
            Else
                Return pStationaryTime
            End If
        End Get
    End Property

    Public Sub StartTimer()
        Dim form As frmMain = CType(System.Windows.Forms.Application.OpenForms("frmMain"), frmMain)

        If form Is Nothing Then Exit Sub

        If form.InvokeRequired Then
            form.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf StartTimer))
            Exit Sub
        End If

        ' A second StartTimer while running changes nothing; a restart after a stop clears both
        ' totals.
        If Not DisplayTimer.Enabled Then
            pTotalTime = 0
            pStationaryTime = 0
            pTimerStart = Now
            pTimerStatus = TimerStatus.TimerMoving
            DisplayTimer.Start()
        End If
    End Sub

    Public Sub StopTimer()
        Dim form As frmMain = CType(System.Windows.Forms.Application.OpenForms("frmMain"), frmMain)

        If form Is Nothing Then Exit Sub

        If form.InvokeRequired Then
            form.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf StopTimer))
            Exit Sub
        End If

        If DisplayTimer.Enabled Then
            ' Any open stationary interval is closed first so the frozen total and stationary time
            ' stay consistent.
            If pTimerStatus = TimerStatus.TimerStationary Then
                pStationaryTime += Now.Subtract(pStationaryStart).TotalSeconds
                pTimerStatus = TimerStatus.TimerMoving
            End If
            pTotalTime = CType(Now.Subtract(pTimerStart).TotalSeconds, Decimal)
            DisplayTimer.Stop()
        End If
    End Sub

    Public Sub TimerMoving()

        Dim form As frmMain = CType(System.Windows.Forms.Application.OpenForms("frmMain"), frmMain)
        If form Is Nothing Then Exit Sub
        If form.InvokeRequired Then
            form.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf TimerMoving))
            Exit Sub
        End If

        ' Ignored unless running and stationary, so repeated calls cannot add the same interval
        ' twice.
        If DisplayTimer.Enabled And pTimerStatus = TimerStatus.TimerStationary Then
            pStationaryTime += Now.Subtract(pStationaryStart).TotalSeconds
            pTimerStatus = TimerStatus.TimerMoving
        End If
    End Sub

    Public Sub TimerStationary()
        Dim form As frmMain = CType(System.Windows.Forms.Application.OpenForms("frmMain"), frmMain)
        If form Is Nothing Then Exit Sub
        If form.InvokeRequired Then
            form.BeginInvoke(New System.Windows.Forms.MethodInvoker(AddressOf TimerStationary))
            Exit Sub
        End If

        ' Ignored when not running, so a stationary signal before StartTimer opens no interval.
        If DisplayTimer.Enabled And pTimerStatus = TimerStatus.TimerMoving Then
            pStationaryStart = Now
            pTimerStatus = TimerStatus.TimerStationary
        End If
    End Sub

    Public Sub New()
        InitializeComponent()
        DisplayTimer.Interval = 100
        DisplayTimer.Enabled = False
        pTimerStart = Now
        pStationaryStart = Now
        pTotalTime = 0
        pStationaryTime = 0
        ' With both limits at 0, each readout is green from the first tick until the limits are
        ' set.
        MovingLimit = 0
        StationaryLimit = 0

    End Sub
End Class
