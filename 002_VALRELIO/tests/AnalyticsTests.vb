Public Class AnalyticsTests
    ' Two drivers in two races: the pivot shows each driver's best lap per race, fastest driver
    ' first; the "by Race" report groups the best laps by race; both export as readable Excel XML.
    <Fact>
    Public Sub PivotAndReportShowBestLapsPerDriverAndRace()
        Globals.MyDB = New Database
        Globals.MyDB.Connection = New System.Data.SQLite.SQLiteConnection("Data Source=:memory:")
        Globals.MyDB.Connection.Open()
        Dim cmd = Globals.MyDB.Connection.CreateCommand()
        cmd.CommandText = "CREATE TABLE Series (SeriesID INTEGER, Name TEXT); CREATE TABLE Event (EventID INTEGER, SeriesID INTEGER, Name TEXT);" &
            "CREATE TABLE Track (TrackID INTEGER, Name TEXT); CREATE TABLE RaceMode (RaceModeID INTEGER, Name TEXT);" &
            "CREATE TABLE Race (RaceID INTEGER, EventID INTEGER, TrackID INTEGER, Mode INTEGER, Name TEXT, RunDate TEXT, Duration INTEGER);" &
            "CREATE TABLE Driver (DriverID INTEGER, Name TEXT); CREATE TABLE Car (CarID INTEGER, Name TEXT);" &
            "CREATE TABLE Entry (EntryID INTEGER, RaceID INTEGER, DriverID INTEGER, CarID INTEGER, ControllerID INTEGER, StartPosition INTEGER, FinishPosition INTEGER);" &
            "CREATE TABLE Lap (EntryID INTEGER, LapNumber INTEGER, LapTime REAL, PitTime REAL, TrackCallTime REAL);" &
            "INSERT INTO Series VALUES (1, 'S1'); INSERT INTO Event VALUES (1, 1, 'E1'); INSERT INTO Track VALUES (1, 'T1'); INSERT INTO RaceMode VALUES (0, 'Laps');" &
            "INSERT INTO Race VALUES (1, 1, 1, 0, 'R1', '2024-05-01', 10), (2, 1, 1, 0, 'R2', '2024-05-02', 10);" &
            "INSERT INTO Driver VALUES (1, 'Ann'), (2, 'Bob'); INSERT INTO Car VALUES (1, 'C1');" &
            "INSERT INTO Entry VALUES (1, 1, 1, 1, 1, 1, 1), (2, 1, 2, 1, 2, 2, 2), (3, 2, 1, 1, 1, 1, 2), (4, 2, 2, 1, 2, 2, 1);" &
            "INSERT INTO Lap VALUES (1, 1, 5.4, 0, 0), (1, 2, 5.2, 0, 0), (2, 1, 5.9, 0, 0), (2, 2, 5.7, 0, 0)," &
            " (3, 1, 6.1, 0, 0), (3, 2, 6.3, 0, 0), (4, 1, 4.9, 0, 0), (4, 2, 5.0, 0, 0)"
        cmd.ExecuteNonQuery()

        Dim f As New frmAnalytics
        f.Visible = True    ' Load fills the report list and opens the pivot view.
        Dim pivot = ExportRows(f).Where(Function(r) r(0) = "Ann" Or r(0) = "Bob").ToList()
        Assert.Equal({"Bob", "5.7", "4.9"}, pivot(0))
        Assert.Equal({"Ann", "5.2", "6.1"}, pivot(1))

        f.ReportToolStripComboBox.SelectedIndex = 2
        f.ReportToolStripButton.Checked = True
        Dim report = ExportRows(f).Where(Function(r) r.Length > 7 AndAlso (r(1) = "Ann" Or r(1) = "Bob")).Select(Function(r) r(1) & " " & r(7) & " " & r(4)).ToList()
        Assert.Equal({"Bob R2 4.9", "Ann R2 6.1", "Ann R1 5.2", "Bob R1 5.7"}, report)
        Globals.MyDB.Connection.Close()
    End Sub

    Private Function ExportRows(f As frmAnalytics) As List(Of String())
        Dim file As String = Path.GetTempFileName()
        Assert.True(New VIBlend.WinForms.DataGridView.DataExport.GridExport().ExportToExcelXML(f.Grid1, file))
        Dim doc As New System.Xml.XmlDocument
        doc.Load(file)
        Dim ns As New System.Xml.XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("s", "urn:schemas-microsoft-com:office:spreadsheet")
        Return doc.SelectNodes("//s:Row", ns).Cast(Of System.Xml.XmlNode).Select(Function(r) r.SelectNodes("s:Cell/s:Data", ns).Cast(Of System.Xml.XmlNode).Select(Function(d) d.InnerText).ToArray()).ToList()
    End Function
End Class
