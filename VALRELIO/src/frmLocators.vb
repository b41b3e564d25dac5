''' <summary>
''' Docked tool window for editing the locator rows of MyDB.LocatorTable. A list sorted by name is
''' bound through LocatorSource, next to name, ID and type editors and add, duplicate and delete
''' buttons. Selecting a row runs LocatorSource_CurrentChanged, which fills the editors and repairs
''' null or out-of-range values in the row. The editor change handlers write back to the row and
''' commit it, and ID or type changes also reload locators in MyDB. Closing only hides the window,
''' remembering its dock state for Show, and the splitter position is kept in MySettings.
''' </summary>
Public Class frmLocators
    ''' <summary>
    ''' Dock state saved by Hide and reused by Show; it is Unknown until the first Hide.
    ''' </summary>
    Private pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState
    ''' <summary>
    ''' Set by SplitterMoving, which fires during a user drag, so SplitterMoved saves only dragged
    ''' positions and not the ones set in code by Load and Resize.
    ''' </summary>
    Private pSplitterMoving As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pSplitterMoving = False

    End Sub
    ''' <summary>
    ''' Shadows the base Hide so that the close path and callers both record the dock state and
    ''' uncheck the main menu item.
    ''' </summary>
    Public Shadows Sub Hide()

        ' Read before DockState is set to Hidden below; reading it afterwards would store Hidden,
        ' and Show would then reopen the window hidden.
        pLastDockState = DockState

        frmMain.LocatorsToolStripMenuItem.Checked = False
        Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()

    End Sub
    Public Shadows Sub Show()

        ' No state has been saved yet, so the window opens docked on the right by default.
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then
            pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        End If

        frmMain.LocatorsToolStripMenuItem.Checked = True
        ' Docks into the main form's panel in the remembered state.
        MyBase.Show(frmMain.DockPanel, pLastDockState)

    End Sub
    Private Sub frmLocators_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Applies the stored splitter distance again after each resize, but skips it while the
        ' width is zero.
        If Me.Width > 0 Then
            SplitContainerV.SplitterDistance = MySettings.WindowSplitLocatorV
        End If
    End Sub
    Private Sub Splitter_SplitterMoving(sender As Object, e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainerV.SplitterMoving
        pSplitterMoving = True
    End Sub
    Private Sub Splitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerV.SplitterMoved
        If pSplitterMoving Then
            Dim SplitContainer As SplitContainer = sender
            ' Choosing by control name lets other split containers share this handler later, each
            ' with its own setting.
            Select Case SplitContainer.Name
                Case "SplitContainerV"
                    MySettings.WindowSplitLocatorV = SplitContainer.SplitterDistance
            End Select
            pSplitterMoving = False
        End If
    End Sub
    Private Sub frmLocators_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The close is cancelled so the form object survives and can be shown again; Hide also
        ' keeps the menu check in sync.
        e.Cancel = True
        Me.Hide()

    End Sub
    Private Sub frmLocators_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        SplitContainerV.SplitterDistance = MySettings.WindowSplitLocatorV

        ' The items are display text and Sorted reorders them, so the handlers below match on the
        ' text and never on an index.
        LocatorType.Items.Add("Pit Entry")
        LocatorType.Items.Add("Pit Exit")
        LocatorType.Items.Add("Start/Finish")
        LocatorType.Items.Add("Sector")
        LocatorType.Sorted = True

        LoadData()

    End Sub
    ''' <summary>
    ''' Binds the list to the locator table when the database is open and unbinds everything
    ''' otherwise. CurrentChanged is then called directly, so the editors and buttons match the new
    ''' state even if no current-change event is raised.
    ''' </summary>
    Public Sub LoadData()

        If MyDB.IsOpen Then

            LocatorSource.DataSource = MyDB.LocatorTable
            LocatorSource.DataMember = MyDB.LocatorTable.TableName
            ' Rows are kept sorted by name, so an edited name can move its row;
            ' LocatorSource_ListChanged follows that move.
            LocatorSource.Sort = "NAME"
            LocatorSource.MoveFirst()

            LocatorList.DataSource = LocatorSource
            LocatorList.DisplayMember = "NAME"
            LocatorSource.ResetBindings(True)

        Else
            LocatorSource.Sort = ""
            LocatorSource.DataSource = Nothing
            LocatorSource.DataMember = Nothing

            LocatorList.DataSource = Nothing
            LocatorList.DisplayMember = Nothing
            LocatorSource.ResetBindings(True)

        End If

        LocatorSource_CurrentChanged(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Handles three states: with the database closed every control is disabled; with no current
    ''' row only Add is enabled; with a current row the editors are filled from it.
    ''' </summary>
    Private Sub LocatorSource_CurrentChanged(sender As Object, e As System.EventArgs) Handles LocatorSource.CurrentChanged

        If MyDB.IsOpen Then

            If Not IsNothing(LocatorSource.Current) Then

                ' A null NAME is written back as an empty string, so that LocatorName_TextChanged
                ' later compares two strings.
                If Not IsDBNull(LocatorSource.Current("NAME")) Then
                    LocatorName.Text = LocatorSource.Current("NAME")
                Else
                    LocatorName.Text = ""
                    LocatorSource.Current("NAME") = ""
                End If

                If Not IsDBNull(LocatorSource.Current("LOCATORID")) Then
                    ' An ID outside the spinner's range is reset to 1. For example, if Maximum
                    ' were 10 and the row held 15, both the row and the control become 1.
                    If LocatorSource.Current("LOCATORID") < LocatorID.Minimum Or LocatorSource.Current("LOCATORID") > LocatorID.Maximum Then
                        ' The row is written before the control, so the ValueChanged handler finds
                        ' the values equal and returns without reloading the locators.
                        LocatorSource.Current("LOCATORID") = 1
                        LocatorID.Value = 1
                    Else
                        LocatorID.Value = LocatorSource.Current("LOCATORID")
                    End If
                Else
                    LocatorSource.Current("LOCATORID") = 1
                    LocatorID.Value = 1
                End If

                If Not IsDBNull(LocatorSource.Current("LOCATORTYPE")) Then
                    Select Case LocatorSource.Current("LOCATORTYPE")
                        Case Globals.LocatorTypes.PitIn
                            LocatorType.SelectedItem = "Pit Entry"
                        Case Globals.LocatorTypes.PitOut
                            LocatorType.SelectedItem = "Pit Exit"
                        Case Globals.LocatorTypes.StartFinish
                            LocatorType.SelectedItem = "Start/Finish"
                        Case Globals.LocatorTypes.Sector
                            LocatorType.SelectedItem = "Sector"
                        ' Unknown type codes are shown and stored as Sector.
                        Case Else
                            LocatorType.SelectedItem = "Sector"
                            LocatorSource.Current("LOCATORTYPE") = Globals.LocatorTypes.Sector
                    End Select
                Else
                    ' The row is set before the control, so SelectedIndexChanged finds the values
                    ' equal and exits.
                    LocatorSource.Current("LOCATORTYPE") = Globals.LocatorTypes.Sector
                    LocatorType.SelectedItem = "Sector"
                End If

                AddButton.Enabled = True
                DuplicateButton.Enabled = True
                DeleteButton.Enabled = True

                EnableControls()
            Else
                AddButton.Enabled = True
                DuplicateButton.Enabled = False
                DeleteButton.Enabled = False

                DisableControls()
            End If

        Else
            AddButton.Enabled = False
            DuplicateButton.Enabled = False
            DeleteButton.Enabled = False

            DisableControls()

        End If
    End Sub
    Private Sub EnableControls()

        LocatorName.Enabled = True
        LocatorID.Enabled = True
        LocatorType.Enabled = True

    End Sub
    ''' <summary>
    ''' Clears the name and resets the ID to 1 before disabling the editors.
    ''' </summary>
    Private Sub DisableControls()

        LocatorName.Text = ""
        LocatorID.Value = 1
        LocatorName.Enabled = False
        LocatorID.Enabled = False
        LocatorType.Enabled = False

    End Sub
    Private Sub LocatorName_TextChanged(sender As Object, e As System.EventArgs) Handles LocatorName.TextChanged

        If LocatorList.SelectedIndex >= 0 Then

            If IsDBNull(LocatorSource.Current("NAME")) Then
                ' Leaves a null NAME as it is while the text box is empty.
                If LocatorName.Text = "" Then Exit Sub

                LocatorSource.Current("NAME") = LocatorName.Text
                LocatorSource.EndEdit()

            Else
                ' Returns early when the text only echoes the value that CurrentChanged just
                ' loaded.
                If LocatorName.Text = LocatorSource.Current("NAME") Then Exit Sub
                LocatorSource.Current("NAME") = LocatorName.Text
                ' Commits on every keystroke and does not save the database or reload the
                ' locators.
                LocatorSource.EndEdit()
            End If

        End If
    End Sub
    Private Sub LocatorID_ValueChanged(sender As Object, e As System.EventArgs) Handles LocatorID.ValueChanged

        If LocatorList.SelectedIndex >= 0 Then

            ' Equal values mean the change came from CurrentChanged and not from the user.
            If LocatorID.Value = LocatorSource.Current("LOCATORID") Then Exit Sub

            LocatorSource.Current("LOCATORID") = LocatorID.Value

            LocatorSource.EndEdit()

            ' MyDB reloads its locators so the new ID takes effect; the database is not saved
            ' here.
            UpdateLocatorSettings()
        End If

    End Sub
    Private Sub LocatorType_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles LocatorType.SelectedIndexChanged

        Dim DB_Value As Globals.LocatorTypes

        ' Skips rows whose type is still null; CurrentChanged fills it in before the user can edit
        ' it.
        If LocatorList.SelectedIndex >= 0 And LocatorSource.Current("LOCATORTYPE") IsNot DBNull.Value Then

            ' Maps the display text back to the enum; if no text matches, DB_Value keeps the
            ' enum's default value.
            Select Case LocatorType.SelectedItem
                Case "Pit Entry"
                    DB_Value = Globals.LocatorTypes.PitIn
                Case "Pit Exit"
                    DB_Value = Globals.LocatorTypes.PitOut
                Case "Start/Finish"
                    DB_Value = Globals.LocatorTypes.StartFinish
                Case "Sector"
                    DB_Value = Globals.LocatorTypes.Sector
            End Select

            If DB_Value = LocatorSource.Current("LOCATORTYPE") Then Exit Sub

            LocatorSource.Current("LOCATORTYPE") = DB_Value

            LocatorSource.EndEdit()

            UpdateLocatorSettings()
        End If

    End Sub
    Private Sub AddButton_Click(sender As Object, e As System.EventArgs) Handles AddButton.Click

        ' The new row gets the same defaults that CurrentChanged uses when it repairs a row: ID 1
        ' and type Sector.
        LocatorSource.AddNew()
        LocatorSource.Current("ID") = 0
        LocatorSource.Current("NAME") = "New Locator"
        LocatorSource.Current("LOCATORID") = 1
        LocatorSource.Current("LOCATORTYPE") = Globals.LocatorTypes.Sector
        LocatorSource.EndEdit()

        MyDB.Save()
        ' Run again so the editors show the new row and the buttons are enabled.
        LocatorSource_CurrentChanged(Nothing, Nothing)

    End Sub
    Private Sub DuplicateButton_Click(sender As Object, e As System.EventArgs) Handles DuplicateButton.Click

        Dim LocatorID As Integer
        Dim LocatorName As String
        Dim LocatorType As Globals.LocatorTypes

        ' The source values are read before AddNew, because AddNew makes the new row current.
        If Not IsDBNull(LocatorSource.Current("NAME")) Then
            LocatorName = LocatorSource.Current("NAME")
        Else
            LocatorName = "New Locator"
        End If
        If Not IsDBNull(LocatorSource.Current("LOCATORID")) Then
            LocatorID = LocatorSource.Current("LOCATORID")
        Else
            LocatorID = 1
        End If
        If Not IsDBNull(LocatorSource.Current("LOCATORTYPE")) Then
            LocatorType = LocatorSource.Current("LOCATORTYPE")
        Else
            LocatorType = Globals.LocatorTypes.Sector
        End If

        LocatorSource.AddNew()
        LocatorSource.Current("ID") = 0
        ' For example, a locator named "Turn 1" is copied as "Copy of Turn 1", with the same ID
        ' and type.
        LocatorSource.Current("NAME") = "Copy of " & LocatorName
        LocatorSource.Current("LOCATORID") = LocatorID
        LocatorSource.Current("LOCATORTYPE") = LocatorType
        LocatorSource.EndEdit()

        MyDB.Save()
        LocatorSource_CurrentChanged(Nothing, Nothing)

    End Sub
    Private Sub DeleteButton_Click(sender As Object, e As System.EventArgs) Handles DeleteButton.Click

        If MsgBox("Are you sure you want to delete this locator?", MsgBoxStyle.YesNo, "Delete Locator") = MsgBoxResult.Yes Then
            ' The removal is committed and saved only after the user answers Yes.
            LocatorSource.RemoveCurrent()
            LocatorSource.EndEdit()

            MyDB.Save()
            LocatorSource_CurrentChanged(Nothing, Nothing)
        End If

    End Sub
    ''' <summary>
    ''' With Sort = "NAME", renaming a row can move it in the list. Following e.NewIndex keeps the
    ''' added or edited row selected; FollowListMove keeps the list box showing it under Mono.
    ''' </summary>
    Private Sub LocatorSource_ListChanged(sender As Object, e As System.ComponentModel.ListChangedEventArgs) Handles LocatorSource.ListChanged

        ' The Count guard avoids setting a position while the list is empty.
        If LocatorSource.Count > 0 Then LocatorSource.Position = e.NewIndex
        FollowListMove(LocatorSource, LocatorList, e)

    End Sub
    ''' <summary>
    ''' Called only by the ID and type handlers; name changes do not reload the locators.
    ''' </summary>
    Private Sub UpdateLocatorSettings()
        '---------------------------------------------
        'Reload configuration based on new preferences
        '---------------------------------------------

        MyDB.LoadLocators()

    End Sub

End Class
