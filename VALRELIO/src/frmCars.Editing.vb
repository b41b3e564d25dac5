' Lets the user edit the selected car's record through the form's controls and writes each change
' straight back to the current row of CarSource. Most handlers follow the same path: they return
' unless CarList has a selection, compare the control's value with the stored column, write the
' column, call EndEdit to commit the row, and then call UpdateCarSettings. The throttle handlers
' also call DrawThrottleGraph. The knobs and number boxes mirror each other through fixed offsets.
' DisableControls blanks and locks the editors, and AddButton_Click creates a default record,
' saves it and refreshes the form through CarSource_CurrentChanged.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports LBSoft.IndustrialCtrls.Knobs
Partial Public Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Resets the editors and then disables them, so no stale values from a previous car stay
    ''' visible. The burn rate (5), tank size (100) and full-tank speed (90) match the defaults
    ''' AddButton_Click gives a new car, but the safety needle goes to 0 rather than 15.
    ''' </summary>
    Private Sub DisableControls()

        'Clear the controls
        CarDescription.Text = ""
        CarNotes.Text = ""
        CarPicture.Image = Nothing
        CarColourButton.BackColor = Drawing.Color.FromName("Control")
        CarFuelBurnRate.Value = 5
        CarFuelTankSize.Value = 100
        CarFullTankSpeed.Value = 90
        CarSafetySpeed.Scales(0).Needles(0).Value = 0.0

        'Disable all Controls
        CarDescription.Enabled = False
        CarNotes.Enabled = False
        CarPicture.Enabled = False
        CarColourButton.Enabled = False
        CarFuelBurnRate.Enabled = False
        CarFuelTankSize.Enabled = False
        CarFullTankSpeed.Enabled = False
        CarSafetySpeed.Enabled = False
        CarLapSound.Enabled = False
        RadioButtonStandard.Enabled = False
        RadioButtonInCarPro.Enabled = False
        RadioButtonLinear.Enabled = False
        RadioButtonNonLinear.Enabled = False

        KnobMid.Enabled = False
        KnobSlope.Enabled = False
        KnobMax.Enabled = False
        NumericUpDownMid.Enabled = False
        NumericUpDownSlope.Enabled = False
        NumericUpDownMax.Enabled = False
    End Sub
    Private Sub CarPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarPicture.Click
        If Not (CarList.SelectedIndex < 0) Then


            ' Starts the dialog at the picture's ImageLocation, which is set only if the image was
            ' loaded by location.
            OpenFileDialog.FileName = CarPicture.ImageLocation
            OpenFileDialog.Filter = "JPG Files|*.jpg|GIF Files|*.gif|BMP Files|*.bmp"

            If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
                Try
                    ' The file is loaded, resized to fit 400 by 400, and the source bitmap is
                    ' disposed right away, so only the resized copy stays in memory.
                    Dim oSourceImage As New Bitmap(OpenFileDialog.FileName)
                    Dim oResizedImage As Bitmap = ResizeImage(oSourceImage, New Drawing.Size(400, 400), True)
                    oSourceImage.Dispose()
                    ' The old image is disposed before the new one is assigned, so its GDI handle
                    ' is released.
                    If (Not CarPicture.Image Is Nothing) Then CarPicture.Image.Dispose()
                    CarPicture.Image = oResizedImage
                    Dim ms As New System.IO.MemoryStream
                    ' The column holds JPEG bytes whatever format was picked, so a GIF or BMP
                    ' choice is stored re-encoded.
                    oResizedImage.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                    CarSource.Current("PICTURE") = ms.ToArray
                    ms.Dispose()
                    CarSource.EndEdit()
                    UpdateCarSettings()
                Catch ex As Exception
                    ' If loading, resizing or saving throws, the blank resource image is shown
                    ' instead. The row is left alone unless the failure came after the PICTURE
                    ' column was written.
                    CarPicture.Image = My.Resources.ImageBlank
                End Try

            End If
        End If

    End Sub
    Private Sub CarColourButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarColourButton.Click
        If Not (CarList.SelectedIndex < 0) Then


            ColourDialog.Color = CarColourButton.BackColor
            If (ColourDialog.ShowDialog() = DialogResult.OK) Then
                Dim CorrectedColour As Color

                'Need to modify so that black is black
                If (ColourDialog.Color.R < 90) AndAlso (ColourDialog.Color.G < 90) AndAlso (ColourDialog.Color.B < 90) Then
                    Dim diffR As Integer = 90 - ColourDialog.Color.R
                    Dim diffG As Integer = 90 - ColourDialog.Color.G
                    Dim diffB As Integer = 90 - ColourDialog.Color.B
                    Dim AdjWanted As Integer
                    AdjWanted = Math.Min(diffR, diffG)
                    AdjWanted = Math.Min(AdjWanted, diffB)
                    CorrectedColour = Color.FromArgb(ColourDialog.Color.R + AdjWanted, ColourDialog.Color.G + AdjWanted, ColourDialog.Color.B + AdjWanted)
                Else
                    CorrectedColour = ColourDialog.Color
                End If
                CarColourButton.BackColor = CorrectedColour
                ' Stored as the ARGB integer, the same form AddButton_Click uses for its default
                ' red.
                CarSource.Current("COLOUR") = CorrectedColour.ToArgb
                CarSource.EndEdit()
                UpdateCarSettings()
            End If
        End If
    End Sub
    Private Sub CarDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarDescription.TextChanged
        If Not (CarList.SelectedIndex < 0) Then


            ' Skips the write when the text already equals the stored name, such as when the box
            ' is filled from the record, so loading a car does not cause an edit and a settings
            ' update.
            If (CarDescription.Text = CarSource.Current("NAME")) Then Exit Sub

            CarSource.Current("NAME") = CarDescription.Text
            CarSource.EndEdit()
            UpdateCarSettings()
        End If
    End Sub
    Private Sub CarNotes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarNotes.TextChanged
        If Not (CarList.SelectedIndex < 0) Then
            If (CarNotes.Text = CarSource.Current("NOTES")) Then Exit Sub
            ' Notes are committed without calling UpdateCarSettings, unlike the other fields.
            CarSource.Current("NOTES") = CarNotes.Text
            CarSource.EndEdit()
        End If
    End Sub
    Private Sub CarFuelBurnRate_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarFuelBurnRate.Scroll

        If Not (CarList.SelectedIndex < 0) Then


            ' Handled on Scroll rather than on value change, so only user scrolling writes the
            ' rate. Setting Value in code, as DisableControls does, stores nothing.
            If (CarFuelBurnRate.Value = CarSource.Current("FUELBURNRATE")) Then Exit Sub

            CarSource.Current("FUELBURNRATE") = CarFuelBurnRate.Value
            CarSource.EndEdit()
            UpdateCarSettings()
        End If
    End Sub
    Private Sub CarFuelTankSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarFuelTankSize.ValueChanged
        If Not (CarList.SelectedIndex < 0) Then


            If (CarFuelTankSize.Value = CarSource.Current("FUELTANKSIZE")) Then Exit Sub

            CarSource.Current("FUELTANKSIZE") = CarFuelTankSize.Value
            CarSource.EndEdit()
            UpdateCarSettings()
        End If
    End Sub
    Private Sub CarFullTankSpeed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarFullTankSpeed.ValueChanged
        If Not (CarList.SelectedIndex < 0) Then


            If (CarFullTankSpeed.Value = CarSource.Current("FULLTANKSPEED")) Then Exit Sub

            CarSource.Current("FULLTANKSPEED") = CarFullTankSpeed.Value
            CarSource.EndEdit()
            UpdateCarSettings()
        End If
    End Sub
    Private Sub CarSafetySpeed_Turn(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarSafetySpeed.Change, CarSafetySpeed.Turn
        If Not (CarList.SelectedIndex < 0) Then

            ' Snaps the needle to a whole number before comparing and storing. CInt rounds halves
            ' to even, so 14.5 becomes 14.
            CarSafetySpeed.Scales(0).Needles(0).Value = CInt(CarSafetySpeed.Scales(0).Needles(0).Value)

            ' The Change and Turn events both land here. The equality check stops a second event
            ' with the same rounded value from writing again.
            If (CarSafetySpeed.Scales(0).Needles(0).Value = CarSource.Current("SAFETYSPEED")) Then Exit Sub

            CarSource.Current("SAFETYSPEED") = CarSafetySpeed.Scales(0).Needles(0).Value
            CarSource.EndEdit()
            UpdateCarSettings()
        End If
    End Sub
    Private Sub CarLapSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarLapSound.Click
        If Not (CarList.SelectedIndex < 0) Then


            OpenFileDialog.FileName = CarLapSound.Text
            OpenFileDialog.Filter = "WAV Files|*.wav|MP3 Files|*.mp3"
            If (OpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                ' The full path chosen in the dialog is stored, not a copy of the file.
                CarLapSound.Text = OpenFileDialog.FileName
                CarSource.Current("LAPSOUND") = CarLapSound.Text
                CarSource.EndEdit()
                UpdateCarSettings()
            End If
        End If
    End Sub
    Private Sub CarLapSoundReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarLapSoundReset.Click
        If Not (CarList.SelectedIndex < 0) Then


            ' An empty string marks the car as having no lap sound, the same value a new car gets.
            CarLapSound.Text = ""
            CarSource.Current("LAPSOUND") = ""
            CarSource.EndEdit()
            UpdateCarSettings()
        End If
    End Sub


    Private Sub ChipRadioButtons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonStandard.CheckedChanged, RadioButtonInCarPro.CheckedChanged
        Dim sndr As System.Windows.Forms.RadioButton = sender
        Select Case sndr.Name
            Case "RadioButtonStandard"
                If Not (CarList.SelectedIndex < 0) Then


                    ' Only the Standard button's events act. Its checked state alone decides the
                    ' chip type, because unchecking it stores InCarPro. The InCarPro button's own
                    ' events fall through the empty case below.
                    If sndr.Checked And CarSource.Current("CHIPTYPE") <> Car.ChipTypes.Standard Then
                        CarSource.Current("CHIPTYPE") = Car.ChipTypes.Standard
                        CarSource.EndEdit()
                        UpdateCarSettings()
                    ElseIf Not (sndr.Checked) And CarSource.Current("CHIPTYPE") <> Car.ChipTypes.InCarPro Then
                        CarSource.Current("CHIPTYPE") = Car.ChipTypes.InCarPro
                        CarSource.EndEdit()
                        UpdateCarSettings()
                    End If
                End If


            Case "RadioButtonInCarPro"
        End Select
    End Sub


    Private Sub ThrottleRadioButtons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonLinear.CheckedChanged, RadioButtonNonLinear.CheckedChanged
        Dim sndr As System.Windows.Forms.RadioButton = sender


        Select Case sndr.Name
            Case "RadioButtonLinear"

                If Not (CarList.SelectedIndex < 0) Then


                    ' As with the chip type, only the Linear button acts. Checked stores Linear
                    ' and unchecked stores NonLinear, and each change redraws the throttle graph.
                    If sndr.Checked And CarSource.Current("THROTTLEPROFILE") <> Throttle.ThrottleProfile.Linear Then
                        CarSource.Current("THROTTLEPROFILE") = Throttle.ThrottleProfile.Linear
                        CarSource.EndEdit()
                        UpdateCarSettings()
                        DrawThrottleGraph()


                    ElseIf Not (sndr.Checked) And CarSource.Current("THROTTLEPROFILE") <> Throttle.ThrottleProfile.NonLinear Then
                        CarSource.Current("THROTTLEPROFILE") = Throttle.ThrottleProfile.NonLinear
                        CarSource.EndEdit()
                        UpdateCarSettings()
                        DrawThrottleGraph()

                    End If

                End If

                'Disable controls if Linear selected, enable if non linear is selected
                If sndr.Checked = True Then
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


            Case "RadioButtonNonLinear"
        End Select
    End Sub

    Private Sub Knobs_KnobChangeValue(ByVal sender As System.Object, ByVal e As LBSoft.IndustrialCtrls.Knobs.LBKnobEventArgs) Handles KnobMid.KnobChangeValue, KnobSlope.KnobChangeValue, KnobMax.KnobChangeValue
        Dim thisknob As LBKnob = sender

        Select Case thisknob.Name
            Case "KnobMid"
                ' Mid snaps to whole steps. The stored ThrottleMid is the knob position plus 10,
                ' so the new-car default of 25 sits at knob 15.
                thisknob.Value = CInt(thisknob.Value)
                NumericUpDownMid.Value = thisknob.Value + 10
                If Not (CarList.SelectedIndex < 0) Then


                    ' The comparison is made against the offset value, so re-setting the number
                    ' box or the knob with an unchanged position writes nothing.
                    If CarSource.Current("ThrottleMid") <> thisknob.Value + 10 Then
                        CarSource.Current("ThrottleMid") = thisknob.Value + 10
                        CarSource.EndEdit()
                        UpdateCarSettings()
                        DrawThrottleGraph()
                    End If
                End If
            Case "KnobSlope"
                ' Slope snaps to half steps: doubling, rounding and halving turns 1.3 into 1.5. A
                ' half-way value such as 1.25 doubles to 2.5, which CInt rounds to even, giving
                ' 1.0.
                thisknob.Value = CInt(thisknob.Value * 2) / 2
                NumericUpDownSlope.Value = thisknob.Value
                If Not (CarList.SelectedIndex < 0) Then

                    If CarSource.Current("ThrottleSlope") <> thisknob.Value Then
                        CarSource.Current("ThrottleSlope") = thisknob.Value
                        CarSource.EndEdit()
                        UpdateCarSettings()
                        DrawThrottleGraph()
                    End If
                End If
            Case "KnobMax"
                ' Max snaps to whole steps with an offset of 40, so the new-car default of 63 sits
                ' at knob 23.
                thisknob.Value = CInt(thisknob.Value)
                NumericUpDownMax.Value = thisknob.Value + 40
                If Not (CarList.SelectedIndex < 0) Then

                    If CarSource.Current("ThrottleMax") <> thisknob.Value + 40 Then
                        CarSource.Current("ThrottleMax") = thisknob.Value + 40
                        CarSource.EndEdit()
                        UpdateCarSettings()
                        DrawThrottleGraph()
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Converts a typed value back to a knob position using the same offsets the knob handler adds:
    ''' Mid minus 10, Max minus 40, and Slope with no offset. Storing the value is left to the knob
    ''' handler.
    ''' </summary>
    Private Sub NumericUpDowns_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownMax.ValueChanged, NumericUpDownSlope.ValueChanged, NumericUpDownMid.ValueChanged
        Dim numbox As NumericUpDown = sender

        Select Case numbox.Name
            Case "NumericUpDownMid"
                ' The inequality guard stops the knob and the number box from setting each other
                ' again once their values agree.
                If KnobMid.Value <> numbox.Value - 10 Then
                    KnobMid.Value = numbox.Value - 10
                End If
            Case "NumericUpDownSlope"
                If KnobSlope.Value <> numbox.Value Then
                    KnobSlope.Value = numbox.Value
                End If
            Case "NumericUpDownMax"
                If KnobMax.Value <> numbox.Value - 40 Then
                    KnobMax.Value = numbox.Value - 40
                End If
        End Select
    End Sub
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click

        CarSource.AddNew()

        ' Every column is filled before EndEdit, so the committed row never holds a missing value
        ' except PICTURE, which is set to DBNull on purpose.
        CarSource.Current("CARID") = 0
        CarSource.Current("PICTURE") = DBNull.Value
        CarSource.Current("COLOUR") = Color.Red.ToArgb
        CarSource.Current("NAME") = "New Car"
        CarSource.Current("NOTES") = ""
        CarSource.Current("FUELBURNRATE") = 5
        CarSource.Current("FUELTANKSIZE") = 100
        CarSource.Current("FULLTANKSPEED") = 90
        ' A new car's safety speed starts at 15, unlike the 0 that DisableControls shows.
        CarSource.Current("SAFETYSPEED") = 15
        CarSource.Current("LAPSOUND") = ""
        CarSource.Current("CHIPTYPE") = Car.ChipTypes.Standard
        ' The new car starts on the Linear profile, while the throttle values below are the stored values,
        ' not knob positions.
        CarSource.Current("THROTTLEPROFILE") = Throttle.ThrottleProfile.Linear
        CarSource.Current("THROTTLEMID") = 25
        CarSource.Current("THROTTLESLOPE") = 1
        CarSource.Current("THROTTLEMAX") = 63


        CarSource.EndEdit()
        ' The new row is saved through MyDB right away instead of waiting for a later save.
        MyDB.Save()
        ' Called directly with Nothing arguments to reload the editors from the newly added
        ' current row, since AddNew has moved CarSource to it.
        CarSource_CurrentChanged(Nothing, Nothing)

    End Sub
End Class
