' Shows a docked editor that charts the recorded pace-car throttle laps for the selected car and
' track, and lets the user reshape one editable curve tagged "Average". Setting CarID or TrackID
' raises a private event that UpdateChart handles. UpdateChart rebuilds every curve and the three
' vertical marker lines from MyDB.Pacers.PaceData. The mouse-down handler picks a marker line or
' an Average point into the shared dragObj field, and the mouse-move and mouse-up handlers then
' move it while the left button is held. Rows with ID 0 hold the saved override curve and rows
' with ID above 0 hold recordings. The buttons delete, normalise or save these rows, then call
' UpdateChart again.
Imports ZedGraph
Imports System.Drawing.Drawing2D

Public Class frmPaceEdit
    ''' <summary>
    ''' Dock state recorded by Hide, so that Show can reopen the form where it was.
    ''' </summary>
    Dim pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState
    ''' <summary>
    ''' Shared, so every instance of this form sees the same car and track; the ID filters in
    ''' UpdateChart and the save and clear handlers read these fields directly.
    ''' </summary>
    Private Shared pCarID As Integer
    Private Shared pTrackID As Integer
    ''' <summary>
    ''' Every assignment raises CarChanged, even when the value is unchanged, and so always rebuilds
    ''' the whole chart and discards unsaved point edits.
    ''' </summary>
    Public Property CarID() As Integer

        Get
            CarID = pCarID
        End Get

        Set(ByVal Value As Integer)
            pCarID = Value
            RaiseEvent CarChanged()
        End Set

    End Property
    ''' <summary>
    ''' As with CarID, each assignment raises TrackChanged and redraws the chart through
    ''' UpdateChart.
    ''' </summary>
    Public Property TrackID() As Integer

        Get
            TrackID = pTrackID
        End Get

        Set(ByVal Value As Integer)
            pTrackID = Value
            RaiseEvent TrackChanged()
        End Set

    End Property

    ''' <summary>
    ''' These private events only wire the property setters to UpdateChart through its Handles
    ''' clause.
    ''' </summary>
    Private Event CarChanged()
    Private Event TrackChanged()

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Rebuilds the chart from scratch: title and axis styling, one dotted curve per recorded lap,
    ''' the editable Average curve, and the range and playback marker lines. It ends with SaveBtn
    ''' disabled, so any change made after this call is treated as unsaved.
    ''' </summary>
    Private Sub UpdateChart() Handles Me.CarChanged, Me.TrackChanged

        Dim PointColour As New Color
        Dim colourRotator As New ColorSymbolRotator
        Dim CurrentCar As DataRow
        Dim AverageTime As Decimal
        Dim PaceDataRows() As DataRow
        Dim myRow As DataRow
        Dim CurrentCurve As LineItem
        Dim myPointList As PointPairList
        Dim i As Integer
        Dim CurrentLap As Integer
        Dim CurrentRaceStart As Date
        Dim PaceDuration As Decimal
        Dim FillObj As Fill
        Dim CurrentTrack As DataRow
        Dim ThrottleValue As Integer

        ' A title with names needs both IDs to be positive and both rows to exist in their tables;
        ' any other case shows the generic "No Car or Track Selected" text.
        If CarID > 0 And TrackID > 0 Then
            CurrentCar = MyDB.CarTable.Rows.Find(CarID)
            CurrentTrack = MyDB.TrackTable.Rows.Find(TrackID)
            If CurrentCar IsNot Nothing And CurrentTrack IsNot Nothing Then
                ThrottleChart.GraphPane.Title.Text = "Pace Car Throttle Recordings for " & CurrentCar("NAME") & " on '" & CurrentTrack("NAME") & "'"
            Else
                ThrottleChart.GraphPane.Title.Text = "No Car or Track Selected"
            End If

        Else
            ThrottleChart.GraphPane.Title.Text = "No Car or Track Selected"
        End If
        ThrottleChart.GraphPane.Title.FontSpec.Family = "Arial"
        ThrottleChart.GraphPane.Title.FontSpec.Size = 16
        ThrottleChart.GraphPane.Title.FontSpec.IsBold = True

        ThrottleChart.GraphPane.XAxis.Title.Text = "Seconds after start/finish crossing"
        ThrottleChart.GraphPane.XAxis.Title.FontSpec.Family = "Arial"
        ThrottleChart.GraphPane.XAxis.Title.FontSpec.Size = 14
        ThrottleChart.GraphPane.XAxis.Title.FontSpec.IsBold = True
        ThrottleChart.GraphPane.YAxis.Title.Text = "Throttle position"
        ThrottleChart.GraphPane.YAxis.Title.FontSpec.Family = "Arial"
        ThrottleChart.GraphPane.YAxis.Title.FontSpec.Size = 14
        ThrottleChart.GraphPane.YAxis.Title.FontSpec.IsBold = True

        ThrottleChart.GraphPane.XAxis.Scale.FontSpec.Family = "Arial"
        ThrottleChart.GraphPane.XAxis.Scale.FontSpec.Size = 12
        ThrottleChart.GraphPane.XAxis.Scale.FontSpec.IsBold = False
        ' The X axis always starts at the crossing (0 s) and only its maximum is left to
        ' auto-scaling; Y is fixed at 0 to 100 because raw throttle values are drawn as
        ' percentages.
        ThrottleChart.GraphPane.XAxis.Scale.Min = 0
        ThrottleChart.GraphPane.XAxis.Scale.MajorStep = 0.5
        ThrottleChart.GraphPane.XAxis.Scale.MinorStep = 0.1
        ThrottleChart.GraphPane.YAxis.Scale.FontSpec.Family = "Arial"
        ThrottleChart.GraphPane.YAxis.Scale.FontSpec.Size = 12
        ThrottleChart.GraphPane.YAxis.Scale.FontSpec.IsBold = False
        ThrottleChart.GraphPane.YAxis.Scale.Min = 0
        ThrottleChart.GraphPane.YAxis.Scale.Max = 100
        ThrottleChart.GraphPane.YAxis.Scale.MajorStep = 5
        ThrottleChart.GraphPane.YAxis.Scale.MinorStep = 1

        ' Keeps the font sizes above in fixed points, so they do not grow or shrink when the chart
        ' control is resized.
        ThrottleChart.GraphPane.IsFontsScaled = False

        ' Clearing both lists stops repeated calls from stacking curves and marker lines; it also
        ' means v1 and v2 are recreated at x = 0 on every rebuild.
        ThrottleChart.GraphPane.CurveList.Clear()
        ThrottleChart.GraphPane.GraphObjList.Clear()

        ' The sort order groups rows race by race and lap by lap, with points in time order; the
        ' grouping loop below relies on this.
        PaceDataRows = MyDB.Pacers.PaceData.Select(String.Format("ID>0 AND CarID={0} AND TrackID={1}", CarID, TrackID), "RaceStart ASC, LapID ASC, TimeOffset ASC")

        ' Needs at least one row. With no recorded rows, no lap curve is drawn and the
        ' recorded-data buttons are disabled.
        If PaceDataRows.GetUpperBound(0) >= 0 Then

            ' New Date() and -1 can never match a real row, so the first row always opens a new
            ' curve.
            CurrentRaceStart = New Date()
            CurrentLap = -1
            myPointList = Nothing
            For i = 0 To PaceDataRows.GetUpperBound(0)
                ' A change in either RaceStart or LapID ends the current lap. For example, three
                ' rows of lap 1 followed by two of lap 2 give curve "1" with three points, added
                ' here, and curve "2" with two points, added after the loop.
                If CurrentRaceStart <> PaceDataRows(i)("RaceStart") Or CurrentLap <> PaceDataRows(i)("LapID") Then
                    If myPointList IsNot Nothing Then
                        ' The curve is labelled with its lap number, gets the next rotated colour,
                        ' and is made unselectable, so only the Average curve reacts to the mouse.
                        CurrentCurve = ThrottleChart.GraphPane.AddCurve(CurrentLap, myPointList, PointColour, SymbolType.None)
                        CurrentCurve.Line.Width = 1
                        CurrentCurve.Line.Style = DashStyle.Dot
                        CurrentCurve.IsSelectable = False
                    End If

                    myPointList = New PointPairList
                    PointColour = colourRotator.NextColor
                    CurrentRaceStart = PaceDataRows(i)("RaceStart")
                    CurrentLap = PaceDataRows(i)("LapID")
                End If

                ' Raw throttle is stored on a 0 to 63 scale and drawn as a percentage: 63 becomes
                ' 100 and 32 becomes about 50.8.
                myPointList.Add(PaceDataRows(i)("TimeOffset"), PaceDataRows(i)("Throttle") * 100 / 63)
            Next
            ' The loop only adds a curve when the next lap begins, so the last lap's points have
            ' to be added here.
            CurrentCurve = ThrottleChart.GraphPane.AddCurve(CurrentLap, myPointList, PointColour, SymbolType.None)
            CurrentCurve.Line.Width = 1
            CurrentCurve.Line.Style = DashStyle.Dot
            CurrentCurve.IsSelectable = False

            ClearDataBtn.Enabled = True
            NormaliseBtn.Enabled = True

        Else

            ClearDataBtn.Enabled = False
            NormaliseBtn.Enabled = False

        End If

        ' A saved override (rows with ID 0) takes precedence; the computed average is only drawn
        ' when there is no override.
        If MyDB.Pacers.PaceData.Compute("COUNT(ID)", String.Format("ID=0 AND CarID={0} AND TrackID={1}", pCarID, pTrackID)) > 0 Then
            myPointList = New PointPairList
            PointColour = colourRotator.NextColor

            PaceDataRows = MyDB.Pacers.PaceData.Select(String.Format("ID=0 AND CarID={0} AND TrackID={1}", pCarID, pTrackID))
            For Each myRow In PaceDataRows
                ' The point's Z value carries the lane-change flag (1 or 0), and the "Average" tag
                ' is what the mouse and context-menu handlers test to decide whether a point can
                ' be edited.
                If myRow("LaneChange") Then
                    myPointList.Add(myRow("TimeOffset"), myRow("Throttle") * 100 / 63, 1, "Average")
                Else
                    myPointList.Add(myRow("TimeOffset"), myRow("Throttle") * 100 / 63, 0, "Average")
                End If

            Next

            CurrentCurve = ThrottleChart.GraphPane.AddCurve("Average", myPointList, Color.Red, SymbolType.Square)
            CurrentCurve.Line.Width = 2
            CurrentCurve.Line.Style = DashStyle.Solid
            CurrentCurve.IsSelectable = True
            ' With GradientByZ over the range 0 to 1, points with Z 0 are drawn red and
            ' lane-change points with Z 1 blue, on both the line and the square symbols.
            FillObj = New Fill(Color.Red, Color.Blue)
            FillObj.Type = FillType.GradientByZ
            FillObj.RangeMin = 0
            FillObj.RangeMax = 1
            FillObj.RangeDefault = 0
            CurrentCurve.Line.GradientFill = FillObj
            CurrentCurve.Symbol.Fill = FillObj
            CurrentCurve.Symbol.Border.GradientFill = FillObj

            ' Only an existing override can be cleared, so this button is enabled in this branch
            ' alone.
            ClearOverrideBtn.Enabled = True

        ElseIf MyDB.Pacers.PaceData.Compute("COUNT(ID)", String.Format("ID>0 AND CarID={0} AND TrackID={1}", pCarID, pTrackID)) > 0 Then
            myPointList = New PointPairList
            PointColour = colourRotator.NextColor
            PaceDuration = MyDB.Pacers.GetMaxTime(CarID, TrackID)
            ' Samples the combined throttle every 0.025 s from 0 to the longest recorded time,
            ' both ends included; a 10 s duration gives 401 points.
            For AverageTime = 0 To PaceDuration Step 0.025
                ' The 64 and 128 bits are cleared before the value is scaled to a percentage, and
                ' every sampled point starts with Z 0 (no lane change).
                ThrottleValue = MyDB.Pacers.GetThrottle(CarID, TrackID, AverageTime, MyPB.PBType) And Not 64 And Not 128
                myPointList.Add(Convert.ToDouble(AverageTime), ThrottleValue * 100 / 63, 0, "Average")
            Next

            CurrentCurve = ThrottleChart.GraphPane.AddCurve("Average", myPointList, Color.Red, SymbolType.Square)
            CurrentCurve.Line.Width = 2
            CurrentCurve.Line.Style = DashStyle.Solid
            CurrentCurve.IsSelectable = True
            FillObj = New Fill(Color.Red, Color.Blue)
            FillObj.Type = FillType.GradientByZ
            FillObj.RangeMin = 0
            FillObj.RangeMax = 1
            FillObj.RangeDefault = 0
            CurrentCurve.Line.GradientFill = FillObj
            CurrentCurve.Symbol.Fill = FillObj
            CurrentCurve.Symbol.Border.GradientFill = FillObj

            ClearOverrideBtn.Enabled = False

        Else
            ClearOverrideBtn.Enabled = False

        End If

        ' Green playback marker drawn behind the curves. XScaleYChartFraction puts X in seconds
        ' and Y from 0 to 1 of the chart height, so the line always spans the full plot
        ' vertically.
        vplay = New LineObj(Color.Green, 0, 0, 0, 1)
        vplay.Location.CoordinateFrame = CoordType.XScaleYChartFraction
        vplay.Tag = "VPLAY"
        vplay.ZOrder = ZOrder.E_BehindCurves
        ThrottleChart.GraphPane.GraphObjList.Add(vplay)

        ' v1 and v2 are the blue range markers; points whose X lies between them are edited
        ' together by dragging and by the lane-change toggle.
        v1 = New LineObj(Color.Blue, 0, 0, 0, 1)
        v1.Location.CoordinateFrame = CoordType.XScaleYChartFraction
        v1.Tag = "V1"
        ThrottleChart.GraphPane.GraphObjList.Add(v1)

        v2 = New LineObj(Color.Blue, 0, 0, 0, 1)
        v2.Location.CoordinateFrame = CoordType.XScaleYChartFraction
        v2.Tag = "V2"
        ThrottleChart.GraphPane.GraphObjList.Add(v2)

        ' AxisChange recalculates the auto-scaled axis and the chart rectangle; the text box
        ' placement below reads that rectangle.
        ThrottleChart.AxisChange()
        ThrottleChart.Refresh()

        ' Pins the usage text 25 pixels below the top of the plot area and 10 pixels inside its
        ' right edge.
        UsageTextBox.Top = ThrottleChart.GraphPane.Chart.Rect.Top + 25
        UsageTextBox.Left = ThrottleChart.GraphPane.Chart.Rect.Right - 10 - UsageTextBox.Width

        SaveBtn.Enabled = False

    End Sub

    ''' <summary>
    ''' Applies the drag one last time at the release position and marks the curve as changed;
    ''' returning True stops ZedGraph's default mouse-up handling.
    ''' </summary>
    Private Function MouseUpHandler(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean Handles ThrottleChart.MouseUpEvent

        ' dragObj is only set by MouseDownHandler, so a release without a prior hit on a marker or
        ' an Average point falls through to False.
        If e.Button = MouseButtons.Left AndAlso dragObj IsNot Nothing Then
            If dragObj.GetType Is GetType(LineObj) Then
                Dim v As LineObj = DirectCast(dragObj, LineObj)

                Dim x, y As Double
                ThrottleChart.GraphPane.ReverseTransform(e.Location, x, y)
                ' Marker lines are kept between 0 s and the longest recorded time for this car and
                ' track.
                If x < 0 Then
                    x = 0
                ElseIf x > Convert.ToDouble(MyDB.Pacers.GetMaxTime(CarID, TrackID)) Then
                    x = Convert.ToDouble(MyDB.Pacers.GetMaxTime(CarID, TrackID))
                End If
                v.Location.X = x
                v.Location.X1 = x
                ThrottleChart.Refresh()
                Return True

            ElseIf dragObj.GetType Is GetType(PointPair) Then
                Dim p As PointPair = DirectCast(dragObj, PointPair)

                Dim x1, x2, x, y As Double
                Dim i As Integer
                ' Min and Max make the range work whichever way round v1 and v2 have been dragged.
                x1 = Math.Min(v1.Location.X, v2.Location.X)
                x2 = Math.Max(v1.Location.X, v2.Location.X)
                ThrottleChart.GraphPane.ReverseTransform(e.Location, x, y)
                If y < 0 Then
                    y = 0
                ElseIf y > 100 Then
                    y = 100
                End If
                ' Throttle percentages are clamped to 0 to 100 and rounded to whole numbers, so
                ' 57.6 becomes 58.
                y = Math.Round(y)
                ' A point inside the marker range moves every Average point in that range to the
                ' same height; a point outside it moves only itself.
                If p.X >= x1 AndAlso p.X <= x2 Then
                    For i = 0 To ThrottleChart.GraphPane.CurveList("Average").Points.Count - 1
                        If ThrottleChart.GraphPane.CurveList("Average").Points(i).X >= x1 AndAlso ThrottleChart.GraphPane.CurveList("Average").Points(i).X <= x2 Then
                            ThrottleChart.GraphPane.CurveList("Average").Points(i).Y = y
                        End If
                    Next
                    ' Save is enabled only on release; the live updates in MouseMoveHandler do not
                    ' enable it.
                    SaveBtn.Enabled = True
                Else
                    p.Y = y
                    SaveBtn.Enabled = True
                End If
                ThrottleChart.Refresh()
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' While dragging, it moves the picked marker or point live with the same clamping as
    ''' MouseUpHandler; with no button pressed, it only changes the cursor over items that can be
    ''' edited.
    ''' </summary>
    Private Function MouseMoveHandler(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean Handles ThrottleChart.MouseMoveEvent
        Dim newPoint As PointPair
        Dim v As LineObj
        Dim x1, x2, x, y As Double
        Dim i As Integer
        Dim p As Object = Nothing
        Dim c As LineItem
        Dim ptIndex As Integer

        If e.Button = MouseButtons.Left AndAlso dragObj IsNot Nothing Then
            If dragObj.GetType Is GetType(LineObj) Then
                ' If the mouse is being dragged and the dragged had previously been identified as an LINEOBJ,
                ' then move the object and force a redraw

                v = DirectCast(dragObj, LineObj)

                ' VSplit signals a horizontal drag of a marker line and HSplit a vertical drag of
                ' a throttle point, matching the cursors set in MouseDownHandler.
                Cursor.Current = Cursors.VSplit
                ThrottleChart.GraphPane.ReverseTransform(e.Location, x, y)
                If x < 0 Then
                    x = 0
                End If
                If x > Convert.ToDouble(MyDB.Pacers.GetMaxTime(CarID, TrackID)) Then
                    x = Convert.ToDouble(MyDB.Pacers.GetMaxTime(CarID, TrackID))
                End If

                v.Location.X = x
                v.Location.X1 = x

                ThrottleChart.Refresh()
                Return True

            ElseIf dragObj.GetType Is GetType(PointPair) Then
                ' If the mouse is being dragged and the dragged had previously been identified as an point,
                ' then move the point and force a redraw

                newPoint = DirectCast(dragObj, PointPair)

                Cursor.Current = Cursors.HSplit
                x1 = Math.Min(v1.Location.X, v2.Location.X)
                x2 = Math.Max(v1.Location.X, v2.Location.X)
                ThrottleChart.GraphPane.ReverseTransform(e.Location, x, y)
                If y < 0 Then
                    y = 0
                ElseIf y > 100 Then
                    y = 100
                End If
                y = Math.Round(y)
                ' Same range rule as in MouseUpHandler, applied on every move so the curve follows
                ' the mouse.
                If newPoint.X >= x1 AndAlso newPoint.X <= x2 Then
                    For i = 0 To ThrottleChart.GraphPane.CurveList("Average").Points.Count - 1
                        If ThrottleChart.GraphPane.CurveList("Average").Points(i).X >= x1 AndAlso ThrottleChart.GraphPane.CurveList("Average").Points(i).X <= x2 Then
                            ThrottleChart.GraphPane.CurveList("Average").Points(i).Y = y
                        End If
                    Next
                Else
                    newPoint.Y = y
                End If
                ThrottleChart.Refresh()
                Return True
            End If


        ElseIf e.Button = MouseButtons.None Then
            ' If the mouse button is not pressed, see if the mouse is hovered on a CurveItem.
            ' If the mouse is hovered on a CurveItem, then change the cursor

            Using g As Graphics = Me.CreateGraphics
                ' FindNearestObject fills p with the object under the cursor and, for a curve,
                ' ptIndex with the point index; ptIndex is below 0 when no single point was hit.
                ThrottleChart.GraphPane.FindNearestObject(e.Location, g, p, ptIndex)
            End Using

            If p IsNot Nothing Then
                If p.GetType Is GetType(LineObj) Then
                    v = CType(p, LineObj)
                    ' Only the two range markers can be dragged; the playback marker is tagged
                    ' "VPLAY" and is ignored here.
                    If v.Tag = "V1" OrElse v.Tag = "V2" Then
                        Cursor.Current = Cursors.VSplit
                        Return True
                    End If

                ElseIf p.GetType Is GetType(LineItem) AndAlso ptIndex >= 0 Then
                    c = DirectCast(p, LineItem)
                    ' Recorded lap curves carry no "Average" tag on their points, so only the
                    ' editable curve changes the cursor.
                    If c.Points(ptIndex).Tag = "Average" Then
                        Cursor.Current = Cursors.HSplit
                        Return True
                    End If
                End If
            End If
        End If

        ' False causes ZedGraph to handle the message exactly as it always would
        Return False
    End Function
    ''' <summary>
    ''' Records what the left button pressed on in dragObj for the move and up handlers; every other
    ''' press clears dragObj, so nothing is dragged afterwards.
    ''' </summary>
    Private Function MouseDownHandler(ByVal sender As ZedGraphControl, ByVal e As MouseEventArgs) As Boolean Handles ThrottleChart.MouseDownEvent
        Dim v As LineObj
        Dim p As Object = Nothing
        Dim c As LineItem
        Dim ptIndex As Integer

        If e.Button = MouseButtons.Left Then
            ' See if the the mouse is over a LINEOBJ object

            Using g As Graphics = Me.CreateGraphics
                ThrottleChart.GraphPane.FindNearestObject(e.Location, g, p, ptIndex)
            End Using

            If p IsNot Nothing Then
                If p.GetType Is GetType(LineObj) Then
                    v = CType(p, LineObj)
                    If v.Tag = "V1" OrElse v.Tag = "V2" Then
                        ' When the LINEOBJ is clicked, set the cursor to the VSplit type
                        ' and record the object that was clicked by assigning it to
                        ' a class-level variable
                        Cursor.Current = Cursors.VSplit
                        dragObj = v

                        Return True
                    End If
                ElseIf p.GetType Is GetType(LineItem) AndAlso ptIndex >= 0 Then
                    ' Record the clicked point in the class-level variable
                    ' so it can be dragged by the mouse move handler
                    c = DirectCast(p, LineItem)
                    If c.Points(ptIndex).Tag = "Average" Then
                        Cursor.Current = Cursors.HSplit
                        ' The PointPair itself is stored, so later handlers change the point in
                        ' the curve's list directly.
                        dragObj = c.Points(ptIndex)

                        Return True
                    End If
                End If
            End If
        End If
        ' Also runs for right and middle presses, so a drag can only begin with the left button.
        dragObj = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Index of the Average point the context menu was opened on, or -1 when the menu was not
    ''' opened on such a point.
    ''' </summary>
    Dim clickItem As Integer
    ''' <summary>
    ''' Holds a LineObj or a PointPair picked on mouse-down, or Nothing when no drag is under way.
    ''' </summary>
    Dim dragObj As Object
    ''' <summary>
    ''' v1 and v2 are the range markers and vplay the playback marker; UpdateChart recreates all
    ''' three on each rebuild.
    ''' </summary>
    Dim v1 As LineObj
    Dim v2 As LineObj
    Dim vplay As LineObj
    ''' <summary>
    ''' Replaces the chart's context menu with a single "Lane Change" item when the right-click
    ''' lands on an Average point, and otherwise leaves ZedGraph's default menu in place.
    ''' </summary>
    Private Sub ContextMenuBuilderEventHandler(ByVal sender As ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraphControl.ContextMenuObjectState) Handles ThrottleChart.ContextMenuBuilder

        Dim p As Object = Nothing
        Dim ptIndex As Integer

        ' You cannot change the context menu by checking objState in the ContextMenuBuilder event handler.  
        ' The context menu is set after the event handler returns.  
        ' So, change the contextmenu to the desired state before the click even happens
        Using g As Graphics = Me.CreateGraphics
            ThrottleChart.GraphPane.FindNearestObject(mousePt, g, p, ptIndex)
        End Using

        If p IsNot Nothing Then
            ' The ptIndex check has to come before the Points lookup, because a negative index
            ' would throw.
            If p.GetType Is GetType(LineItem) AndAlso ptIndex >= 0 AndAlso CType(p, LineItem).Points(ptIndex).Tag = "Average" Then

                ' Store the clicked point index in a class-level variable
                ' so it can be used by the menu item handler
                clickItem = ptIndex

                ' Clear out the existing menu
                menuStrip.Items.Clear()

                ' Add the lane change menu item
                Dim menuItem As ToolStripMenuItem = menuStrip.Items.Add("Lane Change", Nothing, AddressOf ToggleLaneChange)

                ' Use "Checked" to indicate whether this point is a lane change
                If ThrottleChart.GraphPane.CurveList("Average").Points(clickItem).Z = 1 Then
                    ' The check mark shows the clicked point's current lane-change flag, held in
                    ' its Z value.
                    menuItem.Checked = True
                Else
                    menuItem.Checked = False
                End If

            Else
                clickItem = -1

            End If
        Else
            clickItem = -1

        End If
    End Sub
    ''' <summary>
    ''' Flips the lane-change flag of the clicked point. If that point lies between the markers, the
    ''' whole range takes the flipped value of the clicked point: clicking a point with Z 0 sets Z 1
    ''' on every point in the range, whatever their own values were.
    ''' </summary>
    Private Sub ToggleLaneChange()
        If clickItem >= 0 Then
            Dim x1, x2 As Double
            x1 = Math.Min(v1.Location.X, v2.Location.X)
            x2 = Math.Max(v1.Location.X, v2.Location.X)
            Dim z As Integer = ThrottleChart.GraphPane.CurveList("Average").Points(clickItem).Z
            If ThrottleChart.GraphPane.CurveList("Average").Points(clickItem).X >= x1 AndAlso ThrottleChart.GraphPane.CurveList("Average").Points(clickItem).X <= x2 Then
                Dim i As Integer
                For i = 0 To ThrottleChart.GraphPane.CurveList("Average").Points.Count - 1
                    If ThrottleChart.GraphPane.CurveList("Average").Points(i).X >= x1 AndAlso ThrottleChart.GraphPane.CurveList("Average").Points(i).X <= x2 Then
                        ThrottleChart.GraphPane.CurveList("Average").Points(i).Z = 1 - z
                    End If
                    SaveBtn.Enabled = True
                Next
            Else
                ThrottleChart.GraphPane.CurveList("Average").Points(clickItem).Z = 1 - z
                SaveBtn.Enabled = True
            End If
            ThrottleChart.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Moves the playback marker to the current pace time about every 50 ms while animation is on.
    ''' </summary>
    Private Sub GraphTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles GraphTimer.Tick

        ' Stopping the timer during the update and starting it again afterwards keeps ticks from
        ' piling up while a redraw is slow.
        GraphTimer.Stop()

        ' vplay only exists once UpdateChart has run, and it is the only code that adds curves, so
        ' a non-empty curve list means the marker is there to move.
        If ThrottleChart.GraphPane.CurveList.Count > 0 Then
            vplay.Location.X = Convert.ToDouble(MyDB.Pacers.CurrentTime)
            ThrottleChart.Refresh()
        End If

        GraphTimer.Start()

    End Sub

    Private Sub AnimateCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles AnimateCheckBox.CheckedChanged

        If AnimateCheckBox.Checked Then
            ' 50 ms gives about 20 marker updates per second.
            GraphTimer.Interval = 50
            GraphTimer.Start()
        Else
            GraphTimer.Stop()
        End If

    End Sub

    ''' <summary>
    ''' Deletes only the recorded laps (ID above 0) for the current car and track; a saved override
    ''' with ID 0 is kept.
    ''' </summary>
    Private Sub ClearDataBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearDataBtn.Click
        Dim RecordRows() As DataRow
        Dim myrow As DataRow

        If CarID > 0 And TrackID > 0 Then
            If MessageBox.Show("Are you sure you want to delete the recorded data?", "Delete Recordings", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then

                RecordRows = MyDB.Pacers.PaceData.Select(String.Format("CarID={0} AND TrackID={1} AND ID>0", CarID, TrackID))
                For Each myrow In RecordRows
                    ' Rows.Remove takes the rows out of the table entirely instead of marking them
                    ' as deleted.
                    MyDB.Pacers.PaceData.Rows.Remove(myrow)
                Next

                UpdateChart()
            End If
        End If

    End Sub

    ''' <summary>
    ''' SaveBtn doubles as the unsaved-changes flag, since UpdateChart always disables it and the
    ''' edit handlers enable it.
    ''' </summary>
    Private Sub RefreshChartBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshChartBtn.Click

        If SaveBtn.Enabled Then
            If MessageBox.Show("Are you sure you want to discard your changes?", "Discard Changes", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If

        UpdateChart()

    End Sub

    ''' <summary>
    ''' Asks before discarding edits, lets MyDB.Pacers.Normalise rework this car and track's data,
    ''' then redraws from the stored rows.
    ''' </summary>
    Private Sub NormaliseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NormaliseBtn.Click
        If SaveBtn.Enabled Then
            If MessageBox.Show("Are you sure you want to discard your changes?", "Discard Changes", MessageBoxButtons.YesNo) = DialogResult.No Then Exit Sub
        End If

        If CarID > 0 And TrackID > 0 Then
            MyDB.Pacers.Normalise(CarID, TrackID)
        End If

        UpdateChart()
    End Sub

    ''' <summary>
    ''' Replaces the stored override for the current car and track with the Average curve as it is
    ''' now drawn, then redraws; the redraw takes the override branch of UpdateChart and disables
    ''' Save again.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveBtn.Click
        Dim i As Integer
        ' Walking the rows backwards keeps RemoveAt from shifting rows that have not been checked
        ' yet.
        For i = MyDB.Pacers.PaceData.Rows.Count - 1 To 0 Step -1
            If MyDB.Pacers.PaceData.Rows(i)("TrackID") = pTrackID And MyDB.Pacers.PaceData.Rows(i)("CarID") = pCarID And MyDB.Pacers.PaceData.Rows(i)("ID") = 0 Then
                MyDB.Pacers.PaceData.Rows.RemoveAt(i)
            End If
        Next
        Dim myRow As DataRow
        ' Every saved point shares one RaceStart value, and ID 0 with LapID 0 marks the rows as
        ' override data rather than a recorded lap.
        Dim RaceStartTime As Date = Now
        For i = 0 To ThrottleChart.GraphPane.CurveList("Average").Points.Count - 1
            myRow = MyDB.Pacers.PaceData.NewRow
            myRow("TrackID") = pTrackID
            myRow("CarID") = pCarID
            myRow("RaceStart") = RaceStartTime
            myRow("ID") = 0
            myRow("LapID") = 0
            myRow("TimeOffset") = ThrottleChart.GraphPane.CurveList("Average").Points(i).X
            ' Converts the percentage back to the 0 to 63 scale; a Y of 50 gives 31.5, which CInt
            ' rounds to 32.
            myRow("Throttle") = CInt(ThrottleChart.GraphPane.CurveList("Average").Points(i).Y * 63 / 100)
            If ThrottleChart.GraphPane.CurveList("Average").Points(i).Z = 0 Then
                myRow("LaneChange") = False
            Else
                myRow("LaneChange") = True
            End If
            myRow("Brake") = False

            MyDB.Pacers.PaceData.Rows.Add(myRow)

        Next

        UpdateChart()

    End Sub

    ''' <summary>
    ''' Deletes the override rows (ID 0) after confirmation; the redraw then falls back to the
    ''' computed average when recordings exist.
    ''' </summary>
    Private Sub ClearOverrideBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ClearOverrideBtn.Click
        Dim i As Integer

        If MessageBox.Show("Are you sure you want to delete the manual override data?", "Delete Manual Override", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            For i = MyDB.Pacers.PaceData.Rows.Count - 1 To 0 Step -1
                If MyDB.Pacers.PaceData.Rows(i)("TrackID") = pTrackID And MyDB.Pacers.PaceData.Rows(i)("CarID") = pCarID And MyDB.Pacers.PaceData.Rows(i)("ID") = 0 Then
                    MyDB.Pacers.PaceData.Rows.RemoveAt(i)
                End If
            Next
            UpdateChart()
        End If
    End Sub

    ''' <summary>
    ''' Records the dock state before hiding and unchecks the main menu entry, so Show can restore
    ''' both.
    ''' </summary>
    Public Overloads Sub Hide()
        pLastDockState = Me.DockState
        frmMain.PaceEditToolStripMenuItem.Checked = False
        Me.DockState = DockState.Hidden
        MyBase.Hide()
    End Sub
    Public Overloads Sub Show()
        ' When no dock state has been recorded, such as before the first Hide, the form opens as a
        ' document.
        If pLastDockState = DockState.Unknown Then pLastDockState = DockState.Document
        frmMain.PaceEditToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding instead keeps this form instance, with its car, track and
    ''' chart, available for a later Show.
    ''' </summary>
    Private Sub frmPaceEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub

End Class
