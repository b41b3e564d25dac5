' Builds a round-robin schedule of heats for one event, then saves it as races and entries.
' Loading fills the car, driver, track and race type lists. Each change to the checked cars or
' drivers, the favourite-car option, the rotation option or the marshal count clears the grid and
' rebuilds it through RoundRobin. CarStack records the checked cars in the order they were ticked,
' which decides which car each grid column gets. Create inserts one RACE row per grid row and one
' ENTRY row per filled cell, and adds a tree node for each race under the node of EventID, which
' the caller must set first.
Imports System.IO.Ports
Public Class frmEventWizard
    ''' <summary>
    ''' Used as the EVENTID of every inserted race, and to find the parent tree node tagged "E"
    ''' followed by this number.
    ''' </summary>
    Public EventID As Integer
    ''' <summary>
    ''' Holds CarListBox indices in the order the cars were checked, so grid column X uses
    ''' CarStack(X-1) and column order follows tick order, not list order.
    ''' </summary>
    Private CarStack As List(Of Integer)
    Private Sub frmEventWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarStack = New List(Of Integer)
        CarStack.Clear()
        CarListBox.Items.Clear()
        For Each myCar In MyDB.CarTable.Rows
            CarListBox.Items.Add(New DBListItem(myCar("CARID"), myCar("NAME")))
        Next
        DriverListBox.Items.Clear()
        For Each myDriver In MyDB.DriverTable.Rows
            DriverListBox.Items.Add(New DBListItem(myDriver("DRIVERID"), myDriver("NAME")))
        Next
        TrackListBox.Items.Clear()
        For Each myTrack In MyDB.TrackTable.Rows
            TrackListBox.Items.Add(New DBListItem(myTrack("TRACKID"), myTrack("NAME")))
        Next
        ' Picks the first track so Create has a selected track to read.
        If TrackListBox.Items.Count > 0 Then TrackListBox.SelectedIndex = 0
        TypeListBox.Items.Clear()
        TypeListBox.Items.Add(New DBListItem(Race.TypeValues.Endurance, "Endurance"))
        TypeListBox.Items.Add(New DBListItem(Race.TypeValues.GrandPrix, "Grand Prix"))
        TypeListBox.Items.Add(New DBListItem(Race.TypeValues.Pursuit, "Pursuit"))
        TypeListBox.Items.Add(New DBListItem(Race.TypeValues.Qualify, "Qualify"))
        ' Index 1 is Grand Prix, the default race type.
        TypeListBox.SelectedIndex = 1
        DurationUpDown.Value = 20
        FavouriteCar.Checked = False
        EuroRotateCheckBox.Checked = True
        RaceMarshalls.Value = 0
        RaceGrid.ReadOnly = True
        RaceGrid.AllowUserToAddRows = False
        RaceGrid.AllowUserToDeleteRows = False
        RaceGrid.AllowUserToResizeRows = False
        RaceGrid.AllowUserToOrderColumns = False
        CreateButton.Enabled = False
        ' The grid stays empty and Create stays disabled until a driver check triggers RoundRobin.
        ClearGrid()
    End Sub
    Private Sub RoundRobin()
        'Grid Layout 2014
        'PAIRS
        'A                A
        'B                C
        'C                E
        'D                B
        'E                D
        'F                F
        Dim Car As Integer
        Dim Factor As Integer
        Dim Grid As Integer
        Dim X, Y, DriverCount, TickedDriverCount, RowCount As Integer
        ' Row Factor-1 maps each car slot to a grid column when rotation is on; with 6 cars, slots
        ' 0 to 5 go to columns 1, 3, 5, 6, 4, 2.
        Dim Modifier(,) As Integer = {{1, 0, 0, 0, 0, 0}, {1, 2, 0, 0, 0, 0}, {1, 3, 2, 0, 0, 0}, {1, 3, 4, 2, 0, 0}, {1, 3, 5, 4, 2, 0}, {1, 3, 5, 6, 4, 2}}

        ' Factor is the number of cars per heat: the checked driver count in favourite-car mode,
        ' otherwise the number of checked cars.
        TickedDriverCount = DriverListBox.CheckedItems.Count
        If FavouriteCar.Checked Then
            Factor = TickedDriverCount
        Else
            Factor = CarStack.Count
        End If
        ' Leaving here after ClearGrid keeps Create disabled.
        If Factor = 0 Or TickedDriverCount = 0 Then Exit Sub
        ' Marshals sit out each heat, so no more cars than drivers minus marshals are used; for
        ' example 5 drivers, 4 cars and 2 marshals give Factor 3.
        If Factor > (TickedDriverCount - RaceMarshalls.Value) Then
            Factor = TickedDriverCount - RaceMarshalls.Value
        End If
        If Factor < 1 Then Exit Sub
        ' The grid has only six car columns, numbered 1 to 6.
        If Factor > 6 Then Factor = 6
        DriverCount = Factor * TickedDriverCount
        ' Always equals TickedDriverCount, one heat per driver.
        RowCount = DriverCount / Factor
        ' Column 0 holds the heat number; columns past Factor are blanked so they hold no car.
        ' Outside favourite-car mode a used column's Tag holds that car's key.
        For X = 1 To 6
            If X <= Factor Then
                If FavouriteCar.Checked Then
                    RaceGrid.Columns(X).HeaderText = "Grid #" & X
                    RaceGrid.Columns(X).Tag = Nothing
                Else
                    RaceGrid.Columns(X).HeaderText = "Grid #" & X & ": " & DirectCast(CarListBox.Items(CarStack(X - 1)), DBListItem).Name
                    RaceGrid.Columns(X).Tag = DirectCast(CarListBox.Items(CarStack(X - 1)), DBListItem).Key
                End If
            Else
                RaceGrid.Columns(X).HeaderText = ""
                RaceGrid.Columns(X).Tag = Nothing
            End If
        Next
        For Grid = 0 To RowCount - 1
            RaceGrid.Rows.Add()
            RaceGrid.Rows(Grid).Cells(0).Value = Grid + 1
            For Car = 0 To Factor - 1
                ' Y is (Grid + Car) modulo the driver count, so each heat takes Factor consecutive
                ' drivers and wraps round. With 4 drivers and Factor 3, heat 3 gets drivers 2, 3,
                ' 0, and over all heats each driver fills each slot once.
                Y = Grid + Car
                While Y >= TickedDriverCount
                    Y -= TickedDriverCount
                End While
                If EuroRotateCheckBox.Checked Then
                    ' The cell Tag holds the driver key that Create reads back as DRIVERID.
                    RaceGrid.Rows(Grid).Cells(Modifier(Factor - 1, Car)).Value = DirectCast(DriverListBox.CheckedItems(Y), DBListItem).Name
                    RaceGrid.Rows(Grid).Cells(Modifier(Factor - 1, Car)).Tag = DirectCast(DriverListBox.CheckedItems(Y), DBListItem).Key
                Else
                    RaceGrid.Rows(Grid).Cells(Car + 1).Value = DirectCast(DriverListBox.CheckedItems(Y), DBListItem).Name
                    RaceGrid.Rows(Grid).Cells(Car + 1).Tag = DirectCast(DriverListBox.CheckedItems(Y), DBListItem).Key
                End If
            Next
        Next
        CreateButton.Enabled = True
    End Sub
    Private Sub ClearGrid()
        ' Headers are blanked here, and RoundRobin then resets them for the columns it uses.
        RaceGrid.Rows.Clear()
        For X = 1 To 6
            RaceGrid.Columns(X).HeaderText = ""
        Next
        CreateButton.Enabled = False
    End Sub
    ''' <summary>
    ''' CheckedItems has not changed yet when ItemCheck fires, so RoundRobin works from CarStack,
    ''' which is updated before the rebuild.
    ''' </summary>
    Private Sub CarListBox_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles CarListBox.ItemCheck
        If e.NewValue = CheckState.Unchecked Then
            CarStack.Remove(e.Index)
            ClearGrid()
            RoundRobin()
        Else
            ' The count here excludes the car being ticked, so a seventh car is refused by forcing
            ' its new state back to unchecked.
            If CarListBox.CheckedItems.Count = 6 Then
                e.NewValue = CheckState.Unchecked
            Else
                e.NewValue = CheckState.Checked
                CarStack.Add(e.Index)
                ClearGrid()
                RoundRobin()
            End If
        End If
    End Sub
    Private Sub DriverListBox_ItemCheck(sender As System.Object, e As System.EventArgs) Handles DriverListBox.ItemCheck
        ' ItemCheck fires before CheckedItems changes, so the grid is rebuilt once the check applies.
        Me.BeginInvoke(New MethodInvoker(Sub()
                                             ClearGrid()
                                             RoundRobin()
                                         End Sub))
    End Sub
    ''' <summary>
    ''' Rotation only moves drivers between columns, but the grid is still rebuilt from scratch.
    ''' </summary>
    Private Sub EuroRotateCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles EuroRotateCheckBox.CheckedChanged
        ClearGrid()
        RoundRobin()
    End Sub
    ''' <summary>
    ''' Changing the marshal count can change Factor, so the grid is rebuilt.
    ''' </summary>
    Private Sub RaceMarshalls_ValueChanged(sender As System.Object, e As System.EventArgs) Handles RaceMarshalls.ValueChanged
        ClearGrid()
        RoundRobin()
    End Sub
    ''' <summary>
    ''' This switches Factor between the driver count and the car count, so the grid is rebuilt.
    ''' </summary>
    Private Sub FavouriteCar_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles FavouriteCar.CheckedChanged
        ClearGrid()
        RoundRobin()
    End Sub
    Private Sub CancelButton_Click(sender As System.Object, e As System.EventArgs) Handles CancelButton.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub CreateButton_Click(sender As System.Object, e As System.EventArgs) Handles CreateButton.Click
        Dim FavouriteItem As New DBListItem
        ' Create does nothing when no schedule has been built.
        If RaceGrid.Rows.Count = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Dim ControllerID, race, Car, CarID, Index, X, DriverID, mode, Duration, Track As Integer
        Dim MyCommand As SQLite.SQLiteCommand
        Dim RaceName As String
        Dim RaceParent As RaceTreeNode
        Dim NewNode As RaceTreeNode
        Dim myCar As DataRow
        Track = DirectCast(TrackListBox.SelectedItem, DBListItem).Key
        mode = DirectCast(TypeListBox.SelectedItem, DBListItem).Key
        Duration = DurationUpDown.Value
        ' New race nodes are attached under the tree node tagged with this event's id.
        RaceParent = frmRaceManager.RaceTree.Root.FindChildNodeByTag(Of RaceTreeNode)("E" & EventID)
        ' Each grid row becomes one race, named by its row number starting at 1.
        For race = 0 To RaceGrid.Rows.Count - 1
            RaceName = "Race " & (race + 1)
            MyCommand = MyDB.Connection.CreateCommand
            MyCommand.CommandText = "INSERT INTO RACE(RACEID,EVENTID,TRACKID,NAME,MODE,DURATION,ACTIVE,HASRUN) VALUES(NULL,@EventID,@TrackID,@RaceName,@Mode,@Duration,@Active,@HasRun)"
            MyCommand.Parameters.Add("EventID", DbType.String).Value = EventID
            MyCommand.Parameters.Add("TrackID", DbType.Int16).Value = Track
            MyCommand.Parameters.Add("RaceName", DbType.String).Value = RaceName
            MyCommand.Parameters.Add("Mode", DbType.Int16).Value = mode
            MyCommand.Parameters.Add("Duration", DbType.Int16).Value = Duration
            MyCommand.Parameters.Add("Active", DbType.Boolean).Value = False
            MyCommand.Parameters.Add("HasRun", DbType.Boolean).Value = False
            MyCommand.ExecuteNonQuery()
            MyCommand.Dispose()
            ' The new row's id becomes the RACEID of this race's entries and the key of its tree
            ' node.
            Index = MyDB.LastRowID
            NewNode = New RaceTreeNode(RaceTreeNode.NodeTypes.RaceType, Index, RaceName, mode, Duration, False, False, Nothing, Track)
            RaceParent.Nodes.Add(NewNode)
            NewNode.Image = frmRaceManager.ImageList.Images("G")
            For Car = 1 To 6
                ' A cell is saved only if it holds a driver and, outside favourite-car mode, its
                ' column has a car; columns beyond Factor hold neither.
                If (RaceGrid.Rows(race).Cells(Car).Tag IsNot Nothing) And (FavouriteCar.Checked Or (RaceGrid.Columns(Car).Tag IsNot Nothing)) Then
                    DriverID = RaceGrid.Rows(race).Cells(Car).Tag
                    If Not FavouriteCar.Checked Then
                        CarID = RaceGrid.Columns(Car).Tag
                    Else
                        ' In favourite-car mode the car comes from the driver's FAVOURITECARID. If
                        ' that car is not found, the first car in the table is used.
                        myCar = MyDB.DriverTable.Rows.Find(DriverID)
                        myCar = MyDB.CarTable.Rows.Find(myCar("FAVOURITECARID"))
                        If myCar IsNot Nothing Then
                            CarID = myCar("CARID")
                        Else
                            If MyDB.CarTable.Rows.Count > 0 Then
                                myCar = MyDB.CarTable.Rows(0)
                                CarID = myCar("CARID")
                            End If
                        End If
                    End If

                    MyCommand = MyDB.Connection.CreateCommand
                    MyCommand.CommandText = _
                        "INSERT INTO ENTRY(ENTRYID,RACEID,CONTROLLERID,DRIVERID,CARID,STARTFUEL,STARTDELAY,STARTPOSITION,FINISHPOSITION) VALUES(NULL,@RaceID,@ControllerID,@DriverID,@CarID,@StartFuel,@StartDelay,@StartPosition,@FinishPosition)"
                    MyCommand.Parameters.Add("RaceID", DbType.Int16).Value = Index
                    ' The controller is the grid column, except in favourite-car mode with at most
                    ' six drivers. There it is the driver's place in the checked list plus one, so
                    ' a driver keeps one controller in every heat; for example the third checked
                    ' driver always gets controller 3.
                    If (Not FavouriteCar.Checked) Or (DriverListBox.CheckedItems.Count > 6) Then
                        ControllerID = Car
                    Else
                        For X = 0 To DriverListBox.CheckedItems.Count - 1 Step 1
                            If DirectCast(DriverListBox.CheckedItems(X), DBListItem).Key = DriverID Then
                                ControllerID = X + 1
                                Exit For
                            End If
                        Next
                    End If
                    MyCommand.Parameters.Add("ControllerID", DbType.Int16).Value = ControllerID
                    MyCommand.Parameters.Add("DriverID", DbType.Int16).Value = DriverID
                    MyCommand.Parameters.Add("CarID", DbType.Int16).Value = CarID
                    MyCommand.Parameters.Add("StartFuel", DbType.Int16).Value = 100
                    MyCommand.Parameters.Add("StartDelay", DbType.Int16).Value = 0
                    ' The start position is the grid column, 1 to 6, after any rotation.
                    MyCommand.Parameters.Add("StartPosition", DbType.Int16).Value = Car
                    MyCommand.Parameters.Add("FinishPosition", DbType.Int16).Value = DBNull.Value
                    MyCommand.ExecuteNonQuery()
                    MyCommand.Dispose()
                End If
            Next
        Next
        ' Expands the event node so the new races show in the manager's tree.
        RaceParent.Expanded = True
        Cursor.Current = Cursors.Default
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
