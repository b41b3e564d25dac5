''' <summary>
''' A dockable panel that shows lap data from the open SQLite database in a grid, either as a pivot
''' table or as one of four "fastest driver" reports. The Pivot and Report toolbar buttons act as
''' exclusive modes. Each mode's handler resets the grid, builds a SQL query, sets up grouping or
''' pivot fields, then calls LoadData to fill a DataTable and bind it, with redraw suspended during
''' the rebuild. The grid's BindField and BindingComplete events then set column sorting, number
''' format and context-menu options for the active mode. Closing the form only hides it, keeping its
''' dock position and the main menu's check mark in step, and the grid can be exported to an XML
''' spreadsheet.
''' </summary>
Public Class frmAnalytics
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Saved by Hide and reused by Show; Show treats Unknown as meaning no state has been saved
    ''' yet.
    ''' </summary>
    Private pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState

    ''' <summary>
    ''' Win32 redraw message: a wParam of 0 stops the control repainting and 1 turns repainting back
    ''' on.
    ''' </summary>
    Private Const WM_SETREDRAW As Integer = 11
    Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
       (ByVal hWnd As Integer, ByVal wMsg As Integer, _
       ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Shadows the base Hide so every hide, including a user close, records where the panel was
    ''' docked before switching it to Hidden.
    ''' </summary>
    Public Shadows Sub Hide()
        ' Must be read before DockState is set to Hidden below, otherwise Show would restore the
        ' hidden state.
        pLastDockState = DockState
        frmMain.AnalyticsToolStripMenuItem.Checked = False
        MyBase.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub

    Public Overloads Sub Show()
        ' The first show has no saved state, so the panel docks on the right; later shows reopen
        ' it where it was hidden from.
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        frmMain.AnalyticsToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub

    Private Sub frmAnalytics_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The close is cancelled so the form and its grid stay alive; the panel is only hidden and
        ' Show can bring it back.
        e.Cancel = True
        Me.Hide()
    End Sub

    Public Sub ResumeDrawing(ByVal Target As Control)
        SendMessage(Target.Handle, WM_SETREDRAW, 1, 0)
        ' Refresh is needed because any painting requested while redraw was off was skipped.
        Target.Refresh()

    End Sub
    Public Sub SuspendDrawing(ByVal Target As Control)
        SendMessage(Target.Handle, WM_SETREDRAW, 0, 0)

    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments by the combo box and the Refresh button, and
    ''' does nothing unless the Report button is checked, so changing the report while in pivot mode
    ''' has no effect.
    ''' </summary>
    Private Sub ReportToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportToolStripButton.CheckedChanged
        If ReportToolStripButton.Checked = True Then
            ' Unchecking Pivot raises its CheckedChanged, but that handler does nothing when
            ' unchecked.
            PivotToolStripButton.Checked = False
            ReportToolStripComboBox.Enabled = True
            Cursor.Current = Cursors.WaitCursor
            SuspendDrawing(Grid1)

            ResetGrid()

            If Globals.MyDB.IsOpen Then

                Dim sqlstr As String
                ' One row per lap with its driver, car, track, series, event and race. The aliases
                ' become grid captions and must match the names used by the grouping fields below.
                sqlstr = "SELECT Driver.Name AS Driver, Car.Name as Car, Track.Name AS Track, ROUND(Lap.LapTime,3) as 'Lap Time', Series.Name as Series, Event.Name as Event, Race.Name as Race, DATE(Race.RunDate) AS Date, RaceMode.Name as 'Race Type', Race.Duration as 'Race Duration', LapNumber as 'Lap Number' FROM Lap INNER JOIN Entry ON (Entry.EntryID = Lap.EntryID) INNER JOIN Car ON (Car.CarID = Entry.CarID) INNER JOIN Driver ON (Driver.DriverID = Entry.DriverID) INNER JOIN Race ON (Race.RaceID = Entry.RaceID) INNER JOIN RaceMode ON (RaceMode.RaceModeID = Race.Mode) INNER JOIN Track ON (Track.TrackID = Race.TrackID) INNER JOIN Event ON (Event.EventID = Race.EventID) INNER JOIN Series ON (Series.SeriesID = Event.SeriesID)"

                ' Each report keeps a lap only when a correlated subquery finds at most one lap in
                ' the same scope at least as fast, which means it is the driver's best lap there.
                ' For laps of 10.5, 10.2 and 10.8, the count for 10.2 is 1, so it is kept, and for
                ' 10.5 it is 2, so it is dropped. Two equal best laps each count 2, so neither is
                ' kept. Text matching no case adds no WHERE, and every lap is listed.
                Select Case ReportToolStripComboBox.Text
                    Case "Fastest Driver by Series"
                        sqlstr &= " WHERE (SELECT COUNT(*) FROM Lap as l"
                        sqlstr &= " INNER JOIN Entry as e ON (e.EntryID = l.EntryID)"
                        sqlstr &= " INNER JOIN Race as r ON (r.RaceID = e.RaceID)"
                        sqlstr &= " INNER JOIN Event as v ON (v.EventID = r.EventID)"
                        sqlstr &= " INNER JOIN Series as s on (s.SeriesID = v.SeriesID)"
                        sqlstr &= " WHERE (e.DriverID = Driver.DriverID And s.SeriesID = Series.SeriesID And l.LapTime <= Lap.LapTime)) <= 1"
                        sqlstr &= " ORDER BY Lap.LapTime ASC"

                    Case "Fastest Driver by Event"
                        sqlstr &= " WHERE (SELECT COUNT(*) FROM Lap as l"
                        sqlstr &= " INNER JOIN Entry as e ON (e.EntryID = l.EntryID)"
                        sqlstr &= " INNER JOIN Race as r ON (r.RaceID = e.RaceID)"
                        sqlstr &= " INNER JOIN Event as v ON (v.EventID = r.EventID)"
                        sqlstr &= " WHERE (e.DriverID = Driver.DriverID And v.EventID = Event.EventID And l.LapTime <= Lap.LapTime)) <= 1"
                        sqlstr &= " ORDER BY Lap.LapTime ASC"

                    ' The scope is the entry, one driver in one race, so matching EntryID is
                    ' enough and no joins are needed.
                    Case "Fastest Driver by Race"
                        sqlstr &= " WHERE (SELECT COUNT(*) FROM Lap as l"
                        sqlstr &= " WHERE (l.EntryID = Lap.EntryID And l.LapTime <= Lap.LapTime)) <= 1"
                        sqlstr &= " ORDER BY Lap.LapTime ASC"

                    ' The scope is driver, car and track together, across all races and events.
                    Case "Fastest Driver by Car"
                        sqlstr &= " WHERE (SELECT COUNT(*) FROM Lap as l"
                        sqlstr &= " INNER JOIN Entry as e ON (e.EntryID = l.EntryID)"
                        sqlstr &= " INNER JOIN Race as r ON (r.RaceID = e.RaceID)"
                        sqlstr &= " WHERE (e.DriverID = Driver.DriverID AND e.CarID = Car.CarID AND r.TrackID = Track.TrackID AND l.LapTime <= Lap.LapTime)) <= 1"
                        sqlstr &= " ORDER BY Lap.LapTime ASC"

                End Select

                ' The grouping fields follow each report's scope and are added before LoadData
                ' binds the data.
                Grid1.GroupingEnabled = True
                Select Case ReportToolStripComboBox.Text
                    Case "Fastest Driver by Series"
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Series", "Series"))

                    Case "Fastest Driver by Event"
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Series", "Series"))
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Event", "Event"))

                    Case "Fastest Driver by Race"
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Series", "Series"))
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Event", "Event"))
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Race", "Race"))

                    Case "Fastest Driver by Car"
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Track", "Track"))
                        Grid1.GroupingColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Car", "Car"))

                End Select

                LoadData(sqlstr)

            End If

            Grid1.ColumnsHierarchy.Visible = True
            ' Reports are flat lists, so only the column headers are shown.
            Grid1.RowsHierarchy.Visible = False
            Grid1.ColumnsHierarchy.Fixed = True

            Grid1.RowsHierarchy.ExpandAllItems()

            ResumeDrawing(Grid1)
            Cursor.Current = Cursors.Default

            ' In report mode the second layout column is collapsed; pivot mode widens it to 200.
            If TableLayoutPanel1.ColumnCount = 2 Then TableLayoutPanel1.ColumnStyles(1).Width = 0

        End If
    End Sub

    ''' <summary>
    ''' Builds the pivot: one row per driver, columns nested by series, event and race, each cell
    ''' holding the driver's minimum lap time there.
    ''' </summary>
    Private Sub PivotToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PivotToolStripButton.CheckedChanged
        If PivotToolStripButton.Checked = True Then
            ReportToolStripButton.Checked = False
            ReportToolStripComboBox.Enabled = False

            SuspendDrawing(Grid1)

            ResetGrid()

            If Globals.MyDB.IsOpen Then

                Dim sqlstr As String
                ' Wider query than the report's, so entry and lap details are also added as bound
                ' fields by LoadData.
                sqlstr = "SELECT Series.Name as Series, Event.Name as Event, DATE(Race.RunDate) AS Date, Race.Name as Race, RaceMode.Name as 'Race Type', Race.Duration as 'Race Duration', Track.Name AS Track, Driver.Name AS Driver, Car.Name as Car, Entry.ControllerID as Controller, Entry.StartPosition as 'Grid Position', Entry.FinishPosition AS 'Finish Position', Lap.LapNumber AS 'Lap Number', ROUND(Lap.LapTime,3) as 'Lap Time', ROUND(Lap.PitTime,3) as 'Pit Time', ROUND(Lap.TrackCallTime,3) as 'Track Call Time' FROM Lap INNER JOIN Entry ON (Entry.EntryID = Lap.EntryID) INNER JOIN Car ON (Car.CarID = Entry.CarID) INNER JOIN Driver ON (Driver.DriverID = Entry.DriverID) INNER JOIN Race ON (Race.RaceID = Entry.RaceID) INNER JOIN RaceMode ON (RaceMode.RaceModeID = Race.Mode) INNER JOIN Track ON (Track.TrackID = Race.TrackID) INNER JOIN Event ON (Event.EventID = Race.EventID) INNER JOIN Series ON (Series.SeriesID = Event.SeriesID)"

                Grid1.BoundPivotRows.Add(New VIBlend.WinForms.DataGridView.BoundField("Driver", "Driver"))
                Grid1.BoundPivotColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Series", "Series"))
                Grid1.BoundPivotColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Event", "Event"))
                Grid1.BoundPivotColumns.Add(New VIBlend.WinForms.DataGridView.BoundField("Race", "Race"))
                Grid1.BoundPivotValues.Add(New VIBlend.WinForms.DataGridView.BoundValueField("Min of Lap Time", "Lap Time", VIBlend.WinForms.DataGridView.PivotFieldFunction.Min))

                LoadData(sqlstr)

                ' Set after binding. Numbers sort before non-numeric cells, so empty cells for
                ' races a driver did not enter fall to the end.
                Grid1.GridCellSortComparer = New CellComparer()

                ' With no rows there are no column or summary items. Otherwise driver rows are
                ' sorted ascending on the first column's summary, putting the fastest driver
                ' first.
                If Grid1.ColumnsHierarchy.Items.Count > 0 Then
                    If Grid1.ColumnsHierarchy.Items(0).SummaryItems.Count > 0 Then
                        Grid1.RowsHierarchy.SortBy(Grid1.ColumnsHierarchy.Items(0).SummaryItems(0), VIBlend.WinForms.DataGridView.SortingDirection.Ascending)
                    End If
                End If
            End If

            Grid1.ColumnsHierarchy.Visible = True
            Grid1.RowsHierarchy.Visible = True

            ResumeDrawing(Grid1)
            Grid1.Refresh()

            If TableLayoutPanel1.ColumnCount = 2 Then TableLayoutPanel1.ColumnStyles(1).Width = 200

        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex raises SelectedIndexChanged, which calls the report handler, but it
    ''' returns at once because Report is unchecked. Checking Pivot afterwards then builds the first
    ''' view.
    ''' </summary>
    Private Sub frmAnalytics_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Initialize Report combo box
        ReportToolStripComboBox.Items.Clear()
        ReportToolStripComboBox.Items.Add("Fastest Driver by Series")
        ReportToolStripComboBox.Items.Add("Fastest Driver by Event")
        ReportToolStripComboBox.Items.Add("Fastest Driver by Race")
        ReportToolStripComboBox.Items.Add("Fastest Driver by Car")
        ReportToolStripComboBox.SelectedIndex = 0

        PivotToolStripButton.Checked = True
    End Sub


    Private Sub ReportListBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportToolStripComboBox.SelectedIndexChanged
        ReportToolStripButton_CheckedChanged(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Re-runs the active mode, which queries the database again and rebuilds the grid from
    ''' scratch.
    ''' </summary>
    Private Sub RefreshButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshToolStripButton.Click
        If ReportToolStripButton.Checked = True Then
            ReportToolStripButton_CheckedChanged(Nothing, Nothing)
        Else
            PivotToolStripButton_CheckedChanged(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Raised for each field as the grid builds its hierarchies. Column items sort automatically
    ''' and row items do not. Any column caption containing "Lap Time", including the pivot's "Min
    ''' of Lap Time", shows three decimals.
    ''' </summary>
    Private Sub Grid1_BindField(ByVal sender As Object, ByVal args As VIBlend.WinForms.DataGridView.BoundFieldEventArgs) Handles Grid1.BindField
        If args.HierarchyItem.IsColumnsHierarchyItem Then
            args.HierarchyItem.SortMode = VIBlend.WinForms.DataGridView.GridItemSortMode.Automatic
            If args.HierarchyItem.Caption.Contains("Lap Time") Then
                args.HierarchyItem.CellsFormatString = "{0:F3}"
                If PivotToolStripButton.Checked = True Then args.HierarchyItem.CellsTextAlignment = ContentAlignment.MiddleRight
            End If
        Else
            args.HierarchyItem.SortMode = VIBlend.WinForms.DataGridView.GridItemSortMode.None
        End If
        args.HierarchyItem.AllowFiltering = True
    End Sub

    ''' <summary>
    ''' Runs after each bind. Report mode offers the column chooser, filtering and sorting in the
    ''' context menu; pivot mode offers only sorting. Grouping is off in both modes because grouping
    ''' is set in code.
    ''' </summary>
    Private Sub Grid1_BindingComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.BindingComplete
        ResizeColumns()

        Grid1.AllowDefaultContextMenu = True
        If ReportToolStripButton.Checked = True Then
            Grid1.AllowContextMenuColumnChooser = True
            Grid1.AllowContextMenuFiltering = True
            Grid1.AllowContextMenuGrouping = False
            Grid1.AllowContextMenuSorting = True
        Else
            Grid1.AllowContextMenuColumnChooser = False
            Grid1.AllowContextMenuFiltering = False
            Grid1.AllowContextMenuGrouping = False
            Grid1.AllowContextMenuSorting = True
        End If
    End Sub

    Private Sub Grid1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Resize
        ResizeColumns()
    End Sub

    ''' <summary>
    ''' Clears everything either mode sets up, so fields, filters or grouping from one mode never
    ''' carry over into the other.
    ''' </summary>
    Private Sub ResetGrid()
        Grid1.DataSource = Nothing
        Grid1.BoundFields.Clear()
        Grid1.BoundPivotColumns.Clear()
        Grid1.BoundPivotRows.Clear()
        Grid1.BoundPivotValues.Clear()
        Grid1.BoundFieldsFilters.Clear()
        Grid1.GroupingColumns.Clear()
        Grid1.GroupingEnabled = False
        Grid1.PivotValuesOnRows = False
        Grid1.ColumnsHierarchy.Fixed = False
    End Sub

    ''' <summary>
    ''' Fills a DataTable from the query on the shared database connection. It adds one bound field
    ''' per result column, using its caption, which defaults to the column name, so an alias such as
    ''' 'Lap Time' becomes both header and field name.
    ''' </summary>
    Private Sub LoadData(ByVal sqlstr As String)
        Dim da As New SQLite.SQLiteDataAdapter(sqlstr, Globals.MyDB.Connection)
        Dim dt As New DataTable
        da.Fill(dt)

        Dim bf As VIBlend.WinForms.DataGridView.BoundField
        Dim GC As DataColumn
        For Each GC In dt.Columns
            ' Caption and name are both the SQL alias, which is why BindField can match captions
            ' like "Lap Time".
            bf = New VIBlend.WinForms.DataGridView.BoundField(GC.Caption, GC.ColumnName)
            Grid1.BoundFields.Add(bf)
        Next

        Grid1.DataSource = dt
        Grid1.DataBind()
    End Sub

    ''' <summary>
    ''' Called after binding and on every grid resize. Report mode gives each captioned column
    ''' 1/11.5 of the grid width; at 1150 pixels that is 100 each, so the 11 report columns fill
    ''' 1100 and leave a 50-pixel margin. Pivot mode stretches the columns to fill the grid.
    ''' </summary>
    Private Sub ResizeColumns()
        If ReportToolStripButton.Checked = True Then
            Dim hi As VIBlend.WinForms.DataGridView.HierarchyItem

            For Each hi In Grid1.ColumnsHierarchy.Items
                ' Items with an empty caption keep their width.
                If hi.Caption <> "" Then hi.Width = Grid1.Width / 11.5
            Next
        Else
            Grid1.ColumnsHierarchy.AutoResize(VIBlend.WinForms.DataGridView.AutoResizeMode.FillGrid)
        End If

    End Sub

    Private Class CellComparer
        Implements IComparer(Of VIBlend.WinForms.DataGridView.GridCell)

        ''' <summary>
        ''' Numeric values order before non-numeric ones, and two non-numeric values count as equal.
        ''' For example, 10.2 against an empty cell gives -1.
        ''' </summary>
        Function Compare(ByVal x As VIBlend.WinForms.DataGridView.GridCell, ByVal y As VIBlend.WinForms.DataGridView.GridCell) As Integer Implements System.Collections.Generic.IComparer(Of VIBlend.WinForms.DataGridView.GridCell).Compare

            If Not IsNumeric(x.Value) And Not IsNumeric(y.Value) Then Return 0
            If Not IsNumeric(x.Value) And IsNumeric(y.Value) Then Return 1
            If IsNumeric(x.Value) And Not IsNumeric(y.Value) Then Return -1

            ' Both values are numeric here and are compared late-bound, so 10.2 against 10.5
            ' returns -1.
            If x.Value < y.Value Then
                Return -1
            ElseIf x.Value = y.Value Then
                Return 0
            Else
                Return 1
            End If
        End Function
    End Class

    ''' <summary>
    ''' Asks for a file name and exports the grid as an Excel XML spreadsheet, then reports success
    ''' or failure. Cancelling the dialog exits without exporting.
    ''' </summary>
    Private Sub SaveToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        Dim SaveFile As New Windows.Forms.SaveFileDialog
        Dim FileName As String
        SaveFile.FileName = ""
        SaveFile.Filter = "XML Spreadsheet (*.xml)|*.xml"
        If SaveFile.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        FileName = SaveFile.FileName


        Dim ge As New VIBlend.WinForms.DataGridView.DataExport.GridExport()
        If (ge.ExportToExcelXML(Grid1, FileName)) Then
            MessageBox.Show("Export Complete", "Race Analytics", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Export Failed", "Race Analytics", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
End Class
