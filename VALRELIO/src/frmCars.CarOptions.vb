Option Explicit On

Imports GALDALOR.Instruments.AGauge
Imports LBSoft.IndustrialCtrls.Knobs
Imports ZedGraph

Partial Public Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Car Options"
    'Duplicate a car (copy the current car record)
    Private Sub DuplicateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateButton.Click

        Dim CarPicture As Byte()
        Dim CarColour As Long
        Dim CarName As String
        Dim CarNotes As String
        Dim FuelBurnRate As Integer
        Dim FuelTankSize As Integer
        Dim FullTankSpeed As Integer
        Dim SafetySpeed As Integer
        Dim mLapSound As String
        Dim ChipType As Integer
        Dim tp As Throttle.ThrottleProfile
        Dim tm As Integer
        Dim ts As Double
        Dim tx As Integer

        'Picture must be handled differently
        If Not IsDBNull(CarSource.Current("PICTURE")) Then
            CarPicture = DirectCast(CarSource.Current("PICTURE"), Byte())
        Else
            CarPicture = Nothing
        End If

        'Get the colour - so we can sort it out later
        CarColour = CLng(CarSource.Current("COLOUR"))

        'for name..  check if name exists, if it does add copy of to the name, else give it a name
        If Not IsDBNull(CarSource.Current("NAME")) Then
            CarName = CStr(CarSource.Current("NAME"))
        Else
            CarName = "New Car"
        End If

        If IsDBNull(CarSource.Current("NOTES")) = False Then
            CarNotes = CarSource.Current("NOTES")
        Else
            CarNotes = ""
        End If

        'If they dont exist we shouldnt be able to get to this part of code.
        FuelBurnRate = CarSource.Current("FUELBURNRATE")
        ' Unlike most fields, these two, COLOUR and SAFETYSPEED, have no DBNull check. The source
        ' row must hold values for all four.
        FuelTankSize = CarSource.Current("FUELTANKSIZE")

        'For new cars with no full tank speed (they might change it to create the car)
        If Not IsDBNull(CarSource.Current("FULLTANKSPEED")) Then
            FullTankSpeed = CInt(CarSource.Current("FULLTANKSPEED"))
        Else
            FullTankSpeed = 90
        End If

        SafetySpeed = CInt(CarSource.Current("SAFETYSPEED"))

        If IsDBNull(CarSource.Current("LAPSOUND")) = False Then
            mLapSound = CStr(CarSource.Current("LAPSOUND"))
        Else
            mLapSound = ""
        End If

        If IsDBNull(CarSource.Current("CHIPTYPE")) = False Then
            ChipType = CInt(CarSource.Current("CHIPTYPE"))
        Else
            ChipType = Car.ChipTypes.Standard
        End If

        ' Null throttle fields fall back to Linear, mid 25, slope 1 and max 63, so the copy never
        ' stores null there.
        If Not IsDBNull(CarSource.Current("THROTTLEPROFILE")) Then
            tp = CType(CarSource.Current("THROTTLEPROFILE"), Throttle.ThrottleProfile)
        Else
            tp = Throttle.ThrottleProfile.Linear
        End If
        If Not IsDBNull(CarSource.Current("THROTTLEMID")) Then
            tm = CInt(CarSource.Current("THROTTLEMID"))
        Else
            tm = 25
        End If
        If Not IsDBNull(CarSource.Current("THROTTLESLOPE")) Then
            ts = CDbl(CarSource.Current("THROTTLESLOPE"))
        Else
            ts = 1
        End If
        If Not IsDBNull(CarSource.Current("THROTTLEMAX")) Then
            tx = CInt(CarSource.Current("THROTTLEMAX"))
        Else
            tx = 63
        End If

        'Create The Car         
        CarSource.AddNew()                          'Add New Record

        ' AddNew moves Current to the new blank row, so every source value was copied into locals
        ' above first. From here on, Current refers only to the copy.
        CarSource.Current("CARID") = 0
        CarSource.Current("PICTURE") = CarPicture
        CarSource.Current("COLOUR") = CarColour
        ' Each duplicate adds one more prefix. Duplicating a copy of "Red" gives "Copy of Copy of
        ' Red".
        CarSource.Current("NAME") = "Copy of " + CarName
        CarSource.Current("NOTES") = CarNotes
        CarSource.Current("FUELBURNRATE") = FuelBurnRate
        CarSource.Current("FUELTANKSIZE") = FuelTankSize
        CarSource.Current("FULLTANKSPEED") = FullTankSpeed
        CarSource.Current("SAFETYSPEED") = SafetySpeed
        CarSource.Current("LAPSOUND") = mLapSound
        CarSource.Current("CHIPTYPE") = ChipType
        CarSource.Current("THROTTLEPROFILE") = tp
        CarSource.Current("THROTTLEMID") = tm
        CarSource.Current("THROTTLESLOPE") = ts
        CarSource.Current("THROTTLEMAX") = tx
        CarSource.EndEdit()
        MyDB.Save()
        ' The handler is called directly with Nothing for both arguments, so it must not use
        ' sender or e.
        CarSource_CurrentChanged(Nothing, Nothing)

    End Sub

    'Delete a Car
    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        If MsgBox("Are you sure you want to delete this car?" & Chr(13) & "NOTE: All results for this car will also be deleted", vbYesNo, "Delete Car") = vbYes Then
            CarSource.RemoveCurrent()
            CarSource.EndEdit()
            MyDB.Save()
            CarSource_CurrentChanged(Nothing, Nothing)
        End If
    End Sub

#End Region

#Region "CarList"

    ' Where the mouse went down on a car; the drag starts once it leaves this box with the button held.
    Private CarDragBox As Rectangle = Rectangle.Empty

    Private Sub CarList_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CarList.MouseDown
        Dim i As Integer
        'If there are no items, do nothing; this avoids an error if the list is empty and the user clicks to drag.

        CarDragBox = Rectangle.Empty
        If CarList.Items.Count > 0 Then

            'See what item they clicked on
            i = CarList.IndexFromPoint(e.X, e.Y)

            'So long as there is an item under the mouse...
            If i >= 0 Then
                'Save adjustments before moving to a new car
                MyDB.Save()
                ' Save runs before the selection moves so pending edits stay with the car that was
                ' current.
                CarList.SetSelected(i, True)
                CarDragBox = New Rectangle(e.Location - New Size(SystemInformation.DragSize.Width \ 2, SystemInformation.DragSize.Height \ 2), SystemInformation.DragSize)
            End If
        End If
    End Sub

    Private Sub CarList_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CarList.MouseMove
        Dim DragResults As DragDropEffects
        Dim s As String

        If e.Button = MouseButtons.Left AndAlso Not CarDragBox.IsEmpty AndAlso Not CarDragBox.Contains(e.Location) Then
            CarDragBox = Rectangle.Empty
            'Prefix the car ID of the car clicked with C
            s = "C" & CarSource.Current("CARID")
            ' The payload is "C" plus the car ID, e.g. "C12", offered only as a Link. A drop
            ' target must accept Link and strip the prefix. This reads CarSource.Current, so
            ' it relies on the selection having moved the binding source to the clicked item.
            DragResults = DoDragDrop(s, DragDropEffects.Link)
        End If
    End Sub

#End Region

    Private Sub TableLayoutPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TableLayoutPanel.Resize
        Dim ColWidths() As Integer = TableLayoutPanel.GetColumnWidths
        Dim WidgetWidth As Integer
        Dim WidgetHeight As Integer
        Dim RowHeights() As Integer
        Dim NewWidth As Integer
        Dim NewHeight As Integer

        ' The check below needs at least two columns and two rows, since an upper bound above 0
        ' means two or more entries.
        RowHeights = TableLayoutPanel.GetRowHeights

        'Sanity- in case something screwed up
        If ColWidths.GetUpperBound(0) > 0 And RowHeights.GetUpperBound(0) > 0 Then
            'Safety Speed Dial/Speed Dial area, Resize to widget max size
            WidgetWidth = ColWidths(TableLayoutPanel.GetColumn(CarSafetySpeed))
            WidgetHeight = RowHeights(TableLayoutPanel.GetRow(CarSafetySpeed))
            If WidgetWidth > 0 And WidgetHeight > 0 Then

                'Restrict to a ratio of 7 width to 4 height
                If WidgetWidth < WidgetHeight * 1.75 Then
                    ' A ratio of 1.75 is 7:4. A 350x300 cell gives 350 < 525, so the gauge becomes
                    ' 350x200. A 700x300 cell gives 525x300.
                    NewWidth = WidgetWidth
                    NewHeight = CInt(WidgetWidth / 1.75)
                Else
                    NewWidth = CInt(WidgetHeight * 1.75)
                    NewHeight = WidgetHeight
                End If

                CarSafetySpeed.Width = NewWidth
                CarSafetySpeed.Height = NewHeight

            End If

            'Throttle Graph Area
            WidgetWidth = ColWidths(TableLayoutPanel.GetColumn(TableLayoutPanel2))
            WidgetHeight = RowHeights(TableLayoutPanel.GetRow(TableLayoutPanel2))
            If WidgetWidth > 0 And WidgetHeight > 0 Then

                'Restrict to a square and square knobs
                If WidgetWidth < WidgetHeight Then
                    NewWidth = WidgetWidth
                    NewHeight = NewWidth
                Else
                    NewWidth = WidgetHeight
                    NewHeight = NewWidth
                End If

                ' All three knobs take the smaller side of the TableLayoutPanel2 cell. A 120x90
                ' cell makes each knob 90x90.
                KnobMid.Width = NewWidth
                KnobMid.Height = NewHeight
                KnobSlope.Width = NewWidth
                KnobSlope.Height = NewHeight
                KnobMax.Width = NewWidth
                KnobMax.Height = NewHeight

            End If

        End If

    End Sub

#Region "Car Source"

    'which record is active...update the screen
    Private Sub CarSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles CarSource.ListChanged
        'update the screen based on which record is current
        If CarSource.Count > 0 Then CarSource.Position = e.NewIndex
        FollowListMove(CarSource, CarList, e)
    End Sub

    Private Sub UpdateCarSettings()
        For Each c As Car In MyCars
            ' Every car in MyCars whose CarID matches the current row is reloaded from the
            ' database. If none match, nothing is loaded.
            If c.CarID = CarSource.Current("CARID") Then
                'Have to send ID #
                MyDB.LoadCar(c, CInt(CarSource.Current("CARID")))
            End If
        Next
    End Sub
#End Region

#Region "Throttle Curve"

    Private Sub DrawThrottleGraph()
        ' Both arrays hold eight elements, but only indexes 0 to 6 are filled and seven points go
        ' to the spline.
        Dim DataSpline(7) As Double
        Dim ChipTime(7) As Double
        Dim ReturnValue As Integer
        Dim ChipPercent As Double
        Dim ChipIndex As Integer

        'Throttle Curve Set Up
        Dim ColourWheel As New ColorSymbolRotator
        Dim SourceColour As System.Drawing.Color
        Dim TCList As PointPairList 
        Dim CurGraph As LineItem 

        'Get Rid of everything
        ThrottleGraph.GraphPane.CurveList.Clear()
        ' Both lists are cleared so repeated draws do not stack curves or objects.
        ThrottleGraph.GraphPane.GraphObjList.Clear()

        'Throttle Curve Set Up
        SourceColour = ColourWheel.NextColor

        'Get DB & Current Car
        If MyDB.IsOpen Then
            ' A curve is drawn only when the database is open, a row is current and all four
            ' throttle fields are non-null. Otherwise the pane is still formatted but left empty.
            If IsNothing(CarSource.Current) = False Then

                If IsDBNull(CarSource.Current("THROTTLEPROFILE")) = False Then
                    If IsDBNull(CarSource.Current("THROTTLEMID")) = False Then
                        If IsDBNull(CarSource.Current("THROTTLESLOPE")) = False Then
                            If IsDBNull(CarSource.Current("THROTTLEMAX")) = False Then

                                TCList = New PointPairList
                                ' The loop produces 64 points, one per chip step 0 to 63.
                                For ChipIndex = 0 To 63
                                    Select Case CarSource.Current("THROTTLEPROFILE")
                                        Case Throttle.ThrottleProfile.Linear
                                            'Simple Version
                                            TCList.Add(CDbl(ChipIndex), CDbl(ChipIndex))

                                        Case Throttle.ThrottleProfile.NonLinear

                                            'Note Assumption it is 63 high (ZG Scale)
                                            ChipTime(0) = 0
                                            ' The x knots fall at 0, 15.75, 23.625, 31.5, 39.375,
                                            ' 47.25 and 63.
                                            ChipTime(1) = 25.0 / 100.0 * 63.0
                                            ChipTime(2) = 37.5 / 100.0 * 63.0
                                            ChipTime(3) = 50.0 / 100.0 * 63.0
                                            ChipTime(4) = 62.5 / 100.0 * 63.0
                                            ChipTime(5) = 75.0 / 100.0 * 63.0
                                            ChipTime(6) = 63

                                            DataSpline(0) = 0
                                            ' The knots sit at mid minus or plus one and three
                                            ' slopes. Mid 25 with slope 1 gives 0, 22, 24, 25, 26,
                                            ' 28, then the max. Nothing clamps these values, so a
                                            ' large slope can put a knot below 0 or above the max.
                                            DataSpline(1) = CDbl(CarSource.Current("THROTTLEMID") - (CarSource.Current("THROTTLESLOPE") * 3))
                                            DataSpline(2) = CDbl(CarSource.Current("THROTTLEMID") - CarSource.Current("THROTTLESLOPE"))
                                            DataSpline(3) = CDbl(CarSource.Current("THROTTLEMID"))
                                            DataSpline(4) = CDbl(CarSource.Current("THROTTLEMID") + CarSource.Current("THROTTLESLOPE"))
                                            DataSpline(5) = CDbl(CarSource.Current("THROTTLEMID") + CarSource.Current("THROTTLESLOPE") * 3)
                                            DataSpline(6) = CDbl(CarSource.Current("THROTTLEMAX"))

                                            ReturnValue = XtrFun.Spline(ChipTime(0), DataSpline(0), 7, ChipIndex, ChipPercent)
                                            ' Only return codes 0 and 43 plot the interpolated
                                            ' value, rounded to a whole number by CInt. Any other
                                            ' code plots 0 for that step.
                                            If ReturnValue = 0 Or ReturnValue = 43 Then
                                                TCList.Add(CDbl(ChipIndex), CDbl(CInt(ChipPercent)))
                                            Else
                                                TCList.Add(CDbl(ChipIndex), CDbl(0))
                                            End If
                                        Case Else
                                            'Safety
                                            TCList.Add(CDbl(ChipIndex), CDbl(0))
                                    End Select

                                Next
                                ' The colour is the first one from a new rotator, so the curve
                                ' gets the same colour on every draw.
                                CurGraph = ThrottleGraph.GraphPane.AddCurve("Throttle Curve", TCList, SourceColour, SymbolType.None)
                                CurGraph.Line.Width = 1
                            End If
                        End If
                    End If
                End If
            End If
        End If

        'No Title
        ThrottleGraph.GraphPane.Title.IsVisible = False
        ThrottleGraph.GraphPane.XAxis.Title.IsVisible = False
        ThrottleGraph.GraphPane.YAxis.Title.IsVisible = False

        'Guess I should set this right
        ThrottleGraph.GraphPane.Legend.IsVisible = False

        ThrottleGraph.GraphPane.XAxis.Type = AxisType.Linear
        ThrottleGraph.GraphPane.XAxis.Scale.MajorStep = 10
        ThrottleGraph.GraphPane.XAxis.Scale.MinorStep = 5
        ThrottleGraph.GraphPane.YAxis.Scale.MajorStep = 10
        ThrottleGraph.GraphPane.YAxis.Scale.MinorStep = 5

        ThrottleGraph.GraphPane.XAxis.Scale.Max = 63
        ' With the minimum at 0, the points for every chip step from 0 to 63 are on the visible axis.
        ThrottleGraph.GraphPane.XAxis.Scale.Min = 0
        ThrottleGraph.GraphPane.YAxis.Scale.Max = 63
        ThrottleGraph.GraphPane.YAxis.Scale.Min = 0


        ThrottleGraph.GraphPane.XAxis.MajorGrid.IsVisible = True
        ThrottleGraph.GraphPane.YAxis.MajorGrid.IsVisible = True
        ThrottleGraph.GraphPane.XAxis.Scale.FontSpec.Size = 10
        ThrottleGraph.GraphPane.YAxis.Scale.FontSpec.Size = 10
        ' Fonts stay at 10 points whatever the pane size.
        ThrottleGraph.GraphPane.IsFontsScaled = False

        'Redraw
        ThrottleGraph.AxisChange()
        ' AxisChange runs before Refresh so the fixed 0 to 63 scales and steps are applied to this
        ' redraw.
        ThrottleGraph.Refresh()
    End Sub

#End Region
End Class
