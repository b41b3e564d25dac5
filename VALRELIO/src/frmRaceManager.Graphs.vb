' Draws the race manager's lap-time, race-time, fuel and penalty graphs with ZedGraph, one graph
' per method, from the Lap table in the SQLite database. It only uses ResultGrid rows whose
' first-column tick is set. Each method clears its pane and reads that row's laps using the row's
' Tag as EntryID. It then adds curves or bars, optionally adds value labels through AddCurveLabels
' or AddBarLabels (both of which end in AddPointLabel), and finally recomputes the axes and
' repaints. Entries keep grid order on every graph: the race-time and penalty graphs reuse the
' entry names DrawMaxMinGraph puts on Graph2, so that method has to have run for the current
' ticks, while the fuel graphs reuse Graph1's labels. The grid handlers redraw through
' RefreshGraphs when a tick, the selection or PointLabels changes, unless pRefreshing is set.
Imports System.Data.SQLite
Imports ZedGraph
Imports System.Drawing.Drawing2D

Partial Public Class frmRaceManager
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Graph2 to Graph5 hold, in order, the max/average/min lap graph, the race-time graph, the
    ''' fuel usage graph and the fuel level graph drawn below.
    ''' </summary>
    Friend WithEvents Graph2 As ZedGraph.ZedGraphControl
    Friend WithEvents Graph3 As ZedGraph.ZedGraphControl
    Friend WithEvents Graph4 As ZedGraph.ZedGraphControl
    Friend WithEvents Graph5 As ZedGraph.ZedGraphControl
    Friend WithEvents Result As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' For each ticked entry, draws a bar from its fastest non-zero lap up to its slowest lap and a
    ''' marker at its mean lap. Across all ticked entries it also shades bands at the overall
    ''' maximum and minimum and draws a dotted line at the overall mean lap.
    ''' </summary>
    Private Sub DrawMaxMinGraph()

        Dim Min As Decimal
        Dim Max As Decimal
        Dim Avg As Decimal
        Dim Num As Integer

        Dim ResultCmd As SQLite.SQLiteCommand
        Dim LapRS As SQLiteDataReader

        Dim Person As Integer
        Dim Results() As String

        Dim MaxData As New PointPairList
        Dim AvgData As New PointPairList
        Dim MinData As New PointPairList

        Dim MaxLap As Decimal
        Dim MinLap As Decimal
        Dim LapSum As Decimal
        Dim MaxGlobal As Decimal
        Dim MinGlobal As Decimal
        Dim AvgGlobal As Decimal
        Dim AvgFullGlobal As Decimal

        Dim Scaling As Decimal

        Dim Total As Integer

        Dim x As Integer
        Dim y As Integer

        Dim HiLowBar As HiLowBarItem
        Dim AvgLineCurve As LineItem

        Dim Box1 As BoxObj
        Dim Box2 As BoxObj
        Dim Obj As TextObj
        Dim LineObj As LineObj

        Dim GridCount As Integer
        Dim ColumnResults() As String

        With Graph2

            ' Both lists are cleared so a redraw replaces the previous bars, bands and labels
            ' instead of adding to them.
            .GraphPane.CurveList.Clear()
            .GraphPane.GraphObjList.Clear()

            ' Cells(0) is the tick that decides whether an entry is drawn; this first pass only
            ' counts ticked rows to size the label array.
            Num = 0
            For Person = 0 To ResultGrid.Rows.Count - 1

                If ResultGrid.Rows(Person).Cells(0).Value Then Num += 1

            Next Person

            ' With no ticked rows Num - 1 is -1, and ReDim then yields an empty array, so the axis
            ' gets no labels.
            ReDim Results(Num - 1)

            Num = 0
            For Person = 0 To ResultGrid.Rows.Count - 1
                If ResultGrid.Rows(Person).Cells(0).Value Then
                    Results(Num) = ResultGrid.Rows(Person).Cells(1).Value
                    Num += 1
                End If
            Next Person

            ' Labels follow the grid order of ticked rows, the same order in which points are
            ' added below, so label n names the nth bar.
            .GraphPane.XAxis.Scale.TextLabels = Results

            If ResultGrid.Rows.Count > 0 Then
                MaxGlobal = 0
                MinGlobal = 0
                AvgFullGlobal = 0

                Total = 0
                Num = 0

                For x = 0 To ResultGrid.Rows.Count - 1
                    If ResultGrid.Rows(x).Cells(0).Value Then

                        Num += 1
                        ' MinLap 0 means no positive lap has been seen yet, so a zero lap time
                        ' never becomes the minimum; MaxLap starting at 0 makes an entry without
                        ' laps plot 0.
                        MaxLap = 0
                        MinLap = 0
                        LapSum = 0

                        y = 0

                        ResultCmd = MyDB.Connection.CreateCommand
                        ResultCmd.CommandText = "SELECT * FROM Lap WHERE EntryID=@EntryID ORDER BY LapNumber"
                        ResultCmd.Parameters.AddWithValue("@EntryID", ResultGrid.Rows(x).Tag)
                        LapRS = ResultCmd.ExecuteReader
                        ' Example: laps 61, 0 and 59 give MaxLap 61, MinLap 59 (the 0 is skipped
                        ' for the minimum), LapSum 120 and y 3, so Avg is 40; zero laps still
                        ' count in the average.
                        While LapRS.Read
                            y += 1
                            MaxLap = Math.Max(MaxLap, LapRS("LapTime"))
                            If LapRS("LapTime") > 0 Then
                                If MinLap = 0 Then
                                    MinLap = LapRS("LapTime")
                                Else
                                    MinLap = Math.Min(MinLap, LapRS("LapTime"))
                                End If
                            End If

                            LapSum += LapRS("LapTime")
                        End While
                        LapRS.Close()
                        ResultCmd.Dispose()

                        ' y is 0 when the entry has no lap rows, and the guard avoids dividing by
                        ' zero.
                        If y > 0 Then
                            Avg = LapSum / y

                        Else
                            Avg = 0

                        End If

                        ' On a hi-low bar the second value is the top and the third the bottom, so
                        ' the bar spans MinLap up to MaxLap.
                        MaxData.Add(ResultGrid.Rows(x).Cells(1).Value, MaxLap, MinLap)
                        AvgData.Add(ResultGrid.Rows(x).Cells(1).Value, Avg)

                        ' MinGlobal keeps the same zero-means-unset rule as MinLap, so entries
                        ' without a positive lap don't pull it down to 0.
                        MaxGlobal = Math.Max(MaxGlobal, MaxLap)
                        If MinLap > 0 Then
                            If MinGlobal = 0 Then
                                MinGlobal = MinLap
                            Else
                                MinGlobal = Math.Min(MinGlobal, MinLap)
                            End If
                        End If

                        ' Lap times and lap counts are summed across entries, so every lap weighs
                        ' the same: laps 60 and 62 for one entry and 70 for another give 192 / 3 =
                        ' 64, not the 65.5 of the two entry averages.
                        AvgFullGlobal += LapSum
                        Total += y
                    End If

                Next x

                HiLowBar = .GraphPane.AddHiLowBar("Max / Min", MaxData, Color.Red)
                HiLowBar.Bar.Fill = New Fill(Color.FromArgb(255, 64, 64), Color.White, Color.FromArgb(64, 64, 255), 90.0F)

                AvgLineCurve = .GraphPane.AddCurve("Average", AvgData, Color.Green)
                With AvgLineCurve
                    ' The line is hidden so each entry's average shows only as a marker.
                    .Line.IsVisible = False
                    .Symbol.Fill = New Fill(Color.Green, Color.White, 45.0F)
                End With

                ' Labels are added after the curve exists so AddCurveLabels can read its points.
                If PointLabels.Checked Then
                    AddCurveLabels(.GraphPane, AvgLineCurve)

                End If

                ' Each band is a tenth of the spread between the overall extremes. Maximum 80 and
                ' minimum 60 give Scaling 2: a red band from 80 down to 78 and a blue band from 62
                ' down to 60. If MinGlobal stays 0, Scaling is a tenth of MaxGlobal.
                Scaling = (MaxGlobal - MinGlobal) / 10

                If MaxGlobal > 0 Then

                    ' X is a chart fraction starting at 0 with width 1, so the band spans the
                    ' whole plot width; Y is in scale units, with the top edge at MaxGlobal.
                    Box1 = New BoxObj(0, MaxGlobal, 1, Scaling, Color.Empty, Color.FromArgb(255, 128, 128))

                    With Box1
                        .Location.CoordinateFrame = CoordType.XChartFractionYScale
                        .Location.AlignH = AlignH.Left
                        .Location.AlignV = AlignV.Top
                        .Fill = New Fill(Color.FromArgb(255, 128, 128), Color.White, 90.0F)
                        .ZOrder = ZOrder.F_BehindGrid
                        ' Add the BoxObj to the GraphObjList of the GraphPane
                    End With

                    .GraphPane.GraphObjList.Add(Box1)

                    Obj = New TextObj("Overall Maximum", 0, MaxGlobal)
                    With Obj
                        .Location.CoordinateFrame = CoordType.XChartFractionYScale
                        .ZOrder = ZOrder.A_InFront
                        .FontSpec.FontColor = Color.Red
                        ' Bottom-aligned at MaxGlobal, so the caption sits just above the red
                        ' band.
                        .Location.AlignV = AlignV.Bottom
                        .Location.AlignH = AlignH.Left
                        .FontSpec.Border.IsVisible = False
                        .FontSpec.Fill.IsVisible = False
                    End With
                    .GraphPane.GraphObjList.Add(Obj)

                End If

                If MinGlobal > 0 Then

                    ' The top edge is MinGlobal + Scaling, so with a height of Scaling the band
                    ' ends exactly at MinGlobal.
                    Box2 = New BoxObj(0, MinGlobal + Scaling, 1, Scaling, Color.Empty, Color.FromArgb(128, 128, 255))

                    With Box2
                        .Location.CoordinateFrame = CoordType.XChartFractionYScale
                        .Location.AlignH = AlignH.Left
                        .Location.AlignV = AlignV.Top
                        .Fill = New Fill(Color.FromArgb(128, 128, 255), Color.White, 270.0F)
                        .ZOrder = ZOrder.F_BehindGrid
                        ' Add the BoxObj to the GraphObjList of the GraphPane
                    End With

                    .GraphPane.GraphObjList.Add(Box2)

                    Obj = New TextObj("Overall Minimum", 0, MinGlobal)
                    With Obj
                        .Location.CoordinateFrame = CoordType.XChartFractionYScale
                        .ZOrder = ZOrder.A_InFront
                        .FontSpec.FontColor = Color.Blue
                        ' Top-aligned, so the caption hangs just below the overall minimum.
                        .Location.AlignV = AlignV.Top
                        .Location.AlignH = AlignH.Left
                        .FontSpec.Border.IsVisible = False
                        .FontSpec.Fill.IsVisible = False
                    End With
                    .GraphPane.GraphObjList.Add(Obj)
                End If
                ' Total is 0 when no ticked entry has any laps, which also leaves the average line
                ' out.
                If Total > 0 Then
                    AvgGlobal = AvgFullGlobal / Total
                Else
                    AvgGlobal = 0
                End If

                If AvgGlobal > 0 Then
                    ' The line runs from chart fraction 0 to 1 at the AvgGlobal height, crossing
                    ' every entry.
                    LineObj = New LineObj(Color.Green, 0, AvgGlobal, 1, AvgGlobal)
                    With LineObj
                        .Location.CoordinateFrame = CoordType.XChartFractionYScale
                        .ZOrder = ZOrder.A_InFront
                        .Line.Width = 2
                        .Line.Style = DashStyle.Dot
                    End With
                    .GraphPane.GraphObjList.Add(LineObj)

                    Obj = New TextObj("Overall Average", 0, AvgGlobal)
                    With Obj
                        .Location.CoordinateFrame = CoordType.XChartFractionYScale
                        .ZOrder = ZOrder.A_InFront
                        .FontSpec.FontColor = Color.Green
                        .Location.AlignV = AlignV.Bottom
                        .Location.AlignH = AlignH.Left
                        .FontSpec.Border.IsVisible = False
                        .FontSpec.Fill.IsVisible = False
                    End With
                    .GraphPane.GraphObjList.Add(Obj)

                End If

            End If

            .GraphPane.Title.Text = "Maximum/Average/Minimum Lap Times"
            .GraphPane.XAxis.Title.Text = "Result"
            .GraphPane.YAxis.Title.Text = "Lap time (seconds)"

            .GraphPane.YAxis.MajorGrid.IsVisible = True
            ' With font scaling off, text keeps its size when the control is resized.
            .GraphPane.IsFontsScaled = False
            .GraphPane.XAxis.MajorTic.IsBetweenLabels = True

            ' On a text axis, points sit at ordinal positions 1, 2, 3 and so on, under TextLabels,
            ' matching the order in which entries were added.
            .GraphPane.XAxis.Type = AxisType.Text
            ' Overlay draws each hi-low bar at its own values rather than stacking it on another
            ' series.
            .GraphPane.BarSettings.Type = BarType.Overlay
            ' AxisChange recomputes the scale ranges from the new data before Refresh repaints.
            .AxisChange()
            .Refresh()
        End With

    End Sub

    ''' <summary>
    ''' Draws one horizontal stacked bar per ticked entry. It builds one bar series per lap number,
    ''' so each lap is a coloured segment and the bar's full length is the sum of its laps.
    ''' </summary>
    Private Sub DrawTotalTimeGraph()

        Dim Bar As BarItem
        Dim Lap As Integer
        Dim n As Integer
        Dim Column As Integer
        Dim col As Color
        Dim MaxLap As Integer
        Dim Person As Integer
        Dim PointList As PointPairList

        Dim MaxTotal As Decimal, LapSeconds As Decimal

        Dim rcolor As New ColorSymbolRotator()

        Dim TotalTimeCmd As SQLite.SQLiteCommand

        Dim GridCount As Integer
        Dim ColumnResults() As String

        With Graph3

            .GraphPane.CurveList.Clear()
            .GraphPane.GraphObjList.Clear()

            MaxLap = 0

            For Person = 0 To ResultGrid.Rows.Count - 1

                If ResultGrid.Rows(Person).Cells(0).Value Then

                    ' Cells(7) of the ticked rows gives the highest lap number; the loop below
                    ' runs from lap 0 up to that value inclusive.
                    MaxLap = Math.Max(MaxLap, ResultGrid.Rows(Person).Cells(7).Value)

                End If

            Next Person

            ' One command serves every lap and entry; its parameters are cleared before each bind
            ' so values don't pile up.
            TotalTimeCmd = MyDB.Connection.CreateCommand


            For Lap = 0 To MaxLap
                PointList = New PointPairList()
                ' The colour advances once per lap series, so a given lap number has the same
                ' colour in every entry's bar.
                col = rcolor.NextColor
                ' n restarts for each lap so that the nth point of every lap series lands on the
                ' same entry.
                n = 0

                For Person = 0 To ResultGrid.Rows.Count - 1
                    If ResultGrid.Rows(Person).Cells(0).Value Then
                        n += 1
                        TotalTimeCmd.CommandText = "SELECT LapTime FROM Lap WHERE EntryID=@EntryID AND LapNumber=@LapNumber"
                        TotalTimeCmd.Parameters.Clear()
                        TotalTimeCmd.Parameters.AddWithValue("@EntryID", ResultGrid.Rows(Person).Tag)
                        TotalTimeCmd.Parameters.AddWithValue("@LapNumber", Lap)

                        ' With no row for that lap, ExecuteScalar returns Nothing, which converts
                        ' to 0; the entry then gets a zero-length segment that AddBarLabels skips.
                        LapSeconds = TotalTimeCmd.ExecuteScalar

                        ' On the text Y axis, n (1, 2, 3...) places the bar at the nth ticked
                        ' entry, and LapSeconds, the lap's own time, sets the segment length along X,
                        ' so the stacked bar ends at the entry's race time.
                        PointList.Add(LapSeconds, n)
                    End If

                Next Person

                Bar = .GraphPane.AddBar("Lap " & Lap, PointList, col)

                Bar.Bar.Fill = New Fill(col, Color.White, col, 90.0F)
                If PointLabels.Checked Then
                    AddBarLabels(.GraphPane, Bar)

                End If

            Next Lap

            .GraphPane.Title.Text = "Race Times"
            .GraphPane.XAxis.Title.Text = "Total Time (seconds)"
            ' Starting X at 0 keeps each bar's length proportional to the race time.
            .GraphPane.XAxis.Scale.Min = 0
            .GraphPane.YAxis.Title.Text = "Result"
            .GraphPane.IsFontsScaled = False
            .GraphPane.XAxis.MajorGrid.IsVisible = True
            .GraphPane.YAxis.Type = AxisType.Text
            ' Base Y lays the bars along a text Y axis, and Stack places each lap's segment after
            ' the previous lap's segment.
            .GraphPane.BarSettings.Base = BarBase.Y
            .GraphPane.BarSettings.Type = BarType.Stack
            ' Entry names come from Graph2, where DrawMaxMinGraph set them from the same ticked
            ' rows in the same order.
            .GraphPane.YAxis.Scale.TextLabels = Graph2.GraphPane.XAxis.Scale.TextLabels
            .GraphPane.YAxis.MajorTic.IsBetweenLabels = True

            ' Calculate the Axis Scale Ranges
            .AxisChange()

            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Draws one line per ticked entry showing the fuel used on each lap, in lap order, with the
    ''' selected entry's line drawn thicker.
    ''' </summary>
    Private Sub DrawFuelUsageGraph()

        Dim CurveRS As SQLiteDataReader
        Dim LineCurve As LineItem
        Dim CurveCmd As SQLite.SQLiteCommand

        Dim col As Color
        Dim x As Integer
        Dim Curve As New PointPairList
        Dim rotator As New ColorSymbolRotator()

        With Graph4
            .GraphPane.CurveList.Clear()
            .GraphPane.GraphObjList.Clear()

            If ResultGrid.Rows.Count > 0 Then

                For c As Integer = 0 To ResultGrid.Rows.Count - 1

                    ' A colour is taken for every row, ticked or not, so an entry keeps its colour
                    ' when other entries are ticked or unticked.
                    col = rotator.NextColor

                    If ResultGrid.Rows(c).Cells(0).Value Then


                        Curve = New PointPairList
                        CurveCmd = MyDB.Connection.CreateCommand
                        CurveCmd.CommandText = "SELECT * FROM Lap WHERE EntryID=@EntryID ORDER BY LapNumber"
                        CurveCmd.Parameters.AddWithValue("@EntryID", ResultGrid.Rows(c).Tag)
                        CurveRS = CurveCmd.ExecuteReader
                        While CurveRS.Read
                            Curve.Add(CurveRS("LapNumber"), CurveRS("LapFuel"))
                        End While
                        CurveRS.Close()
                        CurveCmd.Dispose()

                        LineCurve = .GraphPane.AddCurve(ResultGrid.Rows(c).Cells(1).Value, Curve, col, SymbolType.Circle)

                        With LineCurve
                            .Symbol.Fill = New Fill(col, Color.White, 45.0F)
                            .Line.Style = DashStyle.Solid
                            ' Only the first selected row is compared, matched by Tag, so the
                            ' selected entry's line is 3 wide and the others are 1 wide.
                            If ResultGrid.SelectedRows.Count > 0 AndAlso ResultGrid.SelectedRows(0).Tag = ResultGrid.Rows(c).Tag Then
                                .Line.Width = 3
                            Else
                                .Line.Width = 1
                            End If
                            ' The curve's Tag keeps the row's Tag, tying the line back to its grid
                            ' row.
                            .Tag = ResultGrid.Rows(c).Tag

                        End With
                        If PointLabels.Checked Then
                            AddCurveLabels(.GraphPane, LineCurve)

                        End If

                    End If

                Next c

            End If

            .GraphPane.Title.Text = "Fuel Usage"
            .GraphPane.XAxis.Title.Text = "Lap number"
            .GraphPane.XAxis.Type = AxisType.Text

            ' On the text axis the nth point of each curve sits under the nth label copied from
            ' Graph1, so the ORDER BY above sets which lap each point lines up with.
            .GraphPane.XAxis.Scale.TextLabels = Graph1.GraphPane.XAxis.Scale.TextLabels

            .GraphPane.XAxis.MajorTic.IsBetweenLabels = True
            .GraphPane.YAxis.Title.Text = "Fuel Usage (litres)"
            .GraphPane.IsFontsScaled = False
            .GraphPane.YAxis.MajorGrid.IsVisible = True
            .GraphPane.YAxis.MajorTic.IsOpposite = False
            .GraphPane.YAxis.MinorTic.IsOpposite = False

            .AxisChange()

            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Works like DrawFuelUsageGraph, but with square symbols, and plots FuelEnd for each lap as a
    ''' percentage.
    ''' </summary>
    Private Sub DrawFuelLevelGraph()

        Dim CurveRS As SQLiteDataReader
        Dim LineCurve As LineItem
        Dim CurveCmd As SQLite.SQLiteCommand

        Dim Curve As New PointPairList
        Dim rotator As New ColorSymbolRotator()
        Dim col As Color
        Dim x As Integer

        With Graph5
            .GraphPane.CurveList.Clear()
            .GraphPane.GraphObjList.Clear()

            If ResultGrid.Rows.Count > 0 Then

                For c As Integer = 0 To ResultGrid.Rows.Count - 1

                    col = rotator.NextColor

                    If ResultGrid.Rows(c).Cells(0).Value Then

                        Curve = New PointPairList
                        CurveCmd = MyDB.Connection.CreateCommand
                        CurveCmd.CommandText = "SELECT * FROM Lap WHERE EntryID=@EntryID ORDER BY LapNumber"
                        CurveCmd.Parameters.AddWithValue("@EntryID", ResultGrid.Rows(c).Tag)
                        CurveRS = CurveCmd.ExecuteReader

                        While CurveRS.Read
                            ' FuelEnd is multiplied by 100 for the percent axis, so 0.42 plots as
                            ' 42.
                            Curve.Add(CurveRS("LapNumber"), CurveRS("FuelEnd") * 100)

                        End While
                        CurveRS.Close()
                        CurveCmd.Dispose()

                        LineCurve = .GraphPane.AddCurve(ResultGrid.Rows(c).Cells(1).Value, Curve, col, SymbolType.Square)

                        With LineCurve
                            .Symbol.Fill = New Fill(col, Color.White, 45.0F)
                            If ResultGrid.SelectedRows.Count > 0 AndAlso ResultGrid.SelectedRows(0).Tag = ResultGrid.Rows(c).Tag Then
                                .Line.Width = 3
                            Else
                                .Line.Width = 1
                            End If
                            .Tag = ResultGrid.Rows(c).Tag

                        End With
                        If PointLabels.Checked Then
                            AddCurveLabels(.GraphPane, LineCurve)

                        End If

                    End If
                Next c

            End If

            .GraphPane.Title.Text = "Fuel Level"
            .GraphPane.XAxis.Title.Text = "Lap number"
            .GraphPane.XAxis.Type = AxisType.Text
            .GraphPane.XAxis.Scale.TextLabels = Graph1.GraphPane.XAxis.Scale.TextLabels
            .GraphPane.XAxis.MajorTic.IsBetweenLabels = True
            .GraphPane.YAxis.Title.Text = "Fuel Level (%)"
            .GraphPane.YAxis.MajorGrid.IsVisible = True
            .GraphPane.YAxis.MajorTic.IsOpposite = False
            .GraphPane.YAxis.MinorTic.IsOpposite = False

            .GraphPane.IsFontsScaled = False

            ' Calculate the Axis Scale Ranges
            .AxisChange()

            .Refresh()

        End With
    End Sub

    ''' <summary>
    ''' One bar per ticked entry with the penalties it ended with (a lap holds the count standing at
    ''' its end), named like the other graphs.
    ''' </summary>
    Private Sub DrawPenaltiesGraph()
        Dim Bar As BarItem
        Dim PointList As New PointPairList
        Dim PenaltyCmd As SQLite.SQLiteCommand
        Dim n As Integer = 0

        With Graph6
            .GraphPane.CurveList.Clear()
            .GraphPane.GraphObjList.Clear()

            PenaltyCmd = MyDB.Connection.CreateCommand
            ' TOTAL returns 0.0 rather than NULL when no row matches, so an entry without laps
            ' plots 0. The single @EntryID parameter binds both of its uses.
            PenaltyCmd.CommandText = "SELECT TOTAL(Penalties) FROM Lap WHERE EntryID=@EntryID AND LapNumber=(SELECT MAX(LapNumber) FROM Lap WHERE EntryID=@EntryID)"
            For Person As Integer = 0 To ResultGrid.Rows.Count - 1
                If ResultGrid.Rows(Person).Cells(0).Value Then
                    n += 1
                    PenaltyCmd.Parameters.Clear()
                    PenaltyCmd.Parameters.AddWithValue("@EntryID", ResultGrid.Rows(Person).Tag)
                    ' X is n, the entry's ordinal among the ticked rows, which matches its label
                    ' position.
                    PointList.Add(n, PenaltyCmd.ExecuteScalar)
                End If
            Next Person
            PenaltyCmd.Dispose()

            Bar = .GraphPane.AddBar("Penalties", PointList, Color.Orange)
            Bar.Bar.Fill = New Fill(Color.Orange, Color.White, Color.Orange, 90.0F)
            If PointLabels.Checked Then
                AddBarLabels(.GraphPane, Bar)
            End If

            .GraphPane.Title.Text = "Penalties"
            .GraphPane.XAxis.Title.Text = "Result"
            .GraphPane.XAxis.Type = AxisType.Text
            ' Entry names as built by DrawMaxMinGraph, which walks the same ticked rows.
            .GraphPane.XAxis.Scale.TextLabels = Graph2.GraphPane.XAxis.Scale.TextLabels
            .GraphPane.XAxis.MajorTic.IsBetweenLabels = True
            .GraphPane.YAxis.Title.Text = "Penalties"
            .GraphPane.YAxis.MajorGrid.IsVisible = True
            .GraphPane.IsFontsScaled = False
            .AxisChange()
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Writes each point's value above it. Every graph here has a text axis, where point i sits
    ''' at i + 1.
    ''' </summary>
    Private Sub AddCurveLabels(ByVal pane As GraphPane, ByVal curve As LineItem)
        For i As Integer = 0 To curve.Points.Count - 1
            AddPointLabel(pane, i + 1, curve.Points(i).Y, curve.Points(i).Y, False)
        Next
    End Sub

    ''' <summary>
    ''' Writes each non-zero bar's value at its end: the top of its stack, or its right end when
    ''' the bars lie along the Y axis.
    ''' </summary>
    Private Sub AddBarLabels(ByVal pane As GraphPane, ByVal bar As BarItem)
        ' ValueHandler gives each point's base, low and high values as drawn, which for stacked
        ' bars include the segments beneath it.
        Dim Handler As New ValueHandler(pane, False)
        Dim BaseValue, LowValue, HighValue As Double
        Dim Horizontal As Boolean = pane.BarSettings.Base = BarBase.Y
        Dim Shown As Double
        For i As Integer = 0 To bar.Points.Count - 1
            ' For horizontal bars the length is in X, otherwise in Y; a zero-length bar gets no
            ' label.
            Shown = If(Horizontal, bar.Points(i).X, bar.Points(i).Y)
            If Shown <> 0 Then
                Handler.GetValues(bar, i, BaseValue, LowValue, HighValue)
                ' HighValue is where the segment ends. With laps of 60 and 62 seconds, the lap-1
                ' segment runs from 60 to 122, and its label "62" goes at 122.
                AddPointLabel(pane, i + 1, HighValue, Shown, Horizontal)
            End If
        Next
    End Sub

    ''' <summary>
    ''' position is the ordinal on the text axis, value is the place along the value axis, and shown
    ''' is the number written. Up to three decimals are kept, so 62 prints as "62" and 61.5 as
    ''' "61.5".
    ''' </summary>
    Private Sub AddPointLabel(ByVal pane As GraphPane, ByVal position As Double, ByVal value As Double, ByVal shown As Double, ByVal horizontal As Boolean)
        Dim Text As TextObj
        If horizontal Then
            ' Horizontal labels start just right of the bar's end and are centred on its row;
            ' vertical labels sit centred just above the point.
            Text = New TextObj(shown.ToString("0.###"), value, position, CoordType.AxisXYScale, AlignH.Left, AlignV.Center)
        Else
            Text = New TextObj(shown.ToString("0.###"), position, value, CoordType.AxisXYScale, AlignH.Center, AlignV.Bottom)
        End If
        Text.FontSpec.Size = 8
        Text.FontSpec.Border.IsVisible = False
        Text.FontSpec.Fill.IsVisible = False
        Text.ZOrder = ZOrder.A_InFront
        ' The label goes into GraphObjList, which every Draw method clears first, so old labels
        ' don't pile up across redraws.
        pane.GraphObjList.Add(Text)
    End Sub

    ''' <summary>
    ''' A check box cell normally reports its new value only when the cell is left; committing here
    ''' raises CellValueChanged straight away.
    ''' </summary>
    Private Sub ResultGrid_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultGrid.CurrentCellDirtyStateChanged
        ' A Show tick is committed at once, so the graphs follow it.
        If ResultGrid.IsCurrentCellDirty Then ResultGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub ResultGrid_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles ResultGrid.CellValueChanged
        ' Only the tick column triggers a redraw, and RowIndex -1 (the header) is ignored. Nothing
        ' is redrawn while pRefreshing is True.
        If Not pRefreshing AndAlso e.ColumnIndex = 0 AndAlso e.RowIndex >= 0 Then RefreshGraphs()
    End Sub

    ''' <summary>
    ''' The grid's selection change and the PointLabels box share this handler.
    ''' </summary>
    Private Sub ResultGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultGrid.SelectionChanged, PointLabels.CheckedChanged
        ' The selected entry is drawn thicker, and PointLabels adds or removes the value labels.
        If Not pRefreshing Then RefreshGraphs()
    End Sub

End Class
