Imports System.Data.SqlClient
Imports System.IO
Imports System.Data.SQLite
Imports GALDALOR.Instruments
Imports System.ComponentModel
Imports LBSoft.IndustrialCtrls.Knobs
Imports System.Math

Partial Public Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Event Handler - CarSource_CurrentChanged
    ''' The list of Cars on the left of the screen. The underlying table is "CAR_UNIT"
    ''' The CarSource_CurrentChanged event occurs every time the user hits the up or down
    ''' arrows, or if the user clicks on a new entity in the list. We populate the controls
    ''' in the RHS of the details window here. 
    ''' We also populate the CarID variable in this section of code.
    ''' </summary>
    Private Sub CarSource_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarSource.CurrentChanged

        ' Only if connected to a database
        If MyDB.IsOpen = True Then
            ' Need to check for empty cardview
            If IsNothing(CarSource.Current) = False Then

                ' Every null or out-of-range field below is overwritten in the current row itself,
                ' not just on screen, so the row is left holding the default that the control
                ' shows.
                With CarSource.Current
                    '--------------------------------------------------------------------------------
                    ' Knob Controls are used to set the Throttle Profile. 
                    '
                    ' KnobMid
                    ' KnobSlope
                    ' KnobMax

                    ' Description field
                    If IsDBNull(!NAME) = False Then
                        CarDescription.Text = CarSource.Current!NAME
                    Else
                        ' A null name becomes an empty string in the row, so code reading NAME
                        ' later does not meet DBNull.
                        CarSource.Current!NAME = ""
                        CarDescription.Text = ""
                    End If

                    ' Notes field
                    If IsDBNull(CarSource.Current!NOTES) = False Then
                        CarNotes.Text = CarSource.Current!NOTES
                    Else
                        CarSource.Current!NOTES = ""
                        CarNotes.Text = ""
                    End If

                    ' Picture field
                    If IsDBNull(CarSource.Current!PICTURE) = False Then
                        Try
                            Dim ImageData As Byte()
                            ' PICTURE holds encoded image bytes; any bytes that Bitmap cannot read
                            ' fall into the Catch below.
                            ImageData = CarSource.Current!PICTURE
                            Dim ms As New MemoryStream(ImageData)
                            Dim src As Bitmap = New Bitmap(ms)                        ' <<------ PIcture form load
                            Dim img As Bitmap = New Bitmap(src)
                            src.Dispose()
                            ' The old image is disposed before the new one replaces it, so
                            ' switching between cars does not leave earlier bitmaps undisposed.
                            If CarPicture.Image IsNot Nothing Then
                                CarPicture.Image.Dispose()
                            End If
                            CarPicture.Image = img
                            ms.Dispose()
                        Catch ex As Exception
                            ' Unreadable picture data is cleared from the row and the blank
                            ' resource is shown instead.
                            CarSource.Current!PICTURE = Nothing
                            If CarPicture.Image IsNot Nothing Then CarPicture.Image.Dispose()
                            CarPicture.Image = My.Resources.ImageBlank
                        End Try

                    Else
                        If CarPicture.Image IsNot Nothing Then CarPicture.Image.Dispose()
                        CarPicture.Image = My.Resources.ImageBlank
                    End If

                    ' Colour - Default is RED
                    If IsDBNull(CarSource.Current!COLOUR) = False Then
                        Try
                            ' COLOUR holds a single ARGB integer, as written by Color.ToArgb; a
                            ' value that cannot be converted falls back to red.
                            CarColourButton.BackColor = System.Drawing.Color.FromArgb(CarSource.Current!COLOUR)
                        Catch ex As Exception
                            CarSource.Current!COLOUR = Drawing.Color.Red.ToArgb
                            CarColourButton.BackColor = System.Drawing.Color.Red
                        End Try
                    Else
                        CarSource.Current!COLOUR = Drawing.Color.Red.ToArgb
                        CarColourButton.BackColor = System.Drawing.Color.Red
                    End If

                    ' Fuel Burn Rate
                    If IsDBNull(CarSource.Current!FUELBURNRATE) = False Then
                        ' Checking against the control's own Minimum and Maximum keeps the
                        ' assignment to Value inside the control's limits; anything outside is
                        ' reset to 5 in both the row and the control.
                        If CarSource.Current!FUELBURNRATE < CarFuelBurnRate.Minimum Or CarSource.Current!FUELBURNRATE > CarFuelBurnRate.Maximum Then
                            CarSource.Current!FUELBURNRATE = 5
                            CarFuelBurnRate.Value = 5
                        Else
                            CarFuelBurnRate.Value = CarSource.Current!FUELBURNRATE
                        End If
                    Else
                        CarSource.Current!FUELBURNRATE = 5    ' <--- default value
                        CarFuelBurnRate.Value = 5
                    End If

                    ' Fuel Tank Capacity
                    If IsDBNull(CarSource.Current!FUELTANKSIZE) = False Then
                        ' Same rule as fuel burn rate, with a default of 100.
                        If CarSource.Current!FUELTANKSIZE < CarFuelTankSize.Minimum Or CarSource.Current!FUELTANKSIZE > CarFuelTankSize.Maximum Then
                            CarSource.Current!FUELTANKSIZE = 100
                            CarFuelTankSize.Value = 100
                        Else
                            CarFuelTankSize.Value = CarSource.Current!FUELTANKSIZE
                        End If
                    Else
                        CarSource.Current!FUELTANKSIZE = 100    ' <--- default value
                        CarFuelTankSize.Value = 100
                    End If

                    ' Full Tank Speed (the maximum speed of the car when the fuel tank is full)
                    If IsDBNull(CarSource.Current!FULLTANKSPEED) = False Then
                        ' Same rule, with a default of 90.
                        If CarSource.Current!FULLTANKSPEED < CarFullTankSpeed.Minimum Or CarSource.Current!FULLTANKSPEED > CarFullTankSpeed.Maximum Then
                            CarSource.Current!FULLTANKSPEED = 90
                            CarFullTankSpeed.Value = 90
                        Else
                            CarFullTankSpeed.Value = CarSource.Current!FULLTANKSPEED
                        End If
                    Else
                        CarSource.Current!FULLTANKSPEED = 90    ' <--- default value
                        CarFullTankSpeed.Value = 90
                    End If

                    ' Safety Speed
                    ' In this schema, the Safety Speed is stored against the car model.

                    If IsDBNull(CarSource.Current!SAFETYSPEED) = False Then
                        ' The range comes from the gauge's first scale, so changing that scale's
                        ' limits changes which stored safety speeds are kept.
                        If CarSource.Current!SAFETYSPEED < CarSafetySpeed.Scales(0).MinValue Or CarSource.Current!SAFETYSPEED > CarSafetySpeed.Scales(0).MaxValue Then
                            CarSource.Current!SAFETYSPEED = 15    ' <--- default value
                            CarSafetySpeed.Scales(0).Needles(0).Value = 15
                        Else
                            CarSafetySpeed.Scales(0).Needles(0).Value = CarSource.Current!SAFETYSPEED
                        End If
                    Else
                        CarSource.Current!SAFETYSPEED = 15
                        CarSafetySpeed.Scales(0).Needles(0).Value = 15
                    End If

                    ' Lap Sound (Voice label to play when a lap has been completed)
                    If IsDBNull(CarSource.Current!LAPSOUND) = False Then
                        CarLapSound.Text = CarSource.Current!LAPSOUND
                    Else
                        CarSource.Current!LAPSOUND = ""
                        CarLapSound.Text = ""
                    End If

                    ' Chip Type
                    If IsDBNull(CarSource.Current!CHIPTYPE) = False Then
                        Select Case CarSource.Current!CHIPTYPE
                            Case Car.ChipTypes.Standard
                                RadioButtonStandard.Checked = True
                            Case Car.ChipTypes.InCarPro
                                RadioButtonInCarPro.Checked = True
                            ' Any unknown chip code is rewritten as Standard, so only the two
                            ' known codes survive loading.
                            Case Else
                                CarSource.Current!CHIPTYPE = Car.ChipTypes.Standard
                                RadioButtonStandard.Checked = True
                        End Select
                    Else
                        CarSource.Current!CHIPTYPE = Car.ChipTypes.Standard
                        RadioButtonStandard.Checked = True
                    End If

                    ' Throttle Profile
                    ' Controls the throttle action
                    If IsDBNull(CarSource.Current!THROTTLEPROFILE) = False Then
                        Select Case CarSource.Current!THROTTLEPROFILE
                            Case Throttle.ThrottleProfile.Linear
                                RadioButtonLinear.Checked = True
                            Case Throttle.ThrottleProfile.NonLinear
                                RadioButtonNonLinear.Checked = True
                            ' An unknown throttle profile is rewritten as Linear.
                            Case Else
                                CarSource.Current!THROTTLEPROFILE = Throttle.ThrottleProfile.Linear
                                RadioButtonLinear.Checked = True
                        End Select
                    Else
                        CarSource.Current!THROTTLEPROFILE = Throttle.ThrottleProfile.Linear
                        RadioButtonLinear.Checked = True
                    End If

                    ' Default values for throttle KNOBS
                    ' THROTTLEMID INTEGER DEFAULT 25,
                    '[THROTTLESLOPE] INT DEFAULT 1,
                    '[THROTTLEMAX] INT DEFAULT 63


                    ' THROTTLEMID INTEGER DEFAULT 25,
                    If IsDBNull(CarSource.Current!THROTTLEMID) = False Then
                        ' THROTTLEMID must lie between 10 and 40. The knob shows the offset from
                        ' 10, e.g. the default 25 shows as knob 15, while the NumericUpDown shows
                        ' the stored value itself.
                        If CarSource.Current!THROTTLEMID < 10 Or CarSource.Current!THROTTLEMID > 40 Then    'MinPower = 10, MaxPower = 40
                            CarSource.Current!THROTTLEMID = 25
                            KnobMid.Value = CSng(15)
                            NumericUpDownMid.Value = 25
                        Else
                            ' Knob value = THROTTLEMID - 10, e.g. 32 stored gives knob 22; a knob
                            ' range of 0 to 30 covers the valid values.
                            KnobMid.Value = CSng(CarSource.Current!THROTTLEMID - 10)
                            NumericUpDownMid.Value = CarSource.Current!THROTTLEMID
                        End If
                    Else
                        CarSource.Current!THROTTLEMID = 25
                        KnobMid.Value = CSng(15)
                        NumericUpDownMid.Value = 25
                    End If

                    '[THROTTLESLOPE] INT DEFAULT 1,
                    If IsDBNull(CarSource.Current!THROTTLESLOPE) = False Then
                        ' THROTTLESLOPE must lie between 0 and 5. Unlike mid and max, it goes to
                        ' the knob unchanged.
                        If CarSource.Current!THROTTLESLOPE < 0 Or CarSource.Current!THROTTLESLOPE > 5 Then    'MinPower = 0, MaxPower = 5
                            CarSource.Current!THROTTLESLOPE = 1
                            KnobSlope.Value = CSng(1)
                            NumericUpDownSlope.Value = 1
                        Else
                            KnobSlope.Value = CarSource.Current!THROTTLESLOPE
                            NumericUpDownSlope.Value = CarSource.Current!THROTTLESLOPE
                        End If
                    Else
                        CarSource.Current!THROTTLESLOPE = 1
                        KnobSlope.Value = CSng(1)
                        NumericUpDownSlope.Value = 1
                    End If

                    '[THROTTLEMAX] INT DEFAULT 63
                    If IsDBNull(CarSource.Current!THROTTLEMAX) = False Then
                        ' THROTTLEMAX must lie between 40 and 63. The knob shows the offset from
                        ' 40, e.g. the default 63 shows as knob 23.
                        If CarSource.Current!THROTTLEMAX < 40 Or CarSource.Current!THROTTLEMAX > 63 Then    'MinPower = 40, MaxPower = 63
                            CarSource.Current!THROTTLEMAX = 63
                            KnobMax.Value = CSng(23)
                            NumericUpDownMax.Value = 63
                        Else
                            ' Knob value = THROTTLEMAX - 40, e.g. 50 stored gives knob 10.
                            KnobMax.Value = CSng(CarSource.Current!THROTTLEMAX - 40)
                            NumericUpDownMax.Value = CarSource.Current!THROTTLEMAX
                        End If
                    Else
                        CarSource.Current!THROTTLEMAX = 63
                        KnobMax.Value = CSng(23)
                        NumericUpDownMax.Value = 63
                    End If

                End With

                ' ****** IMPORTANT - do not put DataGrid drops into the edit screen - they
                '   completely kill the refresh. 

                ' Only enable these when there is actually some data (i.e., not empty)!!
                AddButton.Enabled = True
                DuplicateButton.Enabled = True

                DeleteButton.Enabled = True
                ' Must run after the throttle radio buttons have been set, because EnableControls
                ' reads RadioButtonLinear.Checked to decide whether the knobs are enabled.
                EnableControls()
                ' CARID 0 stands for "no car", and the same value is set when there are no rows or
                ' no database, so a null ID is treated the same way.
                If IsDBNull(CarSource.Current!CARID) = False Then
                    frmPaceEdit.CarID = CarSource.Current!CARID
                Else
                    frmPaceEdit.CarID = 0
                End If

            Else
                ' Can add rows when there aren't any rows
                AddButton.Enabled = True
                ' With no current row, only Add stays enabled: Duplicate and Delete would have
                ' nothing to act on.
                DuplicateButton.Enabled = False
                DeleteButton.Enabled = False
                DisableControls()
                frmPaceEdit.CarID = 0   ' Race ID=0, Car ID = 0 - do not jump into Screen!
            End If

        Else
            ' If we're not connected to a database
            AddButton.Enabled = False
            ' With no database open, even Add is disabled.
            DuplicateButton.Enabled = False
            DeleteButton.Enabled = False

            ' Disable screen elements
            DisableControls()
            frmPaceEdit.CarID = 0   ' Race ID=0, Car ID = 0 - do not jump into Screen!
        End If

        ' Runs on every path, including no database and no rows, so the graph always follows the
        ' state just set.
        DrawThrottleGraph()

    End Sub

    ''' <summary>
    ''' This routine is the opposite of DisableControls. It is NOT a complete activation of
    ''' all the Car controls - and should NOT be treated as such to avoid confusion. Only do
    ''' this for Screen objects which ACTUALLY have data within them. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EnableControls()
        ' Controls on the RHS of the screen
        CarDescription.Enabled = True
        CarNotes.Enabled = True
        CarPicture.Enabled = True
        CarColourButton.Enabled = True
        CarFuelBurnRate.Enabled = True
        CarFuelTankSize.Enabled = True
        CarFullTankSpeed.Enabled = True
        CarSafetySpeed.Enabled = True
        CarLapSound.Enabled = True

        RadioButtonStandard.Enabled = True
        RadioButtonInCarPro.Enabled = True

        ' Enable the Throttle buttons if we are not in LINEAR mode

        RadioButtonLinear.Enabled = True
        RadioButtonNonLinear.Enabled = True

        ' In Linear mode the knobs and spinners are disabled but keep their loaded values; only
        ' the non-linear profile lets the user change mid, slope and max.
        If RadioButtonLinear.Checked = True Then
            KnobMid.Enabled = False
            KnobSlope.Enabled = False
            KnobMax.Enabled = False

            NumericUpDownMid.Enabled = False
            NumericUpDownSlope.Enabled = False
            NumericUpDownMax.Enabled = False
        Else
            KnobMid.Enabled = True
            KnobSlope.Enabled = True
            KnobMax.Enabled = True

            NumericUpDownMid.Enabled = True
            NumericUpDownSlope.Enabled = True
            NumericUpDownMax.Enabled = True
        End If

    End Sub

End Class
