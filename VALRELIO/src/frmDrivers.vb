''' <summary>
''' The driver editor, the twin of frmCars for the DRIVER table. Add, duplicate and delete call
''' MyDB.Save at once; field edits commit the row with EndEdit and reload any live car that
''' holds the driver.
''' </summary>
Public Class frmDrivers
    ''' <summary>
    ''' The dock position that Hide records and Show reuses. It starts as Unknown until the first
    ''' Hide runs.
    ''' </summary>
    Dim pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState
    ''' <summary>
    ''' Raised only by a user drag. It links SplitterMoving to SplitterMoved so that only drags
    ''' reach the saved setting.
    ''' </summary>
    Dim pSplitterMoving As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pSplitterMoving = False
        ' The enums run from 0 in steps of 1, so an item's index is the value stored.
        DriverBrakeStrength.Items.AddRange([Enum].GetNames(GetType(Throttle.BrakeStregth)))
        DriverBrakeButton.Items.AddRange([Enum].GetNames(GetType(Throttle.BrakeButtonType)))
        DriverSwitchButton.Items.AddRange([Enum].GetNames(GetType(Throttle.SwitchButtonType)))
    End Sub

    ''' <summary>
    ''' The dock state is read before it is set to Hidden. Reading it afterwards would store Hidden,
    ''' and the next Show would reopen the window hidden. The menu tick is cleared here so it stays
    ''' in step with the window.
    ''' </summary>
    Public Overloads Sub Hide()
        pLastDockState = Me.DockState
        frmMain.DriversToolStripMenuItem.Checked = False
        Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub

    ''' <summary>
    ''' Shadows the base Show so that every show goes through the main form's DockPanel at the
    ''' remembered position.
    ''' </summary>
    Public Overloads Sub Show()
        ' Unknown means Hide has not yet run, so the first Show docks the window on the right.
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then
            pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        End If
        frmMain.DriversToolStripMenuItem.Checked = True
        ' Setting the menu tick first keeps it in step with the window that is about to appear.
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub

    Private Sub frmDrivers_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The saved distance is reapplied on every resize, so the split keeps its saved size. A
        ' zero-width form is skipped.
        If Me.Width > 0 Then
            SplitContainerV.SplitterDistance = Globals.MySettings.WindowSplitDriverV
        End If
    End Sub

    Private Sub Splitter_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) Handles SplitContainerV.SplitterMoving
        pSplitterMoving = True
    End Sub

    Private Sub Splitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerV.SplitterMoved
        ' Only a dragged splitter is saved; Load and Resize set the distance without SplitterMoving.
        If pSplitterMoving Then
            ' The setting is written only here, so Resize and Load apply whatever the last drag
            ' left.
            MySettings.WindowSplitDriverV = SplitContainerV.SplitterDistance
            pSplitterMoving = False
        End If
    End Sub

    Private Sub frmDrivers_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing hides the window so this instance and its bindings can be shown again.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmDrivers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The splitter is placed before any rows are bound.
        SplitContainerV.SplitterDistance = MySettings.WindowSplitDriverV
        LoadData()
    End Sub

    Public Sub LoadData()
        ' With a database open, the list is bound sorted by NAME and moved to the first row.
        ' Otherwise every binding is removed, so no rows from a closed database stay on screen.
        If (MyDB.IsOpen) Then
            DriverSource.DataSource = MyDB.DriverTable
            DriverSource.DataMember = MyDB.DriverTable.TableName
            DriverSource.Sort = "NAME"
            DriverSource.MoveFirst()
            DriverList.DataSource = DriverSource
            DriverList.DisplayMember = "NAME"
            DriverSource.ResetBindings(True)
        Else
            DriverSource.Sort = ""
            DriverSource.DataSource = Nothing
            DriverSource.DataMember = Nothing
            DriverList.DataSource = Nothing
            DriverList.DisplayMember = Nothing
            DriverSource.ResetBindings(True)
        End If
        ' Called directly, so the controls and buttons are filled or cleared whichever branch ran.
        DriverSource_CurrentChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Fills the controls from the current driver. A null or out-of-range field is overwritten
    ''' in the row itself with the default the control then shows.
    ''' </summary>
    Private Sub DriverSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DriverSource.CurrentChanged
        If MyDB.IsOpen AndAlso DriverSource.Current IsNot Nothing Then
            DriverName.Text = RowValue("NAME", "")
            DriverPronounced.Text = RowValue("PRONOUNCED", "")

            If IsDBNull(DriverSource.Current("PICTURE")) = False Then
                Try
                    ' The decoded bitmap is copied into a new Bitmap. The copy does not depend on
                    ' the stream, so both the stream and the first bitmap can be disposed. The old
                    ' image is disposed before it is replaced.
                    Dim ms As New System.IO.MemoryStream(CType(DriverSource.Current("PICTURE"), Byte()))
                    Dim src As Bitmap = New Bitmap(ms)
                    Dim img As Bitmap = New Bitmap(src)
                    src.Dispose()
                    If DriverPicture.Image IsNot Nothing Then DriverPicture.Image.Dispose()
                    DriverPicture.Image = img
                    ms.Dispose()
                Catch ex As Exception
                    ' Bytes that do not decode as an image are set to null in the row, so later
                    ' visits go straight to the blank image.
                    DriverSource.Current("PICTURE") = DBNull.Value
                    If DriverPicture.Image IsNot Nothing Then DriverPicture.Image.Dispose()
                    DriverPicture.Image = My.Resources.ImageBlank
                End Try
            Else
                If DriverPicture.Image IsNot Nothing Then DriverPicture.Image.Dispose()
                DriverPicture.Image = My.Resources.ImageBlank
            End If

            Try
                ' A value that Color.FromArgb cannot take throws. The row is then reset to opaque
                ' red, whose ARGB value is -65536.
                DriverColourButton.BackColor = Color.FromArgb(RowValue("COLOUR", Color.Red.ToArgb))
            Catch ex As Exception
                DriverSource.Current("COLOUR") = Color.Red.ToArgb
                DriverColourButton.BackColor = Color.Red
            End Try

            ' Each range check uses the control's own Minimum and Maximum. For example, if a
            ' control allowed 0 to 100 and the row held 120, the row would be rewritten to the
            ' default and the control would show it. Setting a control raises its change handler,
            ' but SetField then finds the row equal and skips.
            DriverPower.Value = RowValue("POWER", 100, DriverPower.Minimum, DriverPower.Maximum)
            ' The combo items come from the enum names, so the valid indexes run from 0 to Count -
            ' 1, matching the stored enum values.
            DriverBrakeStrength.SelectedIndex = RowValue("BRAKESTRENGTH", Throttle.BrakeStregth.MediumHard, 0, DriverBrakeStrength.Items.Count - 1)
            DriverDynamicBrake.Checked = RowValue("DYNAMICBRAKE", False)
            DriverProgressiveBrake.Checked = RowValue("PROGRESSIVEBRAKE", True)
            DriverBrakeButton.SelectedIndex = RowValue("BRAKEBUTTON", Throttle.BrakeButtonType.Brake, 0, DriverBrakeButton.Items.Count - 1)
            DriverSwitchButton.SelectedIndex = RowValue("SWITCHBUTTON", Throttle.SwitchButtonType.Lights, 0, DriverSwitchButton.Items.Count - 1)
            DriverPaceCar.Checked = RowValue("PACECAR", False)
            DriverStartSpeed.Value = RowValue("STARTSPEED", 50, DriverStartSpeed.Minimum, DriverStartSpeed.Maximum)
            DriverTargetLapTime.Value = RowValue("TARGETLAPTIME", 0, DriverTargetLapTime.Minimum, DriverTargetLapTime.Maximum)
            DriverVariableThrottle.Checked = RowValue("VARIABLETHROTTLE", False)
            DriverLaneChange.Checked = RowValue("LANECHANGE", False)
            DriverLaneChance.Value = RowValue("LANECHANCE", 50, DriverLaneChance.Minimum, DriverLaneChance.Maximum)

            ' The favourite car list is refilled each time, so renamed or new cars show. A
            ' favourite that is no longer a car becomes 0, no favourite.
            Dim id As Integer = RowValue("FAVOURITECARID", 0)
            DriverFavouriteCar.Items.Clear()
            ' An empty filter selects every car, sorted by NAME. Selecting the matching item
            ' raises the favourite handler, which writes nothing because the id is unchanged.
            For Each r As DataRow In MyDB.CarTable.Select("", "NAME")
                DriverFavouriteCar.Items.Add(New DBListItem(r("CARID"), r("NAME")))
                If r("CARID") = id Then DriverFavouriteCar.SelectedIndex = DriverFavouriteCar.Items.Count - 1
            Next
            ' The fallback 0 is written to the row without EndEdit. It is committed only with a
            ' later edit.
            If DriverFavouriteCar.SelectedIndex < 0 Then DriverSource.Current("FAVOURITECARID") = 0

            ' A current row exists, so every editing action is enabled.
            AddButton.Enabled = True
            DuplicateButton.Enabled = True
            DeleteButton.Enabled = True
            TableLayoutPanel.Enabled = True
        Else
            ' Rows can be added when there are none, but not without a database.
            AddButton.Enabled = MyDB.IsOpen
            DuplicateButton.Enabled = False
            DeleteButton.Enabled = False
            DriverName.Text = ""
            DriverPronounced.Text = ""
            DriverPicture.Image = Nothing
            ' Uses the system Control colour, so an empty form shows a plain button.
            DriverColourButton.BackColor = Drawing.Color.FromName("Control")
            DriverFavouriteCar.Items.Clear()
            TableLayoutPanel.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The current row's value of column, after writing def into the row when the value is null
    ''' or, where hi is above lo, outside lo to hi.
    ''' </summary>
    Private Function RowValue(ByVal column As String, ByVal def As Object, Optional ByVal lo As Decimal = 0, Optional ByVal hi As Decimal = 0) As Object
        Dim v As Object = DriverSource.Current(column)
        ' Or does not short-circuit, so both bounds are tested. The check runs only when hi is
        ' above lo, and the default (0, 0) skips it. For example, LANECHANCE 120 with bounds 0 to
        ' 100 is replaced by 50. def itself is not checked against the range.
        If IsDBNull(v) OrElse (hi > lo AndAlso (v < lo Or v > hi)) Then
            DriverSource.Current(column) = def
            v = def
        End If
        Return v
    End Function

    ''' <summary>
    ''' Writes an edited value to the current row. A value equal to the row's is skipped, so
    ''' filling the controls from the row writes nothing back.
    ''' </summary>
    Private Sub SetField(ByVal column As String, ByVal value As Object)
        ' With no list selection there is no row to write to.
        If DriverList.SelectedIndex < 0 Then Exit Sub
        ' The null test comes first, so a null field always takes the new value.
        If Not IsDBNull(DriverSource.Current(column)) AndAlso DriverSource.Current(column) = value Then Exit Sub
        DriverSource.Current(column) = value
        ' EndEdit commits the row before UpdateDriverSettings, so the live cars reload the new
        ' value.
        DriverSource.EndEdit()
        UpdateDriverSettings()
    End Sub

    Private Sub Texts_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverName.TextChanged, DriverPronounced.TextChanged
        ' Each control's Tag holds the name of its column, so one handler serves every text box.
        SetField(sender.Tag, sender.Text)
    End Sub

    Private Sub Numbers_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverPower.ValueChanged, DriverStartSpeed.ValueChanged, DriverTargetLapTime.ValueChanged, DriverLaneChance.ValueChanged
        SetField(sender.Tag, sender.Value)
    End Sub

    Private Sub Checks_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverDynamicBrake.CheckedChanged, DriverProgressiveBrake.CheckedChanged, DriverPaceCar.CheckedChanged, DriverVariableThrottle.CheckedChanged, DriverLaneChange.CheckedChanged
        SetField(sender.Tag, sender.Checked)
    End Sub

    Private Sub Choices_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverBrakeStrength.SelectedIndexChanged, DriverBrakeButton.SelectedIndexChanged, DriverSwitchButton.SelectedIndexChanged
        ' SelectedIndex is -1 while a combo is cleared or unset. That state is skipped so that -1
        ' is never stored.
        If sender.SelectedIndex >= 0 Then SetField(sender.Tag, sender.SelectedIndex)
    End Sub

    Private Sub DriverFavouriteCar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverFavouriteCar.SelectedIndexChanged
        ' The item's Key is the car's CARID, which is the value FAVOURITECARID holds.
        If DriverFavouriteCar.SelectedIndex >= 0 Then SetField("FAVOURITECARID", DirectCast(DriverFavouriteCar.SelectedItem, DBListItem).Key)
    End Sub

    Private Sub DriverPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverPicture.Click
        If Not (DriverList.SelectedIndex < 0) Then
            OpenFileDialog.FileName = DriverPicture.ImageLocation
            OpenFileDialog.Filter = "JPG Files|*.jpg|GIF Files|*.gif|BMP Files|*.bmp"
            If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
                Try
                    Dim oSourceImage As New Bitmap(OpenFileDialog.FileName)
                    ' The picture is stored resized, not at the file's size.
                    Dim oResizedImage As Bitmap = ResizeImage(oSourceImage, New Drawing.Size(400, 400), True)
                    oSourceImage.Dispose()
                    If (Not DriverPicture.Image Is Nothing) Then DriverPicture.Image.Dispose()
                    DriverPicture.Image = oResizedImage
                    Dim ms As New System.IO.MemoryStream
                    ' The row holds the JPEG bytes of the resized image. CurrentChanged decodes
                    ' these bytes.
                    oResizedImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    DriverSource.Current("PICTURE") = ms.ToArray
                    ms.Dispose()
                    DriverSource.EndEdit()
                    UpdateDriverSettings()
                Catch ex As Exception
                    ' A file that fails to load leaves the row's PICTURE as it was. Only the
                    ' display falls back to blank.
                    DriverPicture.Image = My.Resources.ImageBlank
                End Try
            End If
        End If
    End Sub

    Private Sub DriverColourButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriverColourButton.Click
        If Not (DriverList.SelectedIndex < 0) Then
            ColourDialog.Color = DriverColourButton.BackColor
            If (ColourDialog.ShowDialog() = DialogResult.OK) Then
                Dim CorrectedColour As Color = ColourDialog.Color
                ' Dark picks are lifted so the brightest channel reaches 90, keeping the hue.
                If (CorrectedColour.R < 90) AndAlso (CorrectedColour.G < 90) AndAlso (CorrectedColour.B < 90) Then
                    ' For example, a pick of (30, 60, 10) has 60 as its brightest channel.
                    ' AdjWanted is 30, so the colour becomes (60, 90, 40). The alpha becomes
                    ' opaque.
                    Dim AdjWanted As Integer = 90 - Math.Max(Math.Max(CorrectedColour.R, CorrectedColour.G), CorrectedColour.B)
                    CorrectedColour = Color.FromArgb(CorrectedColour.R + AdjWanted, CorrectedColour.G + AdjWanted, CorrectedColour.B + AdjWanted)
                End If
                DriverColourButton.BackColor = CorrectedColour
                ' The colour is stored as its ARGB integer, which CurrentChanged reads back with
                ' Color.FromArgb.
                DriverSource.Current("COLOUR") = CorrectedColour.ToArgb
                DriverSource.EndEdit()
                UpdateDriverSettings()
            End If
        End If
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        ' AddNew makes the new row current. The defaults below match those that CurrentChanged
        ' writes for null fields.
        DriverSource.AddNew()
        ' The new row is given 0 as its DRIVERID before MyDB.Save.
        DriverSource.Current("DRIVERID") = 0
        DriverSource.Current("NAME") = "New Driver"
        DriverSource.Current("PRONOUNCED") = "New Driver"
        DriverSource.Current("COLOUR") = Color.Red.ToArgb
        DriverSource.Current("PICTURE") = DBNull.Value
        DriverSource.Current("POWER") = 100
        DriverSource.Current("DYNAMICBRAKE") = False
        DriverSource.Current("PACECAR") = False
        DriverSource.Current("LANECHANGE") = False
        DriverSource.Current("TARGETLAPTIME") = 0
        DriverSource.Current("VARIABLETHROTTLE") = False
        DriverSource.Current("STARTSPEED") = 50
        DriverSource.Current("BRAKESTRENGTH") = Throttle.BrakeStregth.MediumHard
        DriverSource.Current("PROGRESSIVEBRAKE") = True
        DriverSource.Current("BRAKEBUTTON") = Throttle.BrakeButtonType.Brake
        DriverSource.Current("SWITCHBUTTON") = Throttle.SwitchButtonType.Lights
        DriverSource.Current("LANECHANCE") = 50
        DriverSource.Current("FAVOURITECARID") = 0
        DriverSource.EndEdit()
        MyDB.Save()
        ' Refilled directly, so the controls show the new row and its buttons.
        DriverSource_CurrentChanged(Nothing, Nothing)
    End Sub

    Private Sub DuplicateButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateButton.Click
        ' AddNew moves Current to the new row, so the source values are copied out first.
        Dim values() As Object = DriverSource.Current.Row.ItemArray
        DriverSource.AddNew()
        ' Replaces the whole new row with the copied values, picture included.
        DriverSource.Current.Row.ItemArray = values
        ' The copy gets DRIVERID 0 instead of the source driver's id.
        DriverSource.Current("DRIVERID") = 0
        ' For example, a driver named Ann is copied as "Copy of Ann".
        DriverSource.Current("NAME") = "Copy of " & DriverSource.Current("NAME")
        DriverSource.EndEdit()
        MyDB.Save()
        DriverSource_CurrentChanged(Nothing, Nothing)
    End Sub

    Private Sub DeleteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        If MsgBox("Are you sure you want to delete this driver?", vbYesNo, "Delete Driver") = vbYes Then
            ' RemoveCurrent deletes the selected row. MyDB.Save then writes the deletion at once.
            DriverSource.RemoveCurrent()
            DriverSource.EndEdit()
            MyDB.Save()
            DriverSource_CurrentChanged(Nothing, Nothing)
        End If
    End Sub

    Private Sub DriverSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles DriverSource.ListChanged
        ' The Count test keeps the position from being set when the list is empty.
        If DriverSource.Count > 0 Then DriverSource.Position = e.NewIndex
        ' Current follows the changed row to e.NewIndex. FollowListMove is then given the source,
        ' the list box and the change.
        FollowListMove(DriverSource, DriverList, e)
    End Sub

    Private Sub UpdateDriverSettings()
        ' Cars are matched on DRIVERID.
        For Each c As Car In MyCars
            ' Every live car holding this driver is reloaded from the edited row.
            If c.DriverID = DriverSource.Current("DRIVERID") Then
                ' LoadDriver is given the car and this driver's DRIVERID.
                MyDB.LoadDriver(c, CInt(DriverSource.Current("DRIVERID")))
            End If
        Next
    End Sub

End Class
