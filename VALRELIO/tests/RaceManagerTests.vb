Public Class RaceManagerTests
    Private Shared ReadOnly People As String() = {"INSERT INTO CAR(NAME) VALUES('Red'),('Blue'),('Green')",
        "INSERT INTO DRIVER(NAME) VALUES('Ann'),('Bob'),('Cy')", "INSERT INTO TRACK(NAME) VALUES('Oval')"}
    Friend Shared ReadOnly OneRace As String() = {"INSERT INTO SERIES(NAME) VALUES('S')", "INSERT INTO EVENT(SERIESID,NAME) VALUES(1,'E')",
        "INSERT INTO RACE(EVENTID,TRACKID,NAME,MODE,DURATION,HASRUN) VALUES(1,1,'Race 1',1,20,1)"}

    ' Add a series and an event, run the wizard for three drivers and three cars: RefreshTree
    ' shows its three heats under the event, each with an entry per driver.
    <Fact>
    Public Sub WizardFillsTheEventWithRaces()
        OpenDB(People)
        Dim rm As frmRaceManager = VALRELIO.My.MyProject.Forms.frmRaceManager
        Try
            rm.RefreshTree()
            rm.RaceAddButton.PerformClick()
            rm.RaceAddButton.PerformClick()
            Using w As New frmEventWizard
                w.EventID = 1
                w.Show()
                For i As Integer = 0 To 2
                    w.DriverListBox.SetItemChecked(i, True)
                Next
                For i As Integer = 0 To 2
                    w.CarListBox.SetItemChecked(i, True)
                Next
                w.CreateButton.PerformClick()
            End Using
            rm.RefreshTree()
            Dim ev = rm.RaceTree.Root.FindChildNodeByTag(Of RaceTreeNode)("E1")
            Dim ids = ev.Nodes.Cast(Of RaceTreeNode).Select(Function(n) n.RowID & ",3")
            Assert.Equal(3, ids.Count)
            Assert.Equal(String.Join(";", ids), Query("SELECT RACEID,COUNT(DISTINCT DRIVERID) FROM ENTRY GROUP BY RACEID"))
        Finally
            CloseDB(rm)
        End Try
    End Sub

    ' Choosing lane 3's driver and car writes its entry; a new choice updates the same row.
    <Fact>
    Public Sub LaneChoiceWritesItsEntry()
        OpenDB(People.Concat(OneRace).ToArray)
        Dim rm As New frmRaceManager
        Try
            rm.RefreshTree()
            rm.RaceTree.SelectedNode = rm.RaceTree.Root.FindChildNodeByTag(Of RaceTreeNode)("R1")
            Dim update = GetType(frmRaceManager).GetMethod("UpdateEntry", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            rm.Driver3.Tag = 2
            rm.Car3.Tag = 1
            update.Invoke(rm, {3})
            rm.Driver3.Tag = 3
            update.Invoke(rm, {3})
            Assert.Equal("1,3,3,1", Query("SELECT RACEID,CONTROLLERID,DRIVERID,CARID FROM ENTRY"))
        Finally
            CloseDB(rm)
        End Try
    End Sub

    ' A run race with saved laps for two entries draws one lap-time curve per entry, Race Times
    ' bars that end at each entry's race time and Penalties bars with the count each ended with.
    <Fact>
    Public Sub GraphsShowEachEntrysLaps()
        OpenDB(People.Concat(OneRace).Concat({"INSERT INTO ENTRY(RACEID,CONTROLLERID,DRIVERID,CARID,FINISHPOSITION) VALUES(1,1,1,1,1),(1,2,2,2,2)",
            "INSERT INTO LAP(ENTRYID,LAPNUMBER,LAPTIME,LAPFUEL,LAPEND,FUELEND,PITTIME,TRACKCALLTIME,PENALTIES) VALUES" &
            "(1,1,5.1,1,5.1,99,0,0,1),(1,2,5,1,10.1,98,0,0,2),(1,3,4.9,1,15,97,0,0,1),(2,1,5.5,1,5.5,99,0,0,0),(2,2,5.4,1,10.9,98,0,0,0)"}).ToArray)
        Dim rm As New frmRaceManager
        Try
            rm.RefreshTree()
            rm.RaceTree.SelectedNode = rm.RaceTree.Root.FindChildNodeByTag(Of RaceTreeNode)("R1")
            Dim curves = rm.Graph1.GraphPane.CurveList.OfType(Of ZedGraph.LineItem).ToList
            Assert.Equal({3, 2}, curves.Select(Function(c) c.Points.Count))
            Dim points = Function(g As ZedGraph.ZedGraphControl) g.GraphPane.CurveList.SelectMany(Function(c) Enumerable.Range(0, c.Points.Count).Select(Function(i) c.Points(i)))
            Assert.Equal({15.0, 10.9}, points(rm.Graph3).GroupBy(Function(p) p.Y).Select(Function(g) Math.Round(g.Sum(Function(p) p.X), 3)))
            Assert.Equal({1.0, 0.0}, points(rm.Graph6).Select(Function(p) p.Y))
        Finally
            CloseDB(rm)
        End Try
    End Sub

    ' Shown, each lane's Fuel box is laid out as tall as the Delay box beside it, so it can be read
    ' and set.
    <Fact>
    Public Sub FuelBoxesShowLikeTheDelayBoxes()
        OpenDB(People.Concat(OneRace).ToArray)
        Dim rm As New frmRaceManager
        Try
            rm.Show()
            Dim height = Function(col As Integer) Enumerable.Range(1, 6).Select(Function(r) rm.TableLayoutPanel.GetControlFromPosition(col, r).Height)
            Assert.Equal(height(5), height(4))
        Finally
            CloseDB(rm)
        End Try
    End Sub

    ' The program's objects and MyDB: a new database file with the given rows.
    Friend Shared Sub OpenDB(sql() As String)
        Globals.CreateObjects()
        Dim file As String = Path.Combine(Path.GetTempPath(), "racemgr-" & Guid.NewGuid.ToString & ".db3")
        Dim db As Database = TestDB.Create(file)
        Using cmd = db.Connection.CreateCommand
            For Each s As String In sql
                cmd.CommandText = s
                cmd.ExecuteNonQuery()
            Next
        End Using
        db.Close()
        db.Open(file)
        Globals.MyDB = db
    End Sub

    Friend Shared Sub CloseDB(f As Form)
        f.Dispose()
        MyDB.Close()
        MyDB.Pacers.KillWorker()
        MyPacers.KillWorker()
    End Sub

    ' Rows as "a,b;c,d".
    Private Shared Function Query(sql As String) As String
        Dim rows As New List(Of String)
        Using cmd = MyDB.Connection.CreateCommand
            cmd.CommandText = sql
            Using r = cmd.ExecuteReader
                While r.Read
                    rows.Add(String.Join(",", Enumerable.Range(0, r.FieldCount).Select(Function(i) r(i))))
                End While
            End Using
        End Using
        Return String.Join(";", rows)
    End Function
End Class
