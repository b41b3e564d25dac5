' Records per-lap throttle traces for car slots 1 to 6 and plays pace throttle values back from
' them. Callers queue throttle samples and lap markers through PBRecordThrottle and PBRecordLap. A
' worker thread started in the constructor consumes that queue and buffers each slot's current lap
' in its own table. At the next lap marker it copies the finished lap into the shared PaceData
' table. Every five seconds the worker trims each changed car and track back to its four shortest
' laps, while GetThrottle reads PaceData to produce a throttle byte for a time offset. PaceData is
' guarded by locking the table itself, and the recording set by locking that collection.
Imports System.Threading

Public Class PaceThrottle

    ''' <summary>
    ''' A sample whose offset reaches this value, in the same units as TimeOffset, abandons the lap
    ''' being buffered for that slot.
    ''' </summary>
    Private Const LapTimeout As Integer = 20

    Private pPaceData As DataTable
    ''' <summary>
    ''' Per-slot buffers for the lap in progress, indexed by the car's ID; the constructor creates
    ''' entries 1 to 6, and entry 0 stays Nothing.
    ''' </summary>
    Private pTempData(6) As DataTable

    Private RecordedDataQueue As ProducerConsumer

    ''' <summary>
    ''' CarIDs, keyed "C" &amp; CarID, that gained committed laps since the last Cleanup, which then
    ''' trims their laps and empties this set.
    ''' </summary>
    Private pModifiedCar As Collection
    ''' <summary>
    ''' Slots currently buffering a lap, keyed "C" &amp; ID; a slot is added at a lap marker and
    ''' removed on timeout or an over-long lap.
    ''' </summary>
    Private pRecordingCar As Collection

    Private pWorkerThread As Thread
    Private pRecordData As Boolean

    ''' <summary>
    ''' Last clamped offset that GetThrottle looked up for the car and track open in frmPaceEdit.
    ''' </summary>
    Private pCurrentTime As Decimal

    Public ReadOnly Property PaceData As DataTable
        Get
            Return pPaceData
        End Get
    End Property

    Public ReadOnly Property CurrentTime As Decimal
        Get
            Return pCurrentTime
        End Get
    End Property

    ''' <summary>
    ''' One queued item: a throttle sample, a lap marker (LapFlag) or the worker's stop request
    ''' (ExitFlag).
    ''' </summary>
    Private Class RecordedData

        Public TrackID As Integer
        Public CarID As Integer
        Public RaceStart As Date
        Public ID As Integer
        Public LapID As Integer
        Public TimeOffset As Decimal
        Public Throttle As Integer
        Public LaneChange As Boolean
        Public Brake As Boolean
        Public LapFlag As Boolean
        Public ExitFlag As Boolean

    End Class

    Public Sub PBRecordThrottle(c As Car, throttle As Byte, clockTime As Decimal)

        ' Samples are dropped unless the car has a car ID, has started counting laps and the race
        ' has a track. Car.Reset clears the lap count and lap ends under the same lock.
        SyncLock c
            If pRecordData And c.CarID > 0 And c.LapCount > -1 And c.Race.TrackID > 0 Then

                ' Offset into the current lap: time since race start minus the stored lap end for
                ' the current lap count.
                Dim RawData As Decimal = clockTime - c.Race.PBStartTime - c.LapEnd(c.LapCount)
                Dim tmpData As New RecordedData

                tmpData.TrackID = c.Race.TrackID
                tmpData.CarID = c.CarID
                tmpData.RaceStart = c.Race.StartTime
                tmpData.ID = c.ID
                tmpData.LapID = c.LapCount
                tmpData.TimeOffset = RawData
                ' Bits 6 and 7 carry lane change and brake, so the throttle keeps bits 0 to 5; for
                ' example 197 (&HC5) gives throttle 5 with both flags set.
                tmpData.Throttle = throttle And Not (&H40) And Not (&H80)
                tmpData.LaneChange = BitHandling.IsBitSet(throttle, 6)
                tmpData.Brake = BitHandling.IsBitSet(throttle, 7)
                tmpData.LapFlag = False
                tmpData.ExitFlag = False

                RecordedDataQueue.Produce(tmpData)

            End If
        End SyncLock

    End Sub

    ''' <summary>
    ''' Queues a lap marker carrying only the slot, car and track; the worker uses it to commit the
    ''' buffered lap and to start buffering the next one.
    ''' </summary>
    Public Sub PBRecordLap(c As Car)

        If pRecordData Then

            Dim tmpData As New RecordedData

            tmpData.ID = c.ID
            tmpData.CarID = c.CarID
            tmpData.TrackID = c.Race.TrackID
            tmpData.LapFlag = True
            tmpData.ExitFlag = False

            RecordedDataQueue.Produce(tmpData)

        End If

    End Sub

    ''' <summary>
    ''' Timer handler in which the timer's Tag is the slot number; it drops that slot's partial lap,
    ''' stops recording for it and disables the timer.
    ''' </summary>
    Public Sub PBRecordTimeout(sender As Object, e As EventArgs)

        Dim tmr As System.Windows.Forms.Timer = sender

        SyncLock pRecordingCar
        If pRecordingCar.Contains("C" & tmr.Tag) Then

            pTempData(tmr.Tag).Clear()
            pRecordingCar.Remove("C" & tmr.Tag)

        End If
        End SyncLock

        tmr.Enabled = False

    End Sub
    ''' <summary>
    ''' Worker loop, run on its own thread until it consumes an ExitFlag item; it polls the queue
    ''' every 15 ms when the queue is empty.
    ''' </summary>
    Public Sub ProcessRecordedData()

        Dim lastCleanup As Date = Now

        Do

            ' Cleanup runs from here on the worker thread, so trimming never overlaps with
            ' committing a lap.
            If lastCleanup.AddSeconds(5) < Now Then
                Cleanup()
                lastCleanup = Now
            End If

            If RecordedDataQueue.Count > 0 Then

                Dim g As RecordedData = RecordedDataQueue.Consume

                SyncLock pRecordingCar
                If g.ExitFlag Then
                    ' Leaving the SyncLock block through Exit Sub still releases the lock.
                    Exit Sub
                ElseIf g.LapFlag Then

                    ' A lap is committed only if the slot was already recording, so the first
                    ' marker after recording starts produces nothing and the second marker commits
                    ' the first full lap.
                    If pRecordingCar.Contains("C" & g.ID) And pTempData(g.ID).Rows.Count > 0 Then

                        SyncLock pPaceData
                        For Each objTemp In pTempData(g.ID).Rows
                            pPaceData.ImportRow(objTemp)
                        Next
                        End SyncLock

                        If Not pModifiedCar.Contains("C" & g.CarID) Then
                            pModifiedCar.Add(g.CarID, "C" & g.CarID)
                        End If

                    End If

                    If Not pRecordingCar.Contains("C" & g.ID) Then
                        pRecordingCar.Add(g, "C" & g.ID)
                    End If

                    ' The buffer is cleared whether or not it was committed, so each marker starts
                    ' a fresh lap.
                    pTempData(g.ID).Clear()

                Else

                    If pRecordingCar.Contains("C" & g.ID) Then

                        ' Samples arrive in lap order, so the first one at or beyond LapTimeout
                        ' means the lap is too long; its buffer is discarded and recording stops
                        ' until the next marker.
                        If g.TimeOffset < LapTimeout Then

                            Dim dr As DataRow = pTempData(g.ID).NewRow
                            dr("TrackID") = g.TrackID
                            dr("CarID") = g.CarID
                            dr("RaceStart") = g.RaceStart
                            dr("ID") = g.ID
                            dr("LapID") = g.LapID
                            dr("TimeOffset") = g.TimeOffset
                            dr("Throttle") = g.Throttle
                            dr("LaneChange") = g.LaneChange
                            dr("Brake") = g.Brake
                            pTempData(g.ID).Rows.Add(dr)

                        Else
                            pTempData(g.ID).Clear()

                            If pRecordingCar.Contains("C" & g.ID) Then
                                pRecordingCar.Remove("C" & g.ID)
                            End If
                        End If

                    End If

                End If
                End SyncLock

            Else
                System.Threading.Thread.Sleep(15)
            End If

        Loop

    End Sub

    ''' <summary>
    ''' Returns a throttle byte for a car, track and offset, with lane change in bit 6 and brake in
    ''' bit 7, or 0 when nothing matches.
    ''' </summary>
    Public Function GetThrottle(car As Integer, track As Integer, timeoffset As Decimal, pbt As Powerbase.PowerbaseType) As Byte

        Dim maxtime As Decimal = GetMaxTime(car, track)

        ' The offset is clamped to the range 0 to GetMaxTime, so playback past the longest stored
        ' lap keeps returning the last point.
        If timeoffset < 0 Then
            timeoffset = 0.0
        End If

        If timeoffset > maxtime Then
            timeoffset = maxtime
        End If

        If car = frmPaceEdit.CarID And track = frmPaceEdit.TrackID Then
            pCurrentTime = timeoffset
        End If

        ' en-US keeps the decimal point as "." in the filter text, whatever the machine culture
        ' is.
        Dim ci As New System.Globalization.CultureInfo("en-US")
        Dim sqlSearch As String
        Dim drs() As DataRow
        Dim rv As Byte
        Dim sqlAverage As String

        SyncLock pPaceData
        ' Rows with ID 0 take precedence; recorded slots use IDs 1 to 6, so ID 0 marks a separate
        ' set that is matched exactly instead of averaged.
        If pPaceData.Compute("COUNT(ID)", String.Format("ID=0 AND CarID={0} AND TrackID={1}", car, track)) > 0 Then

            ' The offset is rounded to the nearest 0.025; for example 1.237 * 40 = 49.48 rounds to
            ' 49, giving 1.225.
            sqlSearch = String.Format(ci, "ID=0 AND CarID={0} AND TrackID={1} AND TimeOffset={2}", car, track, Decimal.Divide(Math.Round(timeoffset * 40), 40))

            drs = pPaceData.Select(sqlSearch)

            If drs.Count > 0 Then
                rv = drs(0)("Throttle")
                rv = BitHandling.BitSet(rv, 6, drs(0)("LaneChange"))
                rv = BitHandling.BitSet(rv, 7, drs(0)("Brake"))
            Else
                rv = 0
            End If

        Else
            ' The averaging window is an exclusive span of ±0.02 for the C7042 powerbase and ±0.1
            ' for any other.
            If pbt = Powerbase.PowerbaseType.C7042 Then
                sqlAverage = String.Format(ci, "ID>0 AND CarID={0} AND TrackID={1} AND TimeOffset>{2} AND TimeOffset<{3}", car, track, timeoffset - 0.02, timeoffset + 0.02)
            Else
                sqlAverage = String.Format(ci, "ID>0 AND CarID={0} AND TrackID={1} AND TimeOffset>{2} AND TimeOffset<{3}", car, track, timeoffset - 0.1, timeoffset + 0.1)
            End If
            ' If no rows fall in the window, AVG yields no number and the conversion throws; the
            ' exception is caught and 0 is returned.
            Try
                rv = pPaceData.Compute("AVG(Throttle)", sqlAverage)
            Catch ex As Exception
                rv = 0
            End Try

        End If
        End SyncLock

        If IsDBNull(rv) OrElse rv = 0 Then
            Return 0
        Else
            Return rv
        End If

    End Function

    ''' <summary>
    ''' Longest stored offset for a car and track, taken from ID 0 rows if any exist and otherwise
    ''' from recorded rows; it is 0 when neither exists.
    ''' </summary>
    Public Function GetMaxTime(c As Integer, t As Integer) As Decimal

        Dim rv As Decimal

        Try
            If pPaceData.Compute("COUNT(ID)", String.Format("ID=0 AND CarID={0} AND TrackID={1}", c, t)) > 0 Then
                rv = pPaceData.Compute("MAX(TimeOffset)", String.Format("ID=0 AND CarID={0} AND TrackID={1}", c, t))
            Else
                rv = pPaceData.Compute("MAX(TimeOffset)", String.Format("ID>0 AND CarID={0} AND TrackID={1}", c, t))
            End If
        Catch ex As Exception
            rv = 0.0
        End Try

        If IsDBNull(rv) Then
            rv = 0.0
        End If

        Return rv

    End Function

    ''' <summary>
    ''' Mean lap length: recorded rows are grouped into laps by race start, slot and lap, and each
    ''' lap's largest offset counts as its length; for example, laps of 9.6, 10.0 and 10.4 give
    ''' 10.0.
    ''' </summary>
    Public Function GetAveTime(c As Integer, t As Integer) As Decimal
        Dim ave As Decimal = 0.0
        Dim cnt As Integer = 0
        Try
            Dim sbr = (From row In pPaceData.Rows _
            Where row("ID") > 0 And row("CarID") = c And row("TrackID") = t _
            Group By racestart = row("RaceStart"), id = row("ID"), lapid = row("LapID") Into maxtime = Max(Convert.ToDecimal(row("TimeOffset"))) _
            Select racestart, id, lapid, maxtime)
            For Each r In sbr
                cnt += 1
                ave += r.maxtime
            Next
        Catch ex As Exception

        End Try

        If cnt > 0 Then
            Return ave / cnt
        Else
            Return 0.0
        End If

    End Function

    ''' <summary>
    ''' Stretches or shrinks every recorded lap of a car and track to the average lap length,
    ''' scaling throttle inversely so that the lap keeps its shape.
    ''' </summary>
    Public Sub Normalise(c As Integer, t As Integer)

        SyncLock pPaceData
        Try

            Dim AveMax As Decimal = GetAveTime(c, t)

            Dim sbr = (From row In pPaceData.Rows Where row("ID") > 0 And row("CarID") = c And row("TrackID") = t _
            Group By racestart = row("RaceStart"), id = row("ID"), lapid = row("LapID") Into maxtime = Max(Convert.ToDecimal(row("TimeOffset"))) _
            Select racestart, id, lapid, maxtime _
            Order By maxtime)

            For Each r In sbr

                ' The round-trip date format lets the filter match the stored RaceStart exactly,
                ' including fractions of a second.
                Dim searchp As String = String.Format("RaceStart=#{0}# AND ID={1} AND LapID={2}", Format(r.racestart, "yyyy-MM-ddTHH:mm:ss.fffffff"), r.id, r.lapid)
                Dim normal As DataRow() = pPaceData.Select(searchp)
                ' For example, with an average of 10 and a lap of 12.5, localmax is 1.25: an
                ' offset of 5 becomes 4 and a throttle of 40 becomes 50.
                Dim localmax As Decimal = r.maxtime / AveMax
                Dim s As DataRow
                For Each s In normal
                    s.Item("TimeOffset") /= localmax
                    ' The cap of 63 keeps the throttle within the six bits left once lane change
                    ' and brake are masked out; a throttle of 56 scaled by 1.25 would be 70 and is
                    ' stored as 63.
                    s.Item("Throttle") = Math.Min(CDec(s.Item("Throttle")) * localmax, 63D)
                Next

            Next

        Catch ex As Exception

        End Try
        End SyncLock

    End Sub

    ''' <summary>
    ''' For each car in pModifiedCar and each of its tracks, laps are ranked by length and all but
    ''' the four shortest are discarded.
    ''' </summary>
    Private Sub Cleanup()

        Dim iLoop As Integer
        Dim sSearch As String
        Dim dr() As DataRow

        SyncLock pPaceData

            For Each sCar In pModifiedCar

                Dim ct As Integer = sCar

                Dim sbrTrack = (From row In pPaceData.Rows Where row("ID") > 0 And row("CarID") = ct And row("TrackID") > 0 _
                Select trackid = row("TrackID") Order By trackid).Distinct
                For Each sTrack In sbrTrack

                    Dim t As Integer = sTrack

                    Dim sbr = (From row In pPaceData.Rows Where row("ID") > 0 And row("CarID") = ct And row("TrackID") = t _
                               Group By racestart = row("RaceStart"), id = row("ID"), lapid = row("LapID") Into maxtime = Max(Convert.ToDecimal(row("TimeOffset"))) _
                               Select racestart, id, lapid, maxtime _
                               Order By maxtime)

                    iLoop = 0

                    For Each r In sbr

                        iLoop += 1

                        ' The first four laps in the sequence, ordered by length, are kept; rows
                        ' of later laps get CarID 0 so the removal pass below can find them.
                        If iLoop > 4 Then
                            sSearch = String.Format("RaceStart=#{0}# AND ID={1} AND LapID={2}", Format(r.racestart, "yyyy-MM-ddTHH:mm:ss.fffffff"), r.id, r.lapid)
                            dr = pPaceData.Select(sSearch)
                            Dim n As DataRow
                            For Each n In dr
                                n.Item("CarID") = 0
                            Next
                        End If


                    Next

                Next
            Next

            ' Removal walks backwards so that RemoveAt never shifts rows not yet visited; it
            ' deletes every row with CarID 0, not only the ones marked above.
            iLoop = pPaceData.Rows.Count - 1
            Do Until iLoop < 0
                If pPaceData.Rows(iLoop).Item("CarID") = 0 Then
                    pPaceData.Rows.RemoveAt(iLoop)
                End If
                iLoop -= 1
            Loop

            pModifiedCar.Clear()

        End SyncLock

    End Sub

    ''' <summary>
    ''' Queues a stop request and blocks until the worker thread ends; the worker returns when it
    ''' consumes this item.
    ''' </summary>
    Public Sub KillWorker()

        Dim DieNow As New RecordedData

        DieNow.ExitFlag = True

        RecordedDataQueue.Produce(DieNow)

        Do Until Not pWorkerThread.IsAlive
            Threading.Thread.Sleep(5)
        Loop

    End Sub

    ''' <summary>
    ''' Builds PaceData and the six slot buffers with the same schema, then starts the worker, so
    ''' ImportRow can copy buffered rows column for column.
    ''' </summary>
    Public Sub New()

        Dim X As Integer

        pPaceData = New DataTable
        pPaceData.Columns.Add("TrackID", GetType(Integer))
        pPaceData.Columns.Add("CarID", GetType(Integer))
        pPaceData.Columns.Add("RaceStart", GetType(Date))
        pPaceData.Columns.Add("ID", GetType(Integer))
        pPaceData.Columns.Add("LapID", GetType(Integer))
        pPaceData.Columns.Add("TimeOffset", GetType(Decimal))
        pPaceData.Columns.Add("Throttle", GetType(Integer))
        pPaceData.Columns.Add("LaneChange", GetType(Boolean))
        pPaceData.Columns.Add("Brake", GetType(Boolean))
        pPaceData.DefaultView.Sort = "TrackID, CarID, TimeOffset"

        For X = 1 To 6
            pTempData(X) = New DataTable
            pTempData(X).Columns.Add("TrackID", GetType(Integer))
            pTempData(X).Columns.Add("CarID", GetType(Integer))
            pTempData(X).Columns.Add("RaceStart", GetType(Date))
            pTempData(X).Columns.Add("ID", GetType(Integer))
            pTempData(X).Columns.Add("LapID", GetType(Integer))
            pTempData(X).Columns.Add("TimeOffset", GetType(Decimal))
            pTempData(X).Columns.Add("Throttle", GetType(Integer))
            pTempData(X).Columns.Add("LaneChange", GetType(Boolean))
            pTempData(X).Columns.Add("Brake", GetType(Boolean))
            pTempData(X).DefaultView.Sort = "TrackID, CarID, TimeOffset"
        Next

        pRecordData = False

        pModifiedCar = New Collection
        pRecordingCar = New Collection

        RecordedDataQueue = New ProducerConsumer

        ' A new Thread is a foreground thread by default, so this worker keeps the process alive
        ' until KillWorker stops it.
        pWorkerThread = New System.Threading.Thread(AddressOf ProcessRecordedData)
        pWorkerThread.Priority = ThreadPriority.BelowNormal
        pWorkerThread.Start()

    End Sub

    ''' <summary>
    ''' Gates both PBRecordThrottle and PBRecordLap; recording is off after construction.
    ''' </summary>
    Public Property RecordData As Boolean
        Get
            Return pRecordData
        End Get
        Set(value As Boolean)
            pRecordData = value
        End Set
    End Property


End Class
