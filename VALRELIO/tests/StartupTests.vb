''' <summary>
''' Checks start-up pieces: settings saved and then read back by a new RegistrySettings, a database
''' made from the new-database script holding each table, and Globals.CreateObjects wiring the
''' shared objects to one another. Tests that make a PaceThrottle end its worker in Finally so its
''' thread does not outlive the test.
''' </summary>
Public Class StartupTests
    <Fact>
    Public Sub RegistrySettingsComeBackAsSaved()
        Dim s As New RegistrySettings
        s.SFPort = "/dev/ttyUSB0"
        s.PBType = Powerbase.PowerbaseType.PBPro
        s.SystemColour3 = Color.FromArgb(255, 10, 20, 30)
        s.SystemColour4 = Color.Yellow
        s.WindowSize = New Size(800, 600)
        s.WindowLocation = New Point(12, 34)
        s.TrackCallDelay = 2.5D
        s.TestPaceCars = True
        s.SoundLap = "None"
        s.Save()

        ' A new instance reads back from the stored settings, so the asserts check what Save
        ' wrote, not the fields of s.
        Dim t As New RegistrySettings
        Assert.Equal("/dev/ttyUSB0", t.SFPort)
        Assert.Equal(Powerbase.PowerbaseType.PBPro, t.PBType)
        ' Only ToArgb is compared, because Color equality also compares the name. The next line
        ' compares Color.Yellow directly, so it passes only if the named colour comes back as a
        ' named colour.
        Assert.Equal(Color.FromArgb(255, 10, 20, 30).ToArgb, t.SystemColour3.ToArgb)
        Assert.Equal(Color.Yellow, t.SystemColour4)
        Assert.Equal(New Size(800, 600), t.WindowSize)
        Assert.Equal(New Point(12, 34), t.WindowLocation)
        Assert.Equal(2.5D, t.TrackCallDelay)
        Assert.True(t.TestPaceCars)
        Assert.Equal("None", t.SoundLap)
        ' LapTowerPort was never set, so this checks the default that is read back.
        Assert.Equal("NONE", t.LapTowerPort)
    End Sub

    <Fact>
    Public Sub NewDatabaseScriptOpensWithEveryTable()
        Dim file As String = Path.Combine(Path.GetTempPath(), "startup-" & Guid.NewGuid.ToString & ".db3")
        Dim db As Database = TestDB.Create(file)
        Try
            Assert.True(db.IsOpen)
            Dim tables = db.Connection.GetSchema("Tables")
            For Each t In {"Car", "Driver", "Track", "Locator", "PaceData", "Race", "Entry", "Lap", "Series", "Event", "RaceMode"}
                Assert.True(db.TestTable(tables, t), t)
            Next
            Dim cmd = db.Connection.CreateCommand
            cmd.CommandText = "SELECT COUNT(*) FROM RaceMode"
            ' SQLite's COUNT comes back as a 64-bit integer, so the expected value must be the
            ' Long 4L. A plain Integer 4 would not be equal as an object.
            Assert.Equal(4L, cmd.ExecuteScalar)
        Finally
            ' The database is closed before the PaceThrottle worker that TestDB.Create made is
            ' ended.
            db.Close()
            db.Pacers.KillWorker()
        End Try
    End Sub

    <Fact>
    Public Sub CreateObjectsJoinsTheCarsToTheRace()
        Globals.CreateObjects()
        Try
            Assert.NotNull(MySettings)
            ' Assert.Same checks identity, so each shared object must be the single instance that
            ' is handed to the others, not a copy.
            Assert.Same(MyPacers, MyDB.Pacers)
            Assert.Same(MyPB, MyRace.PB)
            Assert.Same(MyPit, MyRace.Pit)
            Assert.Same(MyPit, MyRace.RaceLights.Pit)
            Assert.NotNull(MyRace.RaceTimer)
            Assert.Equal(6, MyCars.Count)
            ' The cars are keyed 1 to 6, and each one must point back to the same race and
            ' powerbase.
            For id As Integer = 1 To 6
                Assert.Same(MyRace, MyCars(id).Race)
                Assert.Same(MyPB, MyCars(id).PB)
                Assert.Equal("CarInstruments" & id, MyCars(id).Instruments.Name)
            Next
            Assert.Same(MyCars, MyRace.Cars)
            Assert.Same(MyCars, MyPB.Cars)
            Assert.NotNull(MyThrottleProcessor)
            Assert.NotNull(MyScorpiusThrottleIF)
            Assert.NotNull(MyScorpiusLocatorIF)
            Assert.NotNull(MyLapTower)
            Assert.NotNull(MyBluetoothDiscovery)
        Finally
            MyPacers.KillWorker()
        End Try
    End Sub
End Class
