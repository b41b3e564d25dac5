Public Class TreeTests
    ' The wizard finds the event node by its "E7" tag under its series and adds its race there,
    ' where the deep search by the race's tag finds it.
    <Fact>
    Public Sub WizardRaceIsFoundUnderItsEvent()
        RaceManagerTests.OpenDB({"INSERT INTO CAR(NAME) VALUES('Red')", "INSERT INTO DRIVER(NAME) VALUES('Ann')", "INSERT INTO TRACK(NAME) VALUES('Oval')"})
        Dim rm As frmRaceManager = VALRELIO.My.MyProject.Forms.frmRaceManager
        Try
            rm.RefreshTree()
            Dim ev As New RaceTreeNode(RaceTreeNode.NodeTypes.EventType, 7, "Event")
            rm.RaceTree.Root.Nodes.Add(New RaceTreeNode(RaceTreeNode.NodeTypes.SeriesType, 1, "Series"))
            rm.RaceTree.Root.Nodes(0).Nodes.Add(ev)
            Using w As New frmEventWizard
                w.EventID = 7
                w.Show()
                w.DriverListBox.SetItemChecked(0, True)
                w.CarListBox.SetItemChecked(0, True)
                w.CreateButton.PerformClick()
            End Using
            Assert.Same(ev, rm.RaceTree.Root.FindChildNodeByTag(Of RaceTreeNode)("R1").Parent)
        Finally
            RaceManagerTests.CloseDB(rm)
        End Try
    End Sub

    ' A double-click on a race's duration cell opens its number box; Enter writes the number into
    ' RaceTreeNode.RaceDuration.
    <Fact>
    Public Sub DurationEditLandsInTheNode()
        RaceManagerTests.OpenDB(RaceManagerTests.OneRace)
        Dim rm As New frmRaceManager
        Try
            rm.RefreshTree()
            Dim tree = rm.RaceTree
            Dim race = tree.Root.FindChildNodeByTag(Of RaceTreeNode)("R1")
            race.Parent.Parent.Expanded = True
            race.Parent.Expanded = True
            Dim x As Integer = tree.Columns(0).Width + tree.Columns(1).Width + 10
            Dim y As Integer = 0
            Do      ' the race's row, found by clicking down the duration column
                y += 4
                MouseDown(tree, 1, x, y)
            Loop Until tree.SelectedNode Is race OrElse y > tree.Height
            MouseDown(tree, 2, x, y)
            Dim box As NumericUpDown = tree.Controls.OfType(Of NumericUpDown).Single
            box.Value = 45
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(box, {New KeyEventArgs(Keys.Enter)})
            Assert.Equal(45, race.RaceDuration)
        Finally
            RaceManagerTests.CloseDB(rm)
        End Try
    End Sub

    Private Shared Sub MouseDown(c As Control, clicks As Integer, x As Integer, y As Integer)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(c, {New MouseEventArgs(MouseButtons.Left, clicks, x, y, 0)})
    End Sub
End Class
