' Loads the shared settings object Globals.MySettings into the options dialog's controls when the
' form opens, and writes them back when OK is pressed. The Load handler fills each list control
' first and then selects the stored value. It falls back to a fixed default when a number lies
' outside a control's Minimum..Maximum or when a stored text is not among the list items. OK_Click
' reads the controls back into the same properties and calls Save before closing with
' DialogResult.OK, while Cancel closes without touching the settings, so edits live only in the
' controls until OK. SetLightMinMax gives the seven light value controls one shared range.
Imports System.IO.Ports
Imports System.Collections.ObjectModel

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: each list is filled before its stored value is selected, because
    ''' selection works by matching the stored text or item against the list's contents, and the
    ''' form is made TopMost only after everything is populated.
    ''' </summary>
    Private Sub OptionsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Each numeric setting is checked against the control's own limits before assignment,
        ' because a Windows Forms range control rejects a Value outside Minimum..Maximum with an
        ' exception. For example, a stored rate below Minimum shows 5 instead, and that 5 only
        ' becomes the setting if OK is pressed.
        If ((Globals.MySettings.RefuelRate >= RefuelRate.Minimum) And (Globals.MySettings.RefuelRate <= RefuelRate.Maximum)) Then
            RefuelRate.Value = Globals.MySettings.RefuelRate
        Else
            RefuelRate.Value = 5
        End If
        ATCEnabled.Checked = Globals.MySettings.AutoTrackCallEnabled
        ' The time box is enabled only when auto track call is on, mirroring the stored flag as it
        ' stands at load time.
        AutoTrackCallTime.Enabled = ATCEnabled.Checked
        If ((Globals.MySettings.AutoTrackCallTime >= AutoTrackCallTime.Minimum) And (Globals.MySettings.AutoTrackCallTime <= AutoTrackCallTime.Maximum)) Then
            AutoTrackCallTime.Value = Globals.MySettings.AutoTrackCallTime
        Else
            AutoTrackCallTime.Value = 1
        End If


        ' The fallback is written as a Decimal literal because it is fractional.
        If ((Globals.MySettings.RefuelTime >= RefuelTime.Minimum) And (Globals.MySettings.RefuelTime <= RefuelTime.Maximum)) Then
            RefuelTime.Value = Globals.MySettings.RefuelTime
        Else
            RefuelTime.Value = 0.5D
        End If

        ' There is no Case Else, so a stored label type matching none of the four leaves the radio
        ' buttons as they were, and OK then saves CarImage unless one of the other three is
        ' checked.
        Select Case Globals.MySettings.DisplayLabel
            Case RegistrySettings.DisplayLabelType.CarImage
                DisplayCarImage.Checked = True
            Case RegistrySettings.DisplayLabelType.CarName
                DisplayCarName.Checked = True
            Case RegistrySettings.DisplayLabelType.DriverImage
                DisplayDriverImage.Checked = True
            Case RegistrySettings.DisplayLabelType.DriverName
                DisplayDriverName.Checked = True
        End Select
        ' Any empty behaviour other than Disable or Slow checks the ignore option, which OK saves
        ' back as Normal.
        Select Case Globals.MySettings.DisableOnEmpty
            Case RegistrySettings.EmptyBehaviourTypes.Disable
                EmptyDisable.Checked = True
            Case RegistrySettings.EmptyBehaviourTypes.Slow
                EmptySlow.Checked = True
            Case Else
                EmptyIgnore.Checked = True
        End Select

        DisplayTickerTape.Checked = Globals.MySettings.DisplayTickerTape

        TrackCallDelay.Value = Globals.MySettings.TrackCallDelay
        ' True checks PowerStart1 and False checks PowerStart0. OK saves PowerStart1.Checked, so
        ' the round trip keeps the same value.
        If Globals.MySettings.PowerStart Then
            PowerStart1.Checked = True
        Else
            PowerStart0.Checked = True
        End If
        ' Disable, Slow and Normal map to PowerEnd0, PowerEnd1 and PowerEnd2. OK reads them back
        ' in that order, with PowerEnd2 as the fallback when neither of the first two is checked.
        Select Case Globals.MySettings.PowerEnd
            Case RegistrySettings.PowerEndTypes.Disable
                PowerEnd0.Checked = True
            Case RegistrySettings.PowerEndTypes.Slow
                PowerEnd1.Checked = True
            Case RegistrySettings.PowerEndTypes.Normal
                PowerEnd2.Checked = True
        End Select
        ' The numbering is inverted compared with PowerStart: True checks LastLap0 and False
        ' checks LastLap1. OK saves LastLap0.Checked, and TrackCall0/TrackCall1 below follow the
        ' same pattern.
        If Globals.MySettings.LastLap Then
            LastLap0.Checked = True
        Else
            LastLap1.Checked = True
        End If
        If Globals.MySettings.TrackCallStop Then
            TrackCall0.Checked = True
        Else
            TrackCall1.Checked = True
        End If

        If Globals.MySettings.TrackCallRefuel Then
            TrackcallRefuel.Checked = True
        Else
            TrackcallRefuel.Checked = False
        End If

        ' The items are rebuilt on every load, so reopening the form does not duplicate entries.
        ' Setting Sorted after adding reorders them alphabetically, so items must be found by
        ' text, not by index.
        LightInterface.Items.Clear()
        LightInterface.Items.Add("None")
        LightInterface.Items.Add("Parallel Port")
        LightInterface.Items.Add("Velleman K8055")
        LightInterface.Items.Add("Arduino")
        LightInterface.Sorted = True
        LightPort.Items.Clear()
        LightPort.Items.Add("NONE")
        ' The list gets one entry for each serial port name the system reports at load time, plus
        ' NONE, so a port that is absent right now cannot be selected.
        For port = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            LightPort.Items.Add(My.Computer.Ports.SerialPortNames(port))
        Next
        LightPort.Sorted = True
        ' The stored interface is shown only if it matches an item exactly, and anything else,
        ' including "None", shows "None". For an interface other than Arduino, the seven light
        ' values are assigned without a range check, so they must lie inside the controls' limits
        ' (see SetLightMinMax). For Arduino, only the serial port is restored.
        If LightInterface.Items.Contains(Globals.MySettings.LightIF) And Not (Globals.MySettings.LightIF = "None") Then
            LightInterface.Text = Globals.MySettings.LightIF
            If Not (LightInterface.Text = "Arduino") Then
                Amber.Value = Globals.MySettings.Amber
                Red1.Value = Globals.MySettings.Red1
                Red2.Value = Globals.MySettings.Red2
                Red3.Value = Globals.MySettings.Red3
                Red4.Value = Globals.MySettings.Red4
                Red5.Value = Globals.MySettings.Red5
                Green.Value = Globals.MySettings.Green
            Else
                ' A stored port whose name is missing from the current SerialPortNames falls back
                ' to NONE.
                If LightPort.Items.Contains(Globals.MySettings.LightPort) Then
                    LightPort.SelectedItem = Globals.MySettings.LightPort
                Else
                    LightPort.SelectedItem = "NONE"
                End If
            End If
        Else
            LightInterface.Text = "None"
        End If

        ' The eleven sound boxes are gathered into a VB Collection so one loop can fill and select
        ' all of them; For Each casts each item back to ComboBox.
        Dim SoundComboBoxes As New Microsoft.VisualBasic.Collection
        Dim SoundType As String
        SoundComboBoxes.Clear()
        SoundComboBoxes.Add(SoundGo)
        SoundComboBoxes.Add(SoundWinner)
        SoundComboBoxes.Add(SoundLeading)
        SoundComboBoxes.Add(SoundLap)
        SoundComboBoxes.Add(SoundFantastic)
        SoundComboBoxes.Add(SoundPitlane)
        SoundComboBoxes.Add(SoundPitGo)
        SoundComboBoxes.Add(SoundPitStop)
        SoundComboBoxes.Add(SoundRaceExit)
        SoundComboBoxes.Add(SoundQlyFinish)
        SoundComboBoxes.Add(SoundAlarm)
        For Each SoundComboBox As ComboBox In SoundComboBoxes
            ' The handler is detached while items and text are set, so these changes made by the
            ' loader do not reach SoundList_SelectedValueChanged. Removing before re-adding at the
            ' end of each pass keeps repeated loads from stacking extra subscriptions from this
            ' code.
            RemoveHandler SoundComboBox.SelectedValueChanged, AddressOf SoundList_SelectedValueChanged
            SoundComboBox.Items.Clear()
            SoundComboBox.Items.Add("None")
            SoundComboBox.Items.Add("Default")
            ' Each box is matched to its setting by its control Name, and only SoundLeading and
            ' SoundPitStop get an extra Speech entry.
            Select Case SoundComboBox.Name
                Case "SoundGo"
                    SoundType = Globals.MySettings.SoundGo
                Case "SoundWinner"
                    SoundType = Globals.MySettings.SoundWinner
                Case "SoundLeading"
                    SoundComboBox.Items.Add("Speech")
                    SoundType = Globals.MySettings.SoundLeading
                Case "SoundLap"
                    SoundType = Globals.MySettings.SoundLap
                Case "SoundFantastic"
                    SoundType = Globals.MySettings.SoundFantastic
                Case "SoundPitlane"
                    SoundType = Globals.MySettings.SoundPitlane
                Case "SoundPitGo"
                    SoundType = Globals.MySettings.SoundPitGo
                Case "SoundPitStop"
                    SoundComboBox.Items.Add("Speech")
                    SoundType = Globals.MySettings.SoundPitStop
                Case "SoundRaceExit"
                    SoundType = Globals.MySettings.SoundRaceExit
                Case "SoundQlyFinish"
                    SoundType = Globals.MySettings.SoundQlyFinish
                Case "SoundAlarm"
                    SoundType = Globals.MySettings.SoundAlarm
                Case Else
                    SoundType = "Default"
            End Select
            ' Every box except SoundGo gets Custom..., so the go sound can only be None, Default
            ' or a value that was already stored.
            If Not SoundComboBox.Name = "SoundGo" Then
                SoundComboBox.Items.Add("Custom...")
            End If
            ' An empty stored string counts as Default.
            If SoundType.Length = 0 Then
                SoundType = "Default"
            End If
            ' A stored value that matches no fixed entry is appended as its own item, so it can be
            ' shown and then saved unchanged by OK. For example, SoundLap holding any other text
            ' gets it as a fourth item, after None, Default and Custom..., and it is selected.
            If Not SoundComboBox.Items.Contains(SoundType) Then
                SoundComboBox.Items.Add(SoundType)
            End If
            SoundComboBox.Text = SoundType
            AddHandler SoundComboBox.SelectedValueChanged, AddressOf SoundList_SelectedValueChanged
        Next

        ' Rows 0 to 5 of column 1 in ColourLayoutPanel must each hold a ComboBox, because an empty
        ' cell yields Nothing and Items.Clear would then fail. All six boxes get the same six
        ' colour names.
        For f = 0 To 5
            Dim ColourBox As ComboBox = ColourLayoutPanel.GetControlFromPosition(1, f)
            ColourBox.Items.Clear()
            ColourBox.Items.Add("Green")
            ColourBox.Items.Add("Red")
            ColourBox.Items.Add("Orange")
            ColourBox.Items.Add("White")
            ColourBox.Items.Add("Yellow")
            ColourBox.Items.Add("Blue")
        Next

        ' Each stored colour is turned into display text through GetColourName, and OK_Click
        ' converts the text back through GetColour.
        Colour1.Text = GetColourName(Globals.MySettings.SystemColour1)
        Colour2.Text = GetColourName(Globals.MySettings.SystemColour2)
        Colour3.Text = GetColourName(Globals.MySettings.SystemColour3)
        Colour4.Text = GetColourName(Globals.MySettings.SystemColour4)
        Colour5.Text = GetColourName(Globals.MySettings.SystemColour5)
        Colour6.Text = GetColourName(Globals.MySettings.SystemColour6)

        ' An unknown display colour type falls back to System, which is also the first option
        ' OK_Click tests.
        Select Case Globals.MySettings.DisplayColour
            Case RegistrySettings.DisplayColourTypes.System
                SystemColoursButton.Checked = True
            Case RegistrySettings.DisplayColourTypes.Driver
                DriverColoursButton.Checked = True
            Case RegistrySettings.DisplayColourTypes.Car
                CarColoursButton.Checked = True
            Case Else
                SystemColoursButton.Checked = True
        End Select

        PenaltyFalseStart.Checked = Globals.MySettings.PenaltyFalseStart
        PenaltyTrackCall.Checked = Globals.MySettings.PenaltyTrackCall
        PenaltyPitSpeeding.Checked = Globals.MySettings.PenaltyPitSpeeding
        PenaltyTrackCallOvertaking.Checked = Globals.MySettings.PenaltyTrackCallOvertaking
        PenaltyMarshall.Checked = Globals.MySettings.PenaltyMarshall

        ' Each of the three penalty levels gets the same two actions. Any stored action other than
        ' DriveThrough shows Stop and go, and OK maps the text back the same way. The fallback
        ' times for levels 1, 2 and 3 are 0, 5 and 10.
        Penalty1Action.Items.Clear()
        Penalty1Action.Items.Add("Drive through")
        Penalty1Action.Items.Add("Stop and go")
        If Globals.MySettings.Penalty1Action = RegistrySettings.PenaltyActionTypes.DriveThrough Then
            Penalty1Action.Text = "Drive through"
        Else
            Penalty1Action.Text = "Stop and go"
        End If
        If ((Globals.MySettings.Penalty1Time >= Penalty1Time.Minimum) And (Globals.MySettings.Penalty1Time <= Penalty1Time.Maximum)) Then
            Penalty1Time.Value = Globals.MySettings.Penalty1Time
        Else
            Penalty1Time.Value = 0
        End If
        Penalty2Action.Items.Clear()
        Penalty2Action.Items.Add("Drive through")
        Penalty2Action.Items.Add("Stop and go")
        If Globals.MySettings.Penalty2Action = RegistrySettings.PenaltyActionTypes.DriveThrough Then
            Penalty2Action.Text = "Drive through"
        Else
            Penalty2Action.Text = "Stop and go"
        End If
        If ((Globals.MySettings.Penalty2Time >= Penalty2Time.Minimum) And (Globals.MySettings.Penalty2Time <= Penalty2Time.Maximum)) Then
            Penalty2Time.Value = Globals.MySettings.Penalty2Time
        Else
            Penalty2Time.Value = 5
        End If
        Penalty3Action.Items.Clear()
        Penalty3Action.Items.Add("Drive through")
        Penalty3Action.Items.Add("Stop and go")
        If Globals.MySettings.Penalty3Action = RegistrySettings.PenaltyActionTypes.DriveThrough Then
            Penalty3Action.Text = "Drive through"
        Else
            Penalty3Action.Text = "Stop and go"
        End If
        If ((Globals.MySettings.Penalty3Time >= Penalty3Time.Minimum) And (Globals.MySettings.Penalty3Time <= Penalty3Time.Maximum)) Then
            Penalty3Time.Value = Globals.MySettings.Penalty3Time
        Else
            Penalty3Time.Value = 10
        End If

        PenaltyAllowRefuel.Checked = Globals.MySettings.PenaltyAllowRefuel


        ' The effect of the third penalty is Disqualified, NoLaps, or None for any other stored
        ' value.
        If Globals.MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.Disqualified Then
            Penalty3EffectDisqualified.Checked = True
        ElseIf Globals.MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.NoLaps Then
            Penalty3EffectNoLaps.Checked = True
        Else
            Penalty3EffectNone.Checked = True
        End If

        Penalty3Slow.Checked = Globals.MySettings.Penalty3Slow

        ' When a stored end amount is out of range, levels 1 to 3 fall back to 5, 15 and 30.
        If ((Globals.MySettings.Penalty1EndAmt >= Penalty1EndAmt.Minimum) And (Globals.MySettings.Penalty1EndAmt <= Penalty1EndAmt.Maximum)) Then
            Penalty1EndAmt.Value = Globals.MySettings.Penalty1EndAmt
        Else
            Penalty1EndAmt.Value = 5
        End If
        If ((Globals.MySettings.Penalty2EndAmt >= Penalty2EndAmt.Minimum) And (Globals.MySettings.Penalty2EndAmt <= Penalty2EndAmt.Maximum)) Then
            Penalty2EndAmt.Value = Globals.MySettings.Penalty2EndAmt
        Else
            Penalty2EndAmt.Value = 15
        End If
        If ((Globals.MySettings.Penalty3EndAmt >= Penalty3EndAmt.Minimum) And (Globals.MySettings.Penalty3EndAmt <= Penalty3EndAmt.Maximum)) Then
            Penalty3EndAmt.Value = Globals.MySettings.Penalty3EndAmt
        Else
            Penalty3EndAmt.Value = 30
        End If

        ' The wireless timeout falls back to 10 when out of range, and the reconnect flag is
        ' copied as is.
        If ((Globals.MySettings.WirelessTimeout >= WirelessTimeout.Minimum) And (Globals.MySettings.WirelessTimeout <= WirelessTimeout.Maximum)) Then
            WirelessTimeout.Value = Globals.MySettings.WirelessTimeout
        Else
            WirelessTimeout.Value = 10
        End If
        WirelessReconnect.Checked = Globals.MySettings.WirelessReconnect

        ' Both Scorpius lists are built from the same port names in one loop, so each offers NONE
        ' plus the same ports. The two selections are restored independently and may name the same
        ' port.
        ScorpiusPort.Items.Clear()
        ScorpiusLocatorPort.Items.Clear()
        ScorpiusPort.Items.Add("NONE")
        ScorpiusLocatorPort.Items.Add("NONE")
        For port = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            ScorpiusPort.Items.Add(My.Computer.Ports.SerialPortNames(port))
            ScorpiusLocatorPort.Items.Add(My.Computer.Ports.SerialPortNames(port))
        Next

        ScorpiusPort.Sorted = True
        ScorpiusLocatorPort.Sorted = True
        If ScorpiusPort.Items.Contains(Globals.MySettings.ScorpiusPort) Then
            ScorpiusPort.SelectedItem = Globals.MySettings.ScorpiusPort
        Else
            ScorpiusPort.SelectedItem = "NONE"
        End If

        ' The channel falls back to 1 when out of range.
        If ((Globals.MySettings.ScorpiusChannel >= ScorpiusChannel.Minimum) And (Globals.MySettings.ScorpiusChannel <= ScorpiusChannel.Maximum)) Then
            ScorpiusChannel.Value = Globals.MySettings.ScorpiusChannel
        Else
            ScorpiusChannel.Value = 1
        End If
        If ScorpiusLocatorPort.Items.Contains(Globals.MySettings.ScorpiusLocatorPort) Then
            ScorpiusLocatorPort.SelectedItem = Globals.MySettings.ScorpiusLocatorPort
        Else
            ScorpiusLocatorPort.SelectedItem = "NONE"
        End If

        ' The lap tower port list is built and restored the same way as the other port lists, with
        ' NONE when the stored port is missing.
        LapTowerPort.Items.Clear()
        LapTowerPort.Items.Add("NONE")
        For port = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            LapTowerPort.Items.Add(My.Computer.Ports.SerialPortNames(port))
        Next
        LapTowerPort.Sorted = True
        If LapTowerPort.Items.Contains(Globals.MySettings.LapTowerPort) Then
            LapTowerPort.SelectedItem = Globals.MySettings.LapTowerPort
        Else
            LapTowerPort.SelectedItem = "NONE"
        End If

        ' The dialog is set to stay in front of non-topmost windows once loading is finished.
        Me.TopMost = True


    End Sub

    ''' <summary>
    ''' Copies the controls back into Globals.MySettings and calls Save only after every assignment
    ''' has run. Each radio group is resolved with an ElseIf chain whose Else is its last option, so
    ''' a group with nothing checked saves that last option.
    ''' </summary>
    Private Sub OK_Click(sender As System.Object, e As System.EventArgs) Handles OK.Click

        Globals.MySettings.RefuelRate = RefuelRate.Value
        Globals.MySettings.AutoTrackCallEnabled = ATCEnabled.Checked
        Globals.MySettings.AutoTrackCallTime = AutoTrackCallTime.Value
        Globals.MySettings.RefuelTime = RefuelTime.Value

        ' Sound settings take each box's Text, so None, Default, Speech, Custom... or an appended
        ' stored value are saved as literal text, which Load later matches as an item.
        Globals.MySettings.SoundGo = SoundGo.Text
        Globals.MySettings.SoundWinner = SoundWinner.Text
        Globals.MySettings.SoundLeading = SoundLeading.Text
        Globals.MySettings.SoundLap = SoundLap.Text
        Globals.MySettings.SoundFantastic = SoundFantastic.Text
        Globals.MySettings.SoundPitlane = SoundPitlane.Text
        Globals.MySettings.SoundPitGo = SoundPitGo.Text
        Globals.MySettings.SoundPitStop = SoundPitStop.Text
        Globals.MySettings.SoundRaceExit = SoundRaceExit.Text
        Globals.MySettings.SoundQlyFinish = SoundQlyFinish.Text
        Globals.MySettings.SoundAlarm = SoundAlarm.Text

        If DisplayDriverName.Checked Then
            Globals.MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.DriverName
        ElseIf DisplayDriverImage.Checked Then
            Globals.MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.DriverImage
        ElseIf DisplayCarName.Checked Then
            Globals.MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.CarName
        Else
            Globals.MySettings.DisplayLabel = RegistrySettings.DisplayLabelType.CarImage
        End If
        If EmptyDisable.Checked Then
            Globals.MySettings.DisableOnEmpty = RegistrySettings.EmptyBehaviourTypes.Disable
        ElseIf EmptySlow.Checked Then
            Globals.MySettings.DisableOnEmpty = RegistrySettings.EmptyBehaviourTypes.Slow
        Else
            Globals.MySettings.DisableOnEmpty = RegistrySettings.EmptyBehaviourTypes.Normal
        End If

        Globals.MySettings.DisplayTickerTape = DisplayTickerTape.Checked

        ' Port texts are saved literally, so a NONE selection stores "NONE", which Load finds as
        ' an item next time. The seven light values are written whatever the interface, so with
        ' Arduino the controls' current values replace the stored ones.
        Globals.MySettings.LightIF = LightInterface.Text
        Globals.MySettings.LightPort = LightPort.Text
        Globals.MySettings.Amber = Amber.Value
        Globals.MySettings.Red1 = Red1.Value
        Globals.MySettings.Red2 = Red2.Value
        Globals.MySettings.Red3 = Red3.Value
        Globals.MySettings.Red4 = Red4.Value
        Globals.MySettings.Red5 = Red5.Value
        Globals.MySettings.Green = Green.Value

        Globals.MySettings.TrackCallDelay = TrackCallDelay.Value
        Globals.MySettings.PowerStart = PowerStart1.Checked
        If PowerEnd0.Checked Then
            Globals.MySettings.PowerEnd = RegistrySettings.PowerEndTypes.Disable
        ElseIf PowerEnd1.Checked Then
            Globals.MySettings.PowerEnd = RegistrySettings.PowerEndTypes.Slow
        Else
            Globals.MySettings.PowerEnd = RegistrySettings.PowerEndTypes.Normal
        End If
        Globals.MySettings.LastLap = LastLap0.Checked
        Globals.MySettings.TrackCallStop = TrackCall0.Checked
        Globals.MySettings.TrackCallRefuel = TrackcallRefuel.Checked

        ' Each colour box's text goes through GetColour, the reverse of the GetColourName call in
        ' Load.
        Globals.MySettings.SystemColour1 = GetColour(Colour1.Text)
        Globals.MySettings.SystemColour2 = GetColour(Colour2.Text)
        Globals.MySettings.SystemColour3 = GetColour(Colour3.Text)
        Globals.MySettings.SystemColour4 = GetColour(Colour4.Text)
        Globals.MySettings.SystemColour5 = GetColour(Colour5.Text)
        Globals.MySettings.SystemColour6 = GetColour(Colour6.Text)
        If SystemColoursButton.Checked Then
            Globals.MySettings.DisplayColour = RegistrySettings.DisplayColourTypes.System
        ElseIf DriverColoursButton.Checked Then
            Globals.MySettings.DisplayColour = RegistrySettings.DisplayColourTypes.Driver
        Else
            Globals.MySettings.DisplayColour = RegistrySettings.DisplayColourTypes.Car
        End If
        Globals.MySettings.PenaltyFalseStart = PenaltyFalseStart.Checked
        Globals.MySettings.PenaltyTrackCall = PenaltyTrackCall.Checked
        Globals.MySettings.PenaltyPitSpeeding = PenaltyPitSpeeding.Checked
        Globals.MySettings.PenaltyTrackCallOvertaking = PenaltyTrackCallOvertaking.Checked
        Globals.MySettings.PenaltyMarshall = PenaltyMarshall.Checked

        ' Only the exact text "Drive through" maps to DriveThrough, and any other text saves
        ' StopAndGo.
        If Penalty1Action.Text = "Drive through" Then
            Globals.MySettings.Penalty1Action = RegistrySettings.PenaltyActionTypes.DriveThrough
        Else
            Globals.MySettings.Penalty1Action = RegistrySettings.PenaltyActionTypes.StopAndGo
        End If
        Globals.MySettings.Penalty1Time = Penalty1Time.Value
        If Penalty2Action.Text = "Drive through" Then
            Globals.MySettings.Penalty2Action = RegistrySettings.PenaltyActionTypes.DriveThrough
        Else
            Globals.MySettings.Penalty2Action = RegistrySettings.PenaltyActionTypes.StopAndGo
        End If
        Globals.MySettings.Penalty2Time = Penalty2Time.Value
        If Penalty3Action.Text = "Drive through" Then
            Globals.MySettings.Penalty3Action = RegistrySettings.PenaltyActionTypes.DriveThrough
        Else
            Globals.MySettings.Penalty3Action = RegistrySettings.PenaltyActionTypes.StopAndGo
        End If
        Globals.MySettings.Penalty3Time = Penalty3Time.Value

        Globals.MySettings.PenaltyAllowRefuel = PenaltyAllowRefuel.Checked
        If Penalty3EffectDisqualified.Checked Then
            Globals.MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.Disqualified
        ElseIf Penalty3EffectNoLaps.Checked Then
            Globals.MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.NoLaps
        Else
            Globals.MySettings.Penalty3Effect = RegistrySettings.Penalty3EffectTypes.None
        End If
        Globals.MySettings.Penalty3Slow = Penalty3Slow.Checked

        Globals.MySettings.Penalty1EndAmt = Penalty1EndAmt.Value
        Globals.MySettings.Penalty2EndAmt = Penalty2EndAmt.Value
        Globals.MySettings.Penalty3EndAmt = Penalty3EndAmt.Value

        Globals.MySettings.WirelessTimeout = WirelessTimeout.Value
        Globals.MySettings.WirelessReconnect = WirelessReconnect.Checked
        Globals.MySettings.ScorpiusPort = ScorpiusPort.Text
        Globals.MySettings.ScorpiusLocatorPort = ScorpiusLocatorPort.Text
        Globals.MySettings.ScorpiusChannel = ScorpiusChannel.Value

        Globals.MySettings.LapTowerPort = LapTowerPort.Text
        ' Save persists the updated settings, and setting DialogResult to OK lets the code that
        ' opened the dialog tell a confirmed close from a cancelled one.
        Globals.MySettings.Save()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Writes no settings, so anything changed in the controls is discarded and the caller sees
    ''' Cancel.
    ''' </summary>
    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs) Handles Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Gives all seven light controls the same Minimum and Maximum, setting the minimum first for
    ''' each one; callers should pass a min no greater than max. Load assigns the stored light
    ''' values against these limits without a check of its own, so a stored value outside them
    ''' cannot be shown.
    ''' </summary>
    Private Sub SetLightMinMax(min As Integer, max As Integer)
        Amber.Minimum = min
        Amber.Maximum = max
        Red1.Minimum = min
        Red1.Maximum = max
        Red2.Minimum = min
        Red2.Maximum = max
        Red3.Minimum = min
        Red3.Maximum = max
        Red4.Minimum = min
        Red4.Maximum = max
        Red5.Minimum = min
        Red5.Maximum = max
        Green.Minimum = min
        Green.Maximum = max
    End Sub


End Class
