Public Class DockingTests
    ' A layout saved with SaveAsXml comes back by LoadFromXml through frmMain's BuildDockContent:
    ' the windows, made anew, sit in a fresh DockPanel in the states they were saved in.
    <Fact>
    Public Sub SavedLayoutComesBackThroughBuildDockContent()
        Globals.CreateObjects()
        Dim forms = VALRELIO.My.MyProject.Forms
        Dim file As String = Path.GetTempFileName()
        Dim main As New frmMain
        Dim saved As New WeifenLuo.WinFormsUI.Docking.DockPanel
        Dim loaded As New WeifenLuo.WinFormsUI.Docking.DockPanel
        Dim windows = Function() New WeifenLuo.WinFormsUI.Docking.DockContent() {forms.frmLeaderboard, forms.frmDrivers, forms.frmTimer, forms.frmThrottles, forms.frmSyslog}
        Try
            Dim states = {WeifenLuo.WinFormsUI.Docking.DockState.Document, WeifenLuo.WinFormsUI.Docking.DockState.DockRight,
                WeifenLuo.WinFormsUI.Docking.DockState.DockTop, WeifenLuo.WinFormsUI.Docking.DockState.DockBottomAutoHide, WeifenLuo.WinFormsUI.Docking.DockState.DockLeft}
            For i As Integer = 0 To 4
                windows()(i).Show(saved, states(i))
            Next
            forms.frmSyslog.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
            saved.SaveAsXml(file)
            saved.Dispose()
            forms.frmSyslog.Dispose()

            Dim build = GetType(frmMain).GetMethod("BuildDockContent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            loaded.LoadFromXml(file, [Delegate].CreateDelegate(GetType(WeifenLuo.WinFormsUI.Docking.DeserializeDockContent), main, build))
            Assert.All(windows(), Sub(w) Assert.Same(loaded, w.DockPanel))
            Assert.Equal("Document DockRight DockTop DockBottomAutoHide Hidden", String.Join(" ", windows().Select(Function(w) w.DockState)))
            windows()(4).Show()
            Assert.Equal(WeifenLuo.WinFormsUI.Docking.DockState.DockLeft, forms.frmSyslog.DockState)
        Finally
            loaded.Dispose()
            main.Dispose()
            MyPacers.KillWorker()
            IO.File.Delete(file)
        End Try
    End Sub

    ' Turning the Mid knob in the Cars window reloads the live car with that CarID: its throttle
    ' map takes the stored mid value (knob + 10).
    <Fact>
    Public Sub KnobChangeReachesTheCarsThrottle()
        RaceManagerTests.OpenDB({"INSERT INTO CAR(NAME) VALUES('Red')"})
        Dim f As New frmCars
        Try
            MyDB.LoadCar(MyCars(2), 1)
            f.Visible = True    ' Load binds the list to MyDB.CarTable.
            f.KnobMid.Value = 7
            Assert.Equal(17, MyCars(2).Throttle.MapMid)
        Finally
            RaceManagerTests.CloseDB(f)
        End Try
    End Sub
End Class
