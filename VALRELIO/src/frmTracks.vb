''' <summary>
''' Docked tool window that lists the tracks in the open database, sorted by name, and edits the
''' selected track's name, lap and pit times, pit entrance bounds and KERS values. A change of the
''' current row in TrackSource flows through TrackSource_CurrentChanged into the editor controls.
''' Each control's change handler writes its value back to the current row, commits it, and copies
''' the values into MyRace when that race uses this track. Add, duplicate and delete save through
''' MyDB and keep the race manager's track dropdown and tree in step. Closing only hides the window,
''' and the remembered dock state and the splitter distance kept in MySettings are restored when it
''' is shown or loaded again.
''' </summary>
Public Class frmTracks
    ''' <summary>
    ''' Hide captures the dock state here and Show reuses it. While it is still Unknown, Show falls
    ''' back to DockRight.
    ''' </summary>
    Private pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState
    ''' <summary>
    ''' Only a user drag raises SplitterMoving. This flag therefore lets SplitterMoved store the
    ''' distance for drags and not for the assignments made in Load and Resize.
    ''' </summary>
    Private pSplitterMoving As Boolean

    Public Sub New()

        InitializeComponent()
        pSplitterMoving = False
    End Sub

    ''' <summary>
    ''' Saves the dock state before it is switched to Hidden. Saving it afterwards would make Show
    ''' restore the window as Hidden.
    ''' </summary>
    Public Overloads Sub Hide()
        pLastDockState = DockState
        ' Keeps the View menu check mark matching the window's visibility. Show sets it back to
        ' True.
        frmMain.TracksToolStripMenuItem.Checked = False
        DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub

    Public Overloads Sub Show()
        ' Handles the first Show, before Hide has ever recorded a state, by docking the window on
        ' the right.
        If (pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown) Then
            pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        End If
        frmMain.TracksToolStripMenuItem.Checked = True
        ' Reopens the window inside frmMain's DockPanel at the remembered state. For example, a
        ' window hidden while floating comes back floating.
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub

    Private Sub frmTracks_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Skips zero-width resizes. Otherwise it reapplies the stored split, so resizing the
        ' window does not change the divider's saved position.
        If (Me.Width > 0) Then
            SplitContainerV.SplitterDistance = MySettings.WindowSplitTrackV
        End If
    End Sub

    Private Sub Splitter_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainerV.SplitterMoving
        pSplitterMoving = True
    End Sub

    Private Sub Splitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerV.SplitterMoved
        Dim c As SplitContainer
        If pSplitterMoving Then
            c = DirectCast(sender, SplitContainer)
            ' Only a container named SplitContainerV is persisted. A sender with any other name
            ' leaves the settings untouched.
            Select Case c.Name
                Case "SplitContainerV"
                    MySettings.WindowSplitTrackV = c.SplitterDistance
            End Select
            ' Clears the flag so that later programmatic changes to SplitterDistance are not saved
            ' as user choices.
            pSplitterMoving = False
        End If
    End Sub

    Private Sub frmTracks_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancels the close so the form is kept rather than disposed. Me.Hide resolves to the
        ' overload above, so the dock state is recorded and the menu item is unchecked.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmTracks_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Restores the split before binding, so the list's first layout already uses the stored
        ' distance.
        SplitContainerV.SplitterDistance = MySettings.WindowSplitTrackV
        LoadData()
    End Sub

    ''' <summary>
    ''' Binds the list to the track table when MyDB is open and unbinds everything when it is not.
    ''' It can be called again to rebind after the database state changes.
    ''' </summary>
    Public Sub LoadData()
        If MyDB.IsOpen Then
            TrackSource.DataSource = MyDB.TrackTable
            TrackSource.DataMember = MyDB.TrackTable.TableName
            ' Sorting on NAME means the list shows tracks alphabetically, and a rename can move
            ' the row to a new index. TrackSource_ListChanged follows that move.
            TrackSource.Sort = "NAME"
            TrackSource.MoveFirst()

            ' The list binds to TrackSource rather than to the table directly. Selecting an item
            ' therefore moves TrackSource's current row and raises CurrentChanged.
            TrackList.DataSource = TrackSource
            TrackList.DisplayMember = "NAME"

            ' Passing True also refreshes the schema, because the data source and member have just
            ' changed.
            TrackSource.ResetBindings(True)
        Else
            TrackSource.Sort = ""
            TrackSource.DataSource = Nothing
            TrackSource.DataMember = Nothing
            TrackList.DataSource = Nothing
            TrackList.DisplayMember = Nothing
            TrackSource.ResetBindings(True)
        End If
        ' Calls the handler directly, so the editor and buttons reflect the new binding even when
        ' no CurrentChanged event is raised.
        TrackSource_CurrentChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Puts the form in one of three states. With the database closed, every button is off and the
    ''' editors are disabled. With the database open but no current row, only Add is enabled. With a
    ''' row selected, its fields are loaded into the editors.
    ''' </summary>
    Private Sub TrackSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackSource.CurrentChanged
        If MyDB.IsOpen = True Then
            If Not IsNothing(TrackSource.Current) Then
                'handles datalock error
                If Not IsDBNull(TrackSource.Current("NAME")) Then
                    TrackName.Text = CStr(TrackSource.Current("NAME"))
                Else
                    TrackName.Text = ""
                    TrackSource.Current("NAME") = ""
                End If
                'handles datalock error
                If Not IsDBNull(TrackSource.Current("MINLAPTIME")) Then
                    'handles corupted value
                    If TrackSource.Current("MINLAPTIME") < TrackMinLapTime.Minimum Or TrackSource.Current("MINLAPTIME") > TrackMinLapTime.Maximum Then
                        ' The row is written before the control. When the control's ValueChanged
                        ' fires, its handler finds the two values equal and exits without
                        ' committing or touching MyRace.
                        TrackSource.Current("MINLAPTIME") = 1.0
                        TrackMinLapTime.Value = 1
                    Else
                        ' CDec matches the control's Decimal Value. The range check above keeps
                        ' this assignment within the control's limits.
                        TrackMinLapTime.Value = CDec(TrackSource.Current("MINLAPTIME"))
                    End If
                Else
                    TrackSource.Current("MINLAPTIME") = 1.0
                    TrackMinLapTime.Value = 1
                End If
                'handles datalock error
                If Not IsDBNull(TrackSource.Current("MINPITTIME")) Then
                    'handles corupted value
                    If TrackSource.Current("MINPITTIME") < TrackMinPitTime.Minimum Or TrackSource.Current("MINPITTIME") > TrackMinPitTime.Maximum Then
                        TrackSource.Current("MINPITTIME") = 0.0
                        TrackMinPitTime.Value = 0
                    Else
                        TrackMinPitTime.Value = CDec(TrackSource.Current("MINPITTIME"))
                    End If
                Else
                    TrackSource.Current("MINPITTIME") = 0.0
                    TrackMinPitTime.Value = 0
                End If
                'handles datalock errors
                If Not IsDBNull(TrackSource.Current("PITENTRANCEMIN")) Then
                    'handles corupted value
                    If TrackSource.Current("PITENTRANCEMIN") < TrackPitEntranceMin.Minimum Or TrackSource.Current("PITENTRANCEMIN") > TrackPitEntranceMin.Maximum Then
                        TrackSource.Current("PITENTRANCEMIN") = 0.0
                        TrackPitEntranceMin.Value = 0
                    Else
                        TrackPitEntranceMin.Value = CDec(TrackSource.Current("PITENTRANCEMIN"))
                    End If
                Else
                    TrackSource.Current("PITENTRANCEMIN") = 0.0
                    TrackPitEntranceMin.Value = 0
                End If
                'handles datalock errors
                If Not IsDBNull(TrackSource.Current("PITENTRANCEMAX")) Then
                    'handles corupted value
                    If TrackSource.Current("PITENTRANCEMAX") < TrackPitEntranceMax.Minimum Or TrackSource.Current("PITENTRANCEMAX") > TrackPitEntranceMax.Maximum Then
                        TrackSource.Current("PITENTRANCEMAX") = 0.0
                        TrackPitEntranceMax.Value = 0
                    Else
                        TrackPitEntranceMax.Value = CDec(TrackSource.Current("PITENTRANCEMAX"))
                    End If
                Else
                    TrackSource.Current("PITENTRANCEMAX") = 0.0
                    TrackPitEntranceMax.Value = 0
                End If
                'handles datalock errors
                If Not IsDBNull(TrackSource.Current("KERSCAPACITY")) Then
                    'handles corupted value
                    If TrackSource.Current("KERSCAPACITY") < KERSCapacity.Minimum Or TrackSource.Current("KERSCAPACITY") > KERSCapacity.Maximum Then
                        ' For example, a stored KERSCAPACITY above KERSCapacity.Maximum becomes
                        ' 2.0 in the row and 2 in the control.
                        TrackSource.Current("KERSCAPACITY") = 2.0
                        KERSCapacity.Value = 2
                    Else
                        KERSCapacity.Value = CDec(TrackSource.Current("KERSCAPACITY"))
                    End If
                Else
                    TrackSource.Current("KERSCAPACITY") = 2.0
                    KERSCapacity.Value = 2
                End If
                'handles datalock errors
                If Not IsDBNull(TrackSource.Current("KERSADDLAP")) Then
                    'handles corupted value
                    If TrackSource.Current("KERSADDLAP") < KERSAddLap.Minimum Or TrackSource.Current("KERSADDLAP") > KERSAddLap.Maximum Then
                        TrackSource.Current("KERSADDLAP") = 0.5
                        KERSAddLap.Value = 0.5
                    Else
                        KERSAddLap.Value = CDec(TrackSource.Current("KERSADDLAP"))
                    End If
                Else
                    TrackSource.Current("KERSADDLAP") = 0.5
                    KERSAddLap.Value = 0.5
                End If



                ' All three buttons are enabled only when a row is current. Duplicate and Delete
                ' act on that row.
                AddButton.Enabled = True
                DuplicateButton.Enabled = True
                DeleteButton.Enabled = True
                EnableControls()
                'update PaceEdit form
                If Not IsDBNull(TrackSource.Current("TRACKID")) Then
                    frmPaceEdit.TrackID = CInt(TrackSource.Current("TRACKID"))
                Else
                    frmPaceEdit.TrackID = 0
                End If

            Else
                AddButton.Enabled = True
                DuplicateButton.Enabled = False
                DeleteButton.Enabled = False
                DisableControls()
                'update PaceEdit form
                frmPaceEdit.TrackID = 0
            End If

        Else
            AddButton.Enabled = False
            DuplicateButton.Enabled = False
            DeleteButton.Enabled = False
            DisableControls()
            'update PaceEdit form
            frmPaceEdit.TrackID = 0
        End If
    End Sub

    Private Sub EnableControls()
        TrackName.Enabled = True
        TrackMinLapTime.Enabled = True
        TrackMinPitTime.Enabled = True
        TrackPitEntranceMin.Enabled = True
        TrackPitEntranceMax.Enabled = True
        KERSCapacity.Enabled = True
        KERSAddLap.Enabled = True
    End Sub

    ''' <summary>
    ''' Only the name and minimum lap time are reset to blank and 1. The other numeric controls keep
    ''' their last values but are disabled.
    ''' </summary>
    Private Sub DisableControls()
        TrackName.Text = ""
        TrackMinLapTime.Value = 1
        TrackName.Enabled = False
        TrackMinLapTime.Enabled = False
        TrackMinPitTime.Enabled = False
        TrackPitEntranceMin.Enabled = False
        TrackPitEntranceMax.Enabled = False
        KERSCapacity.Enabled = False
        KERSAddLap.Enabled = False
    End Sub

    ''' <summary>
    ''' Acts only while a list item is selected. An empty text on a DBNull name, or text equal to
    ''' the stored name, returns early. This stops the load in TrackSource_CurrentChanged from
    ''' writing back.
    ''' </summary>
    Private Sub TrackName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackName.TextChanged
        If TrackList.SelectedIndex >= 0 Then
            If IsDBNull(TrackSource.Current("NAME")) Then
                If TrackName.Text = "" Then
                    Exit Sub
                End If
                TrackSource.Current("NAME") = TrackName.Text
                ' The row is committed right away. Because the source is sorted by NAME, the row
                ' may move, and TrackSource_ListChanged keeps it current.
                TrackSource.EndEdit()
            Else

                If TrackName.Text = TrackSource.Current("NAME") Then
                    Exit Sub
                End If

                TrackSource.Current("NAME") = TrackName.Text
                TrackSource.EndEdit()
            End If
            'Update the race manager dropdown item
            Dim kTrackItem As New DBListItem
            kTrackItem.Key = TrackSource.Current("TRACKID")
            With frmRaceManager.NodeTrackComboBox.DropDownItems
                ' Looks for the race manager dropdown entry whose key matches this track's
                ' TRACKID. If none matches, the dropdown and tree are left unchanged.
                Dim kIndex As Integer = .FindIndex(AddressOf kTrackItem.CompareKeys)

                If kIndex >= 0 Then
                    DirectCast(.Item(kIndex), DBListItem).Name = TrackSource.Current("NAME")
                    ' Re-sorts the entries by Name so the renamed track takes its alphabetical
                    ' place, as Add and Duplicate also do.
                    .Sort(Function(a As DBListItem, b As DBListItem)
                              Return a.Name.CompareTo(b.Name)
                          End Function)
                    frmRaceManager.RaceTree.Refresh()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The handlers for all six numeric controls follow one pattern. A value equal to the row's
    ''' value is ignored. Otherwise it is stored, committed and passed to UpdateTrackSettings, so
    ''' the race held in MyRace sees the edit at once.
    ''' </summary>
    Private Sub TrackMinLapTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackMinLapTime.ValueChanged
        If TrackList.SelectedIndex >= 0 Then
            If TrackMinLapTime.Value = TrackSource.Current("MINLAPTIME") Then
                Exit Sub
            End If
            TrackSource.Current("MINLAPTIME") = TrackMinLapTime.Value

            TrackSource.EndEdit()
            UpdateTrackSettings()
        End If
    End Sub

    Private Sub TrackMinPitTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackMinPitTime.ValueChanged
        If TrackList.SelectedIndex >= 0 Then
            If TrackMinPitTime.Value = TrackSource.Current("MINPITTIME") Then
                Exit Sub
            End If
            TrackSource.Current("MINPITTIME") = TrackMinPitTime.Value
            TrackSource.EndEdit()
            UpdateTrackSettings()
        End If
    End Sub

    Private Sub TrackPitEntranceMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackPitEntranceMin.ValueChanged
        If TrackList.SelectedIndex >= 0 Then
            ' With the equality check, setting the control from the row during a reload does not
            ' count as an edit.
            If TrackPitEntranceMin.Value = TrackSource.Current("PITENTRANCEMIN") Then
                Exit Sub
            End If
            TrackSource.Current("PITENTRANCEMIN") = TrackPitEntranceMin.Value
            TrackSource.EndEdit()
            UpdateTrackSettings()
        End If
    End Sub

    Private Sub TrackPitEntranceMax_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackPitEntranceMax.ValueChanged
        If TrackList.SelectedIndex >= 0 Then
            If TrackPitEntranceMax.Value = TrackSource.Current("PITENTRANCEMAX") Then
                Exit Sub
            End If
            TrackSource.Current("PITENTRANCEMAX") = TrackPitEntranceMax.Value
            TrackSource.EndEdit()
            UpdateTrackSettings()
        End If
    End Sub

    Private Sub KERSCapacity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KERSCapacity.ValueChanged
        If TrackList.SelectedIndex >= 0 Then
            ' For example, if the user raises the capacity from 2 to 3, the row gets 3, the edit
            ' is committed, and MyRace.KERSCapacity becomes 3 when MyRace uses this track.
            If KERSCapacity.Value = TrackSource.Current("KERSCAPACITY") Then
                Exit Sub
            End If
            TrackSource.Current("KERSCAPACITY") = KERSCapacity.Value
            TrackSource.EndEdit()
            UpdateTrackSettings()
        End If
    End Sub

    Private Sub KERSAddLap_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KERSAddLap.ValueChanged
        If TrackList.SelectedIndex >= 0 Then
            If KERSAddLap.Value = TrackSource.Current("KERSADDLAP") Then
                Exit Sub
            End If
            TrackSource.Current("KERSADDLAP") = KERSAddLap.Value
            TrackSource.EndEdit()
            UpdateTrackSettings()
        End If
    End Sub

    Private Sub AddButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' AddNew makes the new row current, so the assignments below fill that row. The fallback
        ' values match those TrackSource_CurrentChanged uses.
        TrackSource.AddNew()
        TrackSource.Current("TRACKID") = 0
        TrackSource.Current("NAME") = "New Track"
        TrackSource.Current("MINLAPTIME") = 1.0
        TrackSource.Current("MINPITTIME") = 0.0
        TrackSource.Current("PITENTRANCEMIN") = 0.0
        TrackSource.Current("PITENTRANCEMAX") = 0.0
        TrackSource.Current("KERSCAPACITY") = 2.0
        TrackSource.Current("KERSADDLAP") = 0.5
        TrackSource.EndEdit()
        ' TRACKID is read only after the save. The dropdown item built below therefore carries
        ' whatever value the row holds once it is stored.
        MyDB.Save()
        ' Refreshes the editors and buttons for the new row, which after EndEdit sits at its
        ' sorted position.
        TrackSource_CurrentChanged(Nothing, Nothing)
        'add item to dropdown
        Dim kTrackItem As New DBListItem(TrackSource.Current("TRACKID"), TrackSource.Current("NAME"))
        frmRaceManager.NodeTrackComboBox.DropDownItems.Add(kTrackItem)
        frmRaceManager.NodeTrackComboBox.DropDownItems.Sort(Function(a As DBListItem, b As DBListItem)
                                                                Return a.Name.CompareTo(b.Name)
                                                            End Function)
        frmRaceManager.RaceTree.Refresh()
    End Sub

    Private Sub DuplicateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateButton.Click
        Dim kName As String
        Dim kMinLapTime As Decimal
        Dim kKERSAddLap As Decimal
        Dim kKERSCapacity As Decimal
        Dim kPitEntranceMin As Decimal
        Dim kPitEntranceMax As Decimal
        Dim kMinPitTime As Decimal

        ' Every field is copied into locals before AddNew, because AddNew changes Current to the
        ' empty new row. A DBNull field falls back to a default.
        If Not IsDBNull(TrackSource.Current("NAME")) Then
            kName = TrackSource.Current("NAME")
        Else
            kName = "New Track"
        End If

        If Not IsDBNull(TrackSource.Current("MINLAPTIME")) Then
            kMinLapTime = TrackSource.Current("MINLAPTIME")
        Else
            kMinLapTime = 1
        End If

        If Not IsDBNull(TrackSource.Current("MINPITTIME")) Then
            kMinPitTime = TrackSource.Current("MINPITTIME")
        Else
            kMinPitTime = 1
        End If

        If Not IsDBNull(TrackSource.Current("PITENTRANCEMIN")) Then
            kPitEntranceMin = TrackSource.Current("PITENTRANCEMIN")
        Else
            kPitEntranceMin = 0
        End If

        If Not IsDBNull(TrackSource.Current("PITENTRANCEMAX")) Then
            kPitEntranceMax = TrackSource.Current("PITENTRANCEMAX")
        Else
            kPitEntranceMax = 0
        End If

        If Not IsDBNull(TrackSource.Current("KERSCAPACITY")) Then
            kKERSCapacity = TrackSource.Current("KERSCAPACITY")
        Else
            kKERSCapacity = 2
        End If

        If Not IsDBNull(TrackSource.Current("KERSADDLAP")) Then
            kKERSAddLap = TrackSource.Current("KERSADDLAP")
        Else
            kKERSAddLap = 0.5
        End If

        TrackSource.AddNew()
        TrackSource.Current("TRACKID") = 0
        ' The name gets a prefix on each copy. For example, duplicating "Track A" gives "Copy of
        ' Track A", and duplicating that gives "Copy of Copy of Track A".
        TrackSource.Current("NAME") = "Copy of " & kName
        TrackSource.Current("MINLAPTIME") = kMinLapTime
        TrackSource.Current("MINPITTIME") = kMinPitTime
        TrackSource.Current("PITENTRANCEMIN") = kPitEntranceMin
        TrackSource.Current("PITENTRANCEMAX") = kPitEntranceMax
        TrackSource.Current("KERSCAPACITY") = kKERSCapacity
        TrackSource.Current("KERSADDLAP") = kKERSAddLap
        TrackSource.EndEdit()
        MyDB.Save()
        TrackSource_CurrentChanged(Nothing, Nothing)
        'add item to dropdown
        Dim kTrackItem As New DBListItem(TrackSource.Current("TRACKID"), TrackSource.Current("NAME"))
        frmRaceManager.NodeTrackComboBox.DropDownItems.Add(kTrackItem)
        frmRaceManager.NodeTrackComboBox.DropDownItems.Sort(Function(a As DBListItem, b As DBListItem)
                                                                Return a.Name.CompareTo(b.Name)
                                                            End Function)
        frmRaceManager.RaceTree.Refresh()
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' The row is removed and saved only when the user answers Yes. The race manager tree is
        ' rebuilt whichever answer is given.
        If MsgBox("Are you sure you want to delete this track?" & vbCr & _
                   "NOTE: All races on this track will also be deleted", MsgBoxStyle.YesNo, "Delete Track") = MsgBoxResult.Yes Then
            TrackSource.RemoveCurrent()
            TrackSource.EndEdit()
            MyDB.Save()
            ' After RemoveCurrent another row, or none, becomes current. The editors, buttons and
            ' frmPaceEdit are refreshed to match.
            TrackSource_CurrentChanged(Nothing, Nothing)
        End If
        'refresh dropdown
        frmRaceManager.RefreshTree()
    End Sub

    Private Sub TrackSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles TrackSource.ListChanged
        ' Keeps the current row on whatever row just changed. After AddNew the new row becomes
        ' current, and after a rename re-sorts the list the renamed track stays current and, through
        ' FollowListMove, selected.
        If TrackSource.Count > 0 Then TrackSource.Position = e.NewIndex
        FollowListMove(TrackSource, TrackList, e)
    End Sub


    ''' <summary>
    ''' Copies all six values into MyRace only when MyRace.TrackID equals the current row's TRACKID.
    ''' Edits to any other track change only the stored row.
    ''' </summary>
    Private Sub UpdateTrackSettings()
        If MyRace.TrackID = TrackSource.Current("TRACKID") Then
            MyRace.MinLapTime = CDec(TrackSource.Current("MINLAPTIME"))
            MyRace.MinPitTime = CDec(TrackSource.Current("MINPITTIME"))
            MyRace.PitEntranceMin = CDec(TrackSource.Current("PITENTRANCEMIN"))
            MyRace.PitEntranceMax = CDec(TrackSource.Current("PITENTRANCEMAX"))
            MyRace.KERSCapacity = CDec(TrackSource.Current("KERSCAPACITY"))
            MyRace.KERSAddLap = CDec(TrackSource.Current("KERSADDLAP"))
        End If
    End Sub



End Class
