''' <summary>
''' Checks frmAnalytics against a small two-driver, two-race database by exporting its grid and
''' reading the export back. ExportRows writes Grid1 to a temporary Excel XML file, parses it and
''' returns each row's cell texts, so the assertions see what the user would export. OpenDB must run
''' before the form is shown, and CloseDB in Finally disposes the form and closes the database.
''' </summary>
Public Class AnalyticsTests
    ' Two drivers in two races: the pivot shows each driver's best lap per race, fastest driver
    ' first; the "by Race" report groups the best laps by race; both export as readable Excel XML.
    <Fact>
    Public Sub PivotAndReportShowBestLapsPerDriverAndRace()
        RaceManagerTests.OpenDB({"INSERT INTO SERIES(NAME) VALUES('S1')", "INSERT INTO EVENT(SERIESID,NAME) VALUES(1,'E1')",
            "INSERT INTO TRACK(NAME) VALUES('T1')", "INSERT INTO CAR(NAME) VALUES('C1')", "INSERT INTO DRIVER(NAME) VALUES('Ann'),('Bob')",
            "INSERT INTO RACE(EVENTID,TRACKID,NAME,MODE,DURATION,HASRUN,RUNDATE) VALUES(1,1,'R1',0,10,1,'2024-05-01'),(1,1,'R2',0,10,1,'2024-05-02')",
            "INSERT INTO ENTRY(RACEID,CONTROLLERID,DRIVERID,CARID,STARTPOSITION,FINISHPOSITION) VALUES(1,1,1,1,1,1),(1,2,2,1,2,2),(2,1,1,1,1,2),(2,2,2,1,2,1)",
            "INSERT INTO LAP(ENTRYID,LAPNUMBER,LAPTIME,PITTIME,TRACKCALLTIME) VALUES(1,1,5.4,0,0),(1,2,5.2,0,0),(2,1,5.9,0,0),(2,2,5.7,0,0)," &
            "(3,1,6.1,0,0),(3,2,6.3,0,0),(4,1,4.9,0,0),(4,2,5.0,0,0)"})
        Dim f As New frmAnalytics
        Try
            f.Visible = True    ' Load fills the report list and opens the pivot view.
            ' Best laps traced from the LAP rows: Ann gets 5.2 (R1) and 6.1 (R2), Bob gets 5.7 and
            ' 4.9.
            Dim pivot = ExportRows(f).Where(Function(r) r(0) = "Ann" Or r(0) = "Bob").ToList()
            Assert.Equal({"Bob", "5.7", "4.9"}, pivot(0))
            Assert.Equal({"Ann", "5.2", "6.1"}, pivot(1))

            f.ReportToolStripComboBox.SelectedIndex = 2
            f.ReportToolStripButton.Checked = True
            ' Rows of eight cells or fewer are skipped, so indexing r(7) cannot throw. Columns 1,
            ' 7 and 4 are read as driver, race and best lap.
            Dim report = ExportRows(f).Where(Function(r) r.Length > 7 AndAlso (r(1) = "Ann" Or r(1) = "Bob")).Select(Function(r) r(1) & " " & r(7) & " " & r(4)).ToList()
            Assert.Equal({"Bob R2 4.9", "Ann R2 6.1", "Ann R1 5.2", "Bob R1 5.7"}, report)
        Finally
            RaceManagerTests.CloseDB(f)
        End Try
    End Sub

    Private Function ExportRows(f As frmAnalytics) As List(Of String())
        Dim file As String = Path.GetTempFileName()
        ' A failed export stops the test here, before a missing or partial file is parsed.
        Assert.True(New VIBlend.WinForms.DataGridView.DataExport.GridExport().ExportToExcelXML(f.Grid1, file))
        Dim doc As New System.Xml.XmlDocument
        doc.Load(file)
        IO.File.Delete(file)
        Dim ns As New System.Xml.XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("s", "urn:schemas-microsoft-com:office:spreadsheet")
        ' Only cells with a Data element give text, so a row's array can be shorter than its
        ' column count.
        Return doc.SelectNodes("//s:Row", ns).Cast(Of System.Xml.XmlNode).Select(Function(r) r.SelectNodes("s:Cell/s:Data", ns).Cast(Of System.Xml.XmlNode).Select(Function(d) d.InnerText).ToArray()).ToList()
    End Function
End Class
