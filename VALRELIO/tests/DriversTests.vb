Public Class DriversTests
    ' A driver added with the Drivers window's Add button and edited in its name box and pace-car
    ' tick reaches the Driver row in the file.
    <Fact>
    Public Sub AddedDriverEditsReachTheFile()
        Dim f As frmDrivers = OpenDrivers()
        Try
            f.AddButton.PerformClick()
            f.DriverName.Text = "Ann"
            f.DriverPaceCar.Checked = True
            MyDB.Save()
            Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & MyDB.Connection.FileName)
                conn.Open()
                Dim cmd = conn.CreateCommand
                cmd.CommandText = "SELECT NAME, PACECAR FROM DRIVER"
                Using r = cmd.ExecuteReader
                    Assert.True(r.Read)
                    Assert.Equal("Ann", r.GetString(0))
                    Assert.True(r.GetBoolean(1))
                    Assert.False(r.Read)
                End Using
            End Using
        Finally
            RaceManagerTests.CloseDB(f)
        End Try
    End Sub

    ' A driver already loaded into a live car with LoadDriver follows edits made in the window.
    <Fact>
    Public Sub LoadedDriverTakesTheEdits()
        Dim f As frmDrivers = OpenDrivers()
        Try
            f.AddButton.PerformClick()
            MyDB.LoadDriver(MyCars(1), CInt(f.DriverSource.Current("DRIVERID")))
            Assert.Equal("New Driver", MyCars(1).DriverName)
            f.DriverName.Text = "Bob"
            f.DriverPaceCar.Checked = True
            f.DriverStartSpeed.Value = 100
            Assert.Equal("Bob", MyCars(1).DriverName)
            Assert.True(MyCars(1).PaceCar)
            Assert.Equal(63, MyCars(1).PaceCarSpeed)
        Finally
            RaceManagerTests.CloseDB(f)
        End Try
    End Sub

    Private Function OpenDrivers() As frmDrivers
        RaceManagerTests.OpenDB({})
        Dim f As New frmDrivers
        f.Visible = True    ' Load binds the list to MyDB.DriverTable.
        Return f
    End Function
End Class
