' A user control that shows one car's throttle state: a gauge with two needles, four LEDs and a
' caption, all read from MyCars at the index held in the control's Tag. Load sets the title and
' the first timer interval, and VisibleChanged starts or stops the timer. Each Tick adapts its own
' interval to frmMain.CPUPercentage and then copies the throttle readings to the displays. The
' buttons and the Bluetooth check box send commands to the same car's Throttle object, so Tag must
' hold a valid MyCars index before the control is shown or clicked.
Imports GALDALOR.Instruments
Public Class ThrottleControl

    Private Sub ThrottleControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ThrottleTitle.Text = "Car #" & Me.Tag
        ' Tick doubles this while it is below 1600 and halves it while it is above 100, so 50
        ' steps to 100, 200, 400, 800, 1600; once it has left 50 it stays between 100 and 1600.
        RefreshTimer.Interval = 50
    End Sub

    Private Sub ThrottleControl_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize
        ' minDim is the side of the square that fits in the gauge, and each LED is a tenth of it.
        ' For a 300x200 gauge, minDim is 200 and each LED is 20 square, with Top 100+100-20 = 180.
        ' That sits the LED row on the square's bottom edge, measured from the gauge's height
        ' only.
        Dim minDim As Integer = Math.Min(ThrottleGauge.Width, ThrottleGauge.Height)

        LedLaneChange.Width = CInt(minDim / 10)
        ' LedLaneChange ends at the control's centre and LedBrake starts there; LedSwitch and
        ' LedConnected sit at the square's left and right edges, at 50 and 230 in the 300x200
        ' example.
        LedLaneChange.Left = CInt(Me.Width / 2 - LedLaneChange.Width)
        LedLaneChange.Height = LedLaneChange.Width
        LedLaneChange.Top = CInt(ThrottleGauge.Height / 2 + minDim / 2 - LedLaneChange.Height)

        LedBrake.Left = LedLaneChange.Right
        LedBrake.Width = LedLaneChange.Width
        LedBrake.Top = LedLaneChange.Top
        LedBrake.Height = LedBrake.Width

        LedConnected.Width = LedLaneChange.Width
        LedConnected.Height = LedConnected.Width
        LedConnected.Top = LedLaneChange.Top
        LedConnected.Left = CInt(ThrottleGauge.Width / 2 + minDim / 2 - LedConnected.Width)

        LedSwitch.Width = LedLaneChange.Width
        LedSwitch.Height = LedLaneChange.Height
        LedSwitch.Top = LedLaneChange.Top
        LedSwitch.Left = CInt(ThrottleGauge.Width / 2 - minDim / 2)

        LedLaneChange.BringToFront()
        LedBrake.BringToFront()
        LedConnected.BringToFront()
    End Sub

    Private Sub RefreshTimer_Tick(sender As System.Object, e As System.EventArgs) Handles RefreshTimer.Tick
        Dim sensorValue As Decimal
        ' The timer is stopped while the tick runs and restarted at the end, so the next interval
        ' counts from the end of this update.
        RefreshTimer.Stop()

        ' Between 10 and 20 percent the interval is left unchanged.
        If frmMain.CPUPercentage > 20 And RefreshTimer.Interval < 1600 Then
            RefreshTimer.Interval *= 2  ' Slow down refresh
        ElseIf frmMain.CPUPercentage < 10 And RefreshTimer.Interval > 100 Then
            RefreshTimer.Interval = CInt(RefreshTimer.Interval / 2)  ' Speed up refresh
        End If

        If MyCars(Me.Tag).Throttle.Connected Then
            ' Each display is written only when its value differs from the current reading.
            If LedConnected.Value <> 1 Then LedConnected.Value = 1
            If MyCars(Me.Tag).Throttle.LaneChangeIn Then
                If LedLaneChange.Value <> 1 Then LedLaneChange.Value = 1
            Else
                If LedLaneChange.Value <> 0 Then LedLaneChange.Value = 0
            End If
            If MyCars(Me.Tag).Throttle.BrakeIn Then
                If LedBrake.Value <> 1 Then LedBrake.Value = 1
            Else
                If LedBrake.Value <> 0 Then LedBrake.Value = 0
            End If
            If MyCars(Me.Tag).Throttle.SwitchValue Then
                If LedSwitch.Value <> 1 Then LedSwitch.Value = 1
            Else
                If LedSwitch.Value <> 0 Then LedSwitch.Value = 0
            End If

            ' The raw reading is scaled by 10/63, so 63 gives 10 and 31 gives about 4.92.
            sensorValue = (MyCars(Me.Tag).Throttle.ThrottleIn * 10) / 63
            If Needle1.Value <> Convert.ToDouble(sensorValue) Then
                Needle1.Value = Convert.ToDouble(sensorValue)
            End If

            sensorValue = (MyCars(Me.Tag).Throttle.BrakeValue * 10) / 63
            If Needle2.Value <> Convert.ToDouble(sensorValue) Then
                Needle2.Value = Convert.ToDouble(sensorValue)
            End If
            Caption1.Text = MyCars(Me.Tag).Throttle.UpdateFrequency & "Hz"
        Else
            ' A disconnected throttle clears every LED, both needles and the caption.
            If LedLaneChange.Value <> 0 Then LedLaneChange.Value = 0
            If LedConnected.Value <> 0 Then LedConnected.Value = 0
            If LedBrake.Value <> 0 Then LedBrake.Value = 0
            If LedSwitch.Value <> 0 Then LedSwitch.Value = 0

            If Needle1.Value <> 0 Then Needle1.Value = 0
            If Needle2.Value <> 0 Then Needle2.Value = 0
            If Caption1.Text <> "" Then Caption1.Text = ""
        End If

        RefreshTimer.Start()

    End Sub

    Private Sub ThrottleControl_VisibleChanged(sender As Object, e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible = True Then
            RefreshTimer.Start()
        Else
            RefreshTimer.Stop()
        End If
    End Sub

    Private Sub IsWirelessCheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles IsBluetoothCheckBox.CheckedChanged
        Dim radioNumber As Integer = Me.Tag
        Dim result As DialogResult

        ' Setting Checked to False at the cancel step raises this handler again, so the unchecked
        ' branch runs and calls DisableBluetooth. Only OK with a non-null address enables
        ' Bluetooth.
        If IsBluetoothCheckBox.Checked = True Then
            result = frmBluetooth.ShowDialog(Me)
            If result = Windows.Forms.DialogResult.OK And frmBluetooth.ThrottleAddress IsNot Nothing Then
                MyCars(radioNumber).Throttle.EnableBluetooth(frmBluetooth.ThrottleRadio, frmBluetooth.ThrottleAddress)
                IsBluetoothCheckBox.Checked = True
                AddressTextBox.Text = frmBluetooth.ThrottleName
            Else
                IsBluetoothCheckBox.Checked = False
                AddressTextBox.Text = ""
            End If
        Else
            Cursor.Current = Cursors.WaitCursor
            MyCars(radioNumber).Throttle.DisableBluetooth()
            Cursor.Current = Cursors.Default
            AddressTextBox.Text = ""
        End If
    End Sub

    Public Sub DisableWireless()
        Dim radioNumber As Integer = Me.Tag

        ' If the box was checked, this raises CheckedChanged, which calls DisableBluetooth.
        IsBluetoothCheckBox.Checked = False
        AddressTextBox.Text = ""
    End Sub

    Private Sub ResetButton_Click(sender As System.Object, e As System.EventArgs) Handles ResetButton.Click
        Dim radioNumber As Integer = Me.Tag
        MyCars(radioNumber).Throttle.Recalibrate()
    End Sub

    Private Sub RenameButton_Click(sender As System.Object, e As System.EventArgs) Handles RenameButton.Click
        ' Renaming is offered only while the Bluetooth box is checked. An empty answer, which a
        ' cancelled InputBox also returns, does nothing, and names longer than 15 characters are
        ' rejected.
        If IsBluetoothCheckBox.Checked Then
            Dim radioNumber As Integer = Me.Tag
            Dim newName As String

            newName = InputBox("Enter new throttle name", "Rename Throttle", "Throttle-Pro-" & radioNumber)
            If newName.Length > 0 Then
                If newName.Length > 15 Then
                    MsgBox("Throttle name can only contain a maximum of 15 characters")
                Else
                    MyCars(radioNumber).Throttle.RenameWireless(newName)
                End If

            End If
        End If
    End Sub

    Private Sub BuzzerButton_Click(sender As System.Object, e As System.EventArgs) Handles BuzzerButton.Click
        Dim radioNumber As Integer = Me.Tag
        ' Sends a buzz to the throttle of the car selected by Tag, with fixed arguments.
        MyCars(radioNumber).Throttle.Buzz(3, 5, 10)
    End Sub
End Class
