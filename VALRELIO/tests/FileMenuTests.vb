Public Class FileMenuTests
    ' File > Open of a text file while a database with a track is open: the open fails, the
    ' windows reload with no database, and the Tracks window takes the next database opened.
    <Fact>
    Public Sub OpenOfANonDatabaseLeavesNone()
        RaceManagerTests.OpenDB({"INSERT INTO TRACK(NAME) VALUES('Oval')"})
        Dim good As String = MyDB.Connection.FileName
        Dim bad As String = Path.GetTempFileName
        File.WriteAllText(bad, String.Concat(Enumerable.Repeat("not a database" & vbLf, 100)))
        Dim f As New frmTracks
        f.Visible = True
        Dim closer As New Timer With {.Interval = 200}    ' answers the "Could not connect" message
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form).Where(Function(w) w.Modal).ToList.ForEach(Sub(w) w.Close())
        Try
            closer.Start()
            Assert.False(MyDB.Open(bad))
            f.LoadData()
            Assert.Equal(0, f.TrackList.Items.Count)
            Assert.True(MyDB.Open(good))
            f.LoadData()
            Assert.Equal("Oval", f.TrackName.Text)
        Finally
            closer.Dispose()
            RaceManagerTests.CloseDB(f)
        End Try
    End Sub

    ' Exit while File > Trace is still on: DisposeObjects closes the trace, so its last line is whole.
    <Fact>
    Public Sub ExitClosesARunningTrace()
        Globals.CreateObjects()
        Dim log As String = Path.GetTempFileName
        MyTraceFile = New TraceFile
        MyTraceFile.Open(log)
        MyTraceFile.Hex("Write", {&HFF, &HD0, &HD9, &HFF}, 0, 4)
        Globals.DisposeObjects()
        Assert.Equal("Write: FF D0 D9 FF " & Environment.NewLine, File.ReadAllText(log))
    End Sub
End Class
