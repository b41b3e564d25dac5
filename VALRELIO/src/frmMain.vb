' Builds the main window that connects the user to the race hardware and to the other tool
' windows: the powerbase on the start/finish serial port, the pit lane controller on a second
' port, the race database, trace logging, pace car recording and self-update. Nearly every handler
' follows one pattern: update the menu or toolbar state, push the choice into a shared hardware
' object (MyPB, MyPit, MyPacers), copy it into MySettings and save at once. Load rebuilds the
' whole setup by calling these same click handlers with Nothing arguments, in a fixed order, so
' each handler must also work when called with Nothing as sender. A 500 ms timer then reports link
' health on the status bar.
Imports GALDALOR.Instruments

Public Class frmMain
    ''' <summary>
    ''' Last size and location seen while the window was in the Normal state. They are saved on
    ''' close instead of the live bounds, so a window closed while maximized still reopens at its
    ''' earlier normal size.
    ''' </summary>
    Private normalSize As Size
    Private normalLocation As Point

    ''' <summary>
    ''' Created on the first timer tick that reaches it, not in the constructor, so a failure to
    ''' create it is caught by that tick's Try block.
    ''' </summary>
    Private m_PerformanceCounter As System.Diagnostics.PerformanceCounter
    ''' <summary>
    ''' Whole-number CPU load from the last status timer tick. It keeps its old value while the
    ''' status strip is hidden or when the counter read fails.
    ''' </summary>
    Public CPUPercentage As Integer

#Region "Powerbase Comms"
    ''' <summary>
    ''' Opens the powerbase link and reflects the result. Success is judged by IsOpen after Open,
    ''' not by an exception, so a failed open leaves the button unchecked and the race status
    ''' unchanged. Checking the button also fires CheckedChanged, which updates the tooltip.
    ''' </summary>
    Private Sub PBConnect()
        MyPB.Open()
        If MyPB.IsOpen Then
            ToolStripConnectButton.Checked = True
            ' Any successful connection puts the race into free practice, whatever its status was
            ' before.
            MyRace.Status = Race.StatusValues.FreePractice
        End If
    End Sub
    ''' <summary>
    ''' Ends any race before the link goes down. A race that is Running or LeaderFinished moves to
    ''' Ending, free practice moves to Ended, and every other status is left alone. The button is
    ''' unchecked even when the port was already closed, so the UI always shows the disconnected
    ''' state afterwards.
    ''' </summary>
    Private Sub PBDisconnect()
        If (MyRace.Status = Race.StatusValues.Running Or MyRace.Status = Race.StatusValues.LeaderFinished) Then
            MyRace.Status = Race.StatusValues.Ending
        ElseIf MyRace.Status = Race.StatusValues.FreePractice Then
            MyRace.Status = Race.StatusValues.Ended
        End If
        If MyPB.IsOpen Then MyPB.Close()
        ToolStripConnectButton.Checked = False
    End Sub
    ''' <summary>
    ''' Runs when the user picks a port, and also when Load sets SelectedItem to the saved port.
    ''' Disconnecting first closes the old port before PortName changes. The reconnect always
    ''' happens, so choosing a port also connects to it.
    ''' </summary>
    Private Sub ToolStripSFPortList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripSFPortList.SelectedIndexChanged
        ' Setup new serial port
        PBDisconnect()
        MyPB.PortName = ToolStripSFPortList.Text
        MySettings.SFPort = ToolStripSFPortList.Text
        MySettings.Save()
        PBConnect()
    End Sub
    ''' <summary>
    ''' Switches the powerbase model. It remembers whether the link was open, since PBDisconnect
    ''' closes it and ends any race. It reconnects only in that case, so a closed link stays closed.
    ''' Analog, Digital and AUX transmit are disabled because their handlers act only on a C7042.
    ''' </summary>
    Private Sub PBProToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PBProToolStripMenuItem.Click
        Dim ConnectionState As Boolean
        If MyPB.IsOpen Then ConnectionState = True
        PBDisconnect()

        PBProToolStripMenuItem.Checked = True
        C7042ToolStripMenuItem.Checked = False

        AnalogToolStripMenuItem.Enabled = False
        DigitalToolStripMenuItem.Enabled = False
        AUXTransmitToolStripMenuItem.Enabled = False
        MyPB.PBType = Powerbase.PowerbaseType.PBPro
        MySettings.PBType = Powerbase.PowerbaseType.PBPro
        MySettings.Save()

        If ConnectionState Then PBConnect()
    End Sub
    ''' <summary>
    ''' Same sequence as the PBPro handler, but it enables the C7042-only options. Load calls it
    ''' when the saved type is C7042, which reopens the port only if selecting the saved port
    ''' already opened it.
    ''' </summary>
    Private Sub C7042ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C7042ToolStripMenuItem.Click
        Dim ConnectionState As Boolean
        If MyPB.IsOpen Then ConnectionState = True
        PBDisconnect()

        PBProToolStripMenuItem.Checked = False
        C7042ToolStripMenuItem.Checked = True

        AnalogToolStripMenuItem.Enabled = True
        DigitalToolStripMenuItem.Enabled = True
        AUXTransmitToolStripMenuItem.Enabled = True

        MyPB.PBType = Powerbase.PowerbaseType.C7042
        MySettings.PBType = Powerbase.PowerbaseType.C7042
        MySettings.Save()

        If ConnectionState Then PBConnect()
    End Sub
    ''' <summary>
    ''' Only the tooltip follows the check state. The connect and disconnect work happens in the
    ''' Click handler and in PBConnect and PBDisconnect.
    ''' </summary>
    Private Sub ToolStripConnectButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripConnectButton.CheckedChanged
        If ToolStripConnectButton.Checked Then
            ToolStripConnectButton.ToolTipText = "Disconnect from the powerbase"
        Else
            ToolStripConnectButton.ToolTipText = "Connect to the powerbase"
        End If
    End Sub
    ''' <summary>
    ''' Treats Checked as the state the user asked for. When a connect attempt leaves the port
    ''' closed, the button is unchecked again so it does not show a connection that failed.
    ''' </summary>
    Private Sub ToolStripConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripConnectButton.Click
        If ToolStripConnectButton.Checked Then
            PBConnect()
            If Not MyPB.IsOpen Then ToolStripConnectButton.Checked = False
        Else
            PBDisconnect()
        End If
    End Sub
    ''' <summary>
    ''' A mode change ends any race in progress, using the same status rules as PBDisconnect. The
    ''' mode is written only when it actually changes, so clicking the option that is already
    ''' selected leaves the race alone.
    ''' </summary>
    Private Sub AnalogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalogToolStripMenuItem.Click
        If MyPB.PBType <> Powerbase.PowerbaseType.C7042 Then Exit Sub
        AnalogToolStripMenuItem.Checked = True
        DigitalToolStripMenuItem.Checked = False
        If MyPB.AnalogMode = False Then
            If (MyRace.Status = Race.StatusValues.Running Or MyRace.Status = Race.StatusValues.LeaderFinished) Then
                MyRace.Status = Race.StatusValues.Ending
            ElseIf MyRace.Status = Race.StatusValues.FreePractice Then
                MyRace.Status = Race.StatusValues.Ended
            End If
            MyPB.AnalogMode = True
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the analog handler. Load calls it once so a C7042 always starts in digital mode.
    ''' On a PBPro the early exit leaves both items untouched.
    ''' </summary>
    Private Sub DigitalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DigitalToolStripMenuItem.Click
        If MyPB.PBType <> Powerbase.PowerbaseType.C7042 Then Exit Sub
        AnalogToolStripMenuItem.Checked = False
        DigitalToolStripMenuItem.Checked = True
        If MyPB.AnalogMode Then
            If (MyRace.Status = Race.StatusValues.Running Or MyRace.Status = Race.StatusValues.LeaderFinished) Then
                MyRace.Status = Race.StatusValues.Ending
            ElseIf MyRace.Status = Race.StatusValues.FreePractice Then
                MyRace.Status = Race.StatusValues.Ended
            End If
            MyPB.AnalogMode = False
        End If
    End Sub
    ''' <summary>
    ''' Toggles from the item's current check state rather than from a parameter. Load depends on
    ''' this and calls it once, while the item is still unchecked, to restore a saved "on" value.
    ''' </summary>
    Private Sub AUXTransmitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AUXTransmitToolStripMenuItem.Click
        If MyPB.PBType <> Powerbase.PowerbaseType.C7042 Then Exit Sub
        If AUXTransmitToolStripMenuItem.Checked = True Then
            AUXTransmitToolStripMenuItem.Checked = False
            MyPB.AuxTransmit = False
            MySettings.AuxTransmit = False
        Else
            AUXTransmitToolStripMenuItem.Checked = True
            MyPB.AuxTransmit = True
            MySettings.AuxTransmit = True
        End If
        MySettings.Save()
    End Sub
#End Region

#Region "Pit Lane Comms"
    ''' <summary>
    ''' "NONE" is the first entry Load adds to the pit port list and stands for no pit lane
    ''' controller. The port is closed first in both branches. With a real port, the saved base type
    ''' decides the checks. With NONE, the pit base and pit entry choices are disabled and the saved
    ''' pit type is forced onto a no-pit variant.
    ''' </summary>
    Private Sub ToolStripPLPortList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripPLPortList.SelectedIndexChanged
        If MyPit.IsOpen Then MyPit.Close()
        ' Setup new serial port
        If ToolStripPLPortList.Text <> "NONE" Then
            MyPit.PortName = ToolStripPLPortList.Text
            MyPit.Open()
            If MySettings.PitBaseType = PitBase.PitBaseTypeValues.C7030 Then
                C7030ToolStripMenuItem.Checked = True
                PitProToolStripMenuItem.Checked = False
            Else
                PitProToolStripMenuItem.Checked = True
                C7030ToolStripMenuItem.Checked = False
            End If
            C7030ToolStripMenuItem.Enabled = True
            PitProToolStripMenuItem.Enabled = True
            PitEntryBeforeSFToolStripMenuItem.Enabled = True
            PitEntryUsingSFToolStripMenuItem.Enabled = True
            PitEntryAfterSFToolStripMenuItem.Enabled = True
            PitEntryExitBeforeSFToolStripMenuItem.Enabled = True
            PitEntryExitAfterSFToolStripMenuItem.Enabled = True
            ' A C7030 cannot use the no-pit layouts, so those items are disabled. A saved no-pit
            ' type is replaced by pit entry before S/F, for example NoPitAfterSF becomes
            ' PitEntryOnlyBeforeSF.
            If C7030ToolStripMenuItem.Checked = True Then  ' This is a C7030 pit lane controller
                NoPitBeforeSFToolStripMenuItem.Enabled = False
                NoPitUsingSFToolStripMenuItem.Enabled = False
                NoPitAfterSFToolStripMenuItem.Enabled = False
                Select Case MySettings.PLType
                    Case PitBase.PitTypeValues.NoPitAfterSF, PitBase.PitTypeValues.NoPitBeforeSF, PitBase.PitTypeValues.NoPitUsingSF
                        PitEntryBeforeSFToolStripMenuItem_Click(Nothing, Nothing)
                End Select
            Else
                NoPitBeforeSFToolStripMenuItem.Enabled = True
                NoPitUsingSFToolStripMenuItem.Enabled = True
                NoPitAfterSFToolStripMenuItem.Enabled = True
            End If
        Else
            C7030ToolStripMenuItem.Checked = False
            PitProToolStripMenuItem.Checked = False
            C7030ToolStripMenuItem.Enabled = False
            PitProToolStripMenuItem.Enabled = False
            PitEntryBeforeSFToolStripMenuItem.Enabled = False
            PitEntryUsingSFToolStripMenuItem.Enabled = False
            PitEntryAfterSFToolStripMenuItem.Enabled = False
            PitEntryExitBeforeSFToolStripMenuItem.Enabled = False
            PitEntryExitAfterSFToolStripMenuItem.Enabled = False
            NoPitBeforeSFToolStripMenuItem.Enabled = True
            NoPitUsingSFToolStripMenuItem.Enabled = True
            NoPitAfterSFToolStripMenuItem.Enabled = True
            ' Only a no-pit layout is valid without a controller. Any pit entry type saved earlier
            ' is replaced by NoPitBeforeSF. An existing no-pit choice is kept as it is.
            Select Case MySettings.PLType
                Case PitBase.PitTypeValues.NoPitBeforeSF, PitBase.PitTypeValues.NoPitAfterSF, PitBase.PitTypeValues.NoPitUsingSF
                    ' Even if pit box is setup in DB, disable it if pit lane controller is missing
                Case Else
                    NoPitBeforeSFToolStripMenuItem_Click(Nothing, Nothing)
            End Select
        End If
        ' Saved last, after any nested pit type handler has already saved its own change.
        MySettings.PLPort = ToolStripPLPortList.Text
        MySettings.Save()
    End Sub
    ''' <summary>
    ''' Closes the pit port before changing the base type and reopens it only if it had been open.
    ''' The close comes before the NONE check, so with no pit port saved the handler does nothing
    ''' beyond that close. A PitPro allows the no-pit layouts, so they are enabled again.
    ''' </summary>
    Private Sub PitProToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PitProToolStripMenuItem.Click
        Dim ConnectionState As Boolean
        If MyPit.IsOpen Then
            MyPit.Close()
            ConnectionState = True
        End If
        If MySettings.PLPort = "NONE" Then Exit Sub
        PitProToolStripMenuItem.Checked = True
        C7030ToolStripMenuItem.Checked = False
        MyPit.PitBaseType = PitBase.PitBaseTypeValues.PitPro
        MySettings.PitBaseType = PitBase.PitBaseTypeValues.PitPro
        MySettings.Save()
        If ConnectionState Then MyPit.Open()
        NoPitBeforeSFToolStripMenuItem.Enabled = True
        NoPitUsingSFToolStripMenuItem.Enabled = True
        NoPitAfterSFToolStripMenuItem.Enabled = True
    End Sub
    ''' <summary>
    ''' Same sequence as the PitPro handler. It also removes the no-pit layouts, which a C7030 does
    ''' not support, and falls back to pit entry before S/F when one of them was selected.
    ''' </summary>
    Private Sub C7030ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C7030ToolStripMenuItem.Click
        Dim ConnectionState As Boolean
        If MyPit.IsOpen Then
            MyPit.Close()
            ConnectionState = True
        End If
        If MySettings.PLPort = "NONE" Then Exit Sub
        PitProToolStripMenuItem.Checked = False
        C7030ToolStripMenuItem.Checked = True
        MyPit.PitBaseType = PitBase.PitBaseTypeValues.C7030
        MySettings.PitBaseType = PitBase.PitBaseTypeValues.C7030
        MySettings.Save()
        If ConnectionState Then MyPit.Open()
        NoPitBeforeSFToolStripMenuItem.Enabled = False
        NoPitUsingSFToolStripMenuItem.Enabled = False
        NoPitAfterSFToolStripMenuItem.Enabled = False
        Select Case MySettings.PLType
            Case PitBase.PitTypeValues.NoPitAfterSF, PitBase.PitTypeValues.NoPitBeforeSF, PitBase.PitTypeValues.NoPitUsingSF
                PitEntryBeforeSFToolStripMenuItem_Click(Nothing, Nothing)
        End Select
    End Sub
#End Region

#Region "Pit Lane Type"
    ''' <summary>
    ''' Each of the eight pit lane type handlers acts as one radio group. It sets its own item,
    ''' clears the other seven by hand, then writes the matching value to both the settings and
    ''' MyPit and saves. Other handlers and Load call these directly to force or restore a type.
    ''' </summary>
    Private Sub PitEntryBeforeSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PitEntryBeforeSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = True
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = False
        MySettings.PLType = PitBase.PitTypeValues.PitEntryOnlyBeforeSF
        MyPit.PitType = PitBase.PitTypeValues.PitEntryOnlyBeforeSF
        MySettings.Save()
    End Sub
    Private Sub PitEntryUsingSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PitEntryUsingSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = True
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = False
        MySettings.PLType = PitBase.PitTypeValues.PitEntryOnlyUsingSF
        MyPit.PitType = PitBase.PitTypeValues.PitEntryOnlyUsingSF
        MySettings.Save()
    End Sub
    Private Sub PitEntryAfterSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PitEntryAfterSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = True
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = False
        MySettings.PLType = PitBase.PitTypeValues.PitEntryOnlyAfterSF
        MyPit.PitType = PitBase.PitTypeValues.PitEntryOnlyAfterSF
        MySettings.Save()
    End Sub
    Private Sub PitEntryExitBeforeSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PitEntryExitBeforeSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = True
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = False
        MySettings.PLType = PitBase.PitTypeValues.PitEntryExitBeforeSF
        MyPit.PitType = PitBase.PitTypeValues.PitEntryExitBeforeSF
        MySettings.Save()
    End Sub
    Private Sub PitEntryExitAfterSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PitEntryExitAfterSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = True
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = False
        MySettings.PLType = PitBase.PitTypeValues.PitEntryExitAfterSF
        MyPit.PitType = PitBase.PitTypeValues.PitEntryExitAfterSF
        MySettings.Save()
    End Sub
    ''' <summary>
    ''' With a C7030 base, choosing a no-pit layout also sets the pit port list to NONE. If the
    ''' selection actually changes, this fires the pit port handler, which closes the controller
    ''' port and saves NONE as the port.
    ''' </summary>
    Private Sub NoPitBeforeSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoPitBeforeSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = True
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = False
        If MySettings.PitBaseType = PitBase.PitBaseTypeValues.C7030 Then
            ToolStripPLPortList.SelectedItem = "NONE"
        End If
        MySettings.PLType = PitBase.PitTypeValues.NoPitBeforeSF
        MyPit.PitType = PitBase.PitTypeValues.NoPitBeforeSF
        MySettings.Save()
    End Sub
    ''' <summary>
    ''' Same as NoPitBeforeSF apart from the type it stores. It also drops the pit port to NONE on a
    ''' C7030 base.
    ''' </summary>
    Private Sub NoPitUsingSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoPitUsingSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = True
        NoPitAfterSFToolStripMenuItem.Checked = False
        If MySettings.PitBaseType = PitBase.PitBaseTypeValues.C7030 Then
            ToolStripPLPortList.SelectedItem = "NONE"
        End If
        MySettings.PLType = PitBase.PitTypeValues.NoPitUsingSF
        MyPit.PitType = PitBase.PitTypeValues.NoPitUsingSF
        MySettings.Save()
    End Sub
    ''' <summary>
    ''' Same as NoPitBeforeSF apart from the type it stores. It also drops the pit port to NONE on a
    ''' C7030 base.
    ''' </summary>
    Private Sub NoPitAfterSFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoPitAfterSFToolStripMenuItem.Click
        PitEntryBeforeSFToolStripMenuItem.Checked = False
        PitEntryUsingSFToolStripMenuItem.Checked = False
        PitEntryAfterSFToolStripMenuItem.Checked = False
        PitEntryExitBeforeSFToolStripMenuItem.Checked = False
        PitEntryExitAfterSFToolStripMenuItem.Checked = False
        NoPitBeforeSFToolStripMenuItem.Checked = False
        NoPitUsingSFToolStripMenuItem.Checked = False
        NoPitAfterSFToolStripMenuItem.Checked = True
        If MySettings.PitBaseType = PitBase.PitBaseTypeValues.C7030 Then
            ToolStripPLPortList.SelectedItem = "NONE"
        End If
        MySettings.PLType = PitBase.PitTypeValues.NoPitAfterSF
        MyPit.PitType = PitBase.PitTypeValues.NoPitAfterSF
        MySettings.Save()
    End Sub
#End Region

#Region "Pace Car Data Recording"
    ''' <summary>
    ''' Record and Stop are enabled in turns, so only one of them can be clicked at a time. Load
    ''' clicks Stop through code, so recording is always off at startup.
    ''' </summary>
    Private Sub ToolStripRecordButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripRecordButton.Click
        MyPacers.RecordData = True
        ToolStripStopButton.Enabled = True
        ToolStripRecordButton.Enabled = False
    End Sub
    Private Sub ToolStripStopButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStopButton.Click
        MyPacers.RecordData = False
        ToolStripStopButton.Enabled = False
        ToolStripRecordButton.Enabled = True
    End Sub
#End Region

#Region "Testing Options"
    ''' <summary>
    ''' Each testing option is saved as soon as its button changes.
    ''' </summary>
    Private Sub ToolStripRunPaceCarsButton_CheckChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripRunPaceCarsButton.CheckedChanged
        MySettings.TestPaceCars = ToolStripRunPaceCarsButton.Checked
        MySettings.Save()
    End Sub
    Private Sub ToolStripBurnFuelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripBurnFuelButton.Click
        MySettings.BurnFuel = ToolStripBurnFuelButton.Checked
        MySettings.Save()
    End Sub
    ''' <summary>
    ''' For a PBPro, the throttle configuration is sent for every car in MyCars. The throttle map is
    ''' sent only while car performance is on. For a C7042, only the setting is saved.
    ''' </summary>
    Private Sub ToolStripCarPerformanceButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripCarPerformanceButton.Click
        MySettings.CarPerformance = ToolStripCarPerformanceButton.Checked
        MySettings.Save()
        Dim c As Car
        If MyPB.PBType = Powerbase.PowerbaseType.PBPro Then
            For Each c In MyCars
                PbPro.SetThrottleConfig(MyPB, c)
                If MySettings.CarPerformance Then PbPro.SetThrottleMap(MyPB, c)
            Next
        End If
    End Sub
#End Region

#Region "File Menu"
    ''' <summary>
    ''' Creates a new database by running the SQL script stored in the application resources against
    ''' a fresh SQLite file. It then opens that file as the current database and reloads every
    ''' window that shows database data.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Dim sfd As New SaveFileDialog
        sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        sfd.Filter = "Database Files (*.db3)|*.db3"
        sfd.Title = "Create new database as..."
        sfd.FileName = "valrelio.db3"

        If sfd.ShowDialog(Me) = DialogResult.OK Then    ' Give the file a filename
            Dim strFilename As String = sfd.FileName
            Cursor.Current = Cursors.WaitCursor
            Try
                ' A SaveFileDialog asks before overwriting by default, so an existing file
                ' reaching this point has been approved for replacement. Deleting it makes the
                ' script run against an empty database.
                If IO.File.Exists(strFilename) Then IO.File.Delete(strFilename)
                Dim SQLconn As New System.Data.SQLite.SQLiteConnection("Data Source=" + strFilename)
                Dim SQLcmd As System.Data.SQLite.SQLiteCommand = Nothing
                ' The inner Finally releases the command and connection even when the script
                ' fails. The exception still reaches the outer Catch, which skips the open and
                ' reload steps and shows the message.
                Try
                    SQLconn.Open()
                    SQLcmd = SQLconn.CreateCommand
                    SQLcmd.CommandText = My.Resources.valrelio_db3
                    SQLcmd.ExecuteNonQuery()
                Finally
                    If SQLcmd IsNot Nothing Then SQLcmd.Dispose()
                    SQLconn.Close()
                    SQLconn.Dispose()
                End Try
                ' The path is saved only when MyDB opens it. On failure the label shows "None",
                ' but the dependent windows are still reloaded.
                If MyDB.Open(strFilename) Then
                    MySettings.DBFile = strFilename
                    MySettings.Save()
                    ToolStripDBLabel.Text = MySettings.DBFile
                Else
                    ToolStripDBLabel.Text = "None"
                End If
                frmDrivers.LoadData()
                frmCars.LoadData()
                frmTracks.LoadData()
                frmLocators.LoadData()
                frmRaceManager.RefreshTree()
            Catch ex As Exception
                MsgBox("Database creation failed: " & ex.Message)
            End Try
            Cursor.Current = Cursors.Default

        End If
        sfd.Dispose()
    End Sub
    ''' <summary>
    ''' Same open-and-reload sequence as creating a database, without the creation step. Unlike New,
    ''' it has no exception handler around it.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ofd.Filter = "Database Files (*.db3)|*.db3"

        If ofd.ShowDialog(Me) = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Dim strFilename As String = ofd.FileName
            If MyDB.Open(strFilename) Then
                MySettings.DBFile = strFilename
                MySettings.Save()
                ToolStripDBLabel.Text = MySettings.DBFile
            Else
                ToolStripDBLabel.Text = "None"
            End If
            frmDrivers.LoadData()
            frmCars.LoadData()
            frmTracks.LoadData()
            frmLocators.LoadData()
            frmRaceManager.RefreshTree()
            Me.Cursor = Cursors.Default
        End If
        ofd.Dispose()
    End Sub
#End Region

#Region "Trace Log Control"
    ''' <summary>
    ''' Turning tracing off closes the trace file straight away. Turning it on needs a file name
    ''' first, and cancelling the dialog leaves tracing off and the item unchecked. The dialog is
    ''' created in both branches, so it is disposed once at the end.
    ''' </summary>
    Private Sub TraceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TraceToolStripMenuItem.Click

        Dim sfd As New SaveFileDialog
        If TraceToolStripMenuItem.Checked Then
            TraceToolStripMenuItem.Checked = False
            MyTraceFile.Close()
        Else
            sfd.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            sfd.Filter = "Log Files (*.log)|*.log"

            sfd.FileName = "valrelio-trace.log"
            If sfd.ShowDialog(Me) = DialogResult.OK Then    ' Give the file a filename
                TraceToolStripMenuItem.Checked = True
                MyTraceFile.Open(sfd.FileName)
            End If
        End If
        sfd.Dispose()
    End Sub
#End Region

#Region "View Menu"
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Visibility follows the item's check state as it stands after the click.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
    End Sub
    ''' <summary>
    ''' The two LEDs sit outside the status strip, so they are hidden and shown along with it.
    ''' </summary>
    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
        RedLED.Visible = StatusBarToolStripMenuItem.Checked
        GreenLED.Visible = StatusBarToolStripMenuItem.Checked
    End Sub
    ''' <summary>
    ''' Each window item in this menu hides its window when checked and shows it when unchecked. The
    ''' handler never changes the check itself; Load sets it from the window's dock state.
    ''' </summary>
    Private Sub AnalyticsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyticsToolStripMenuItem.Click
        If AnalyticsToolStripMenuItem.Checked Then
            frmAnalytics.Hide()
        Else
            frmAnalytics.Show()
        End If

    End Sub
    Private Sub DriversToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DriversToolStripMenuItem.Click
        If DriversToolStripMenuItem.Checked Then
            frmDrivers.Hide()
        Else
            frmDrivers.Show()
        End If
    End Sub
    Private Sub LeaderboardToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeaderboardToolStripMenuItem.Click
        If LeaderboardToolStripMenuItem.Checked Then
            frmLeaderboard.Hide()
        Else
            frmLeaderboard.Show()
        End If
    End Sub
    Private Sub LocatorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocatorsToolStripMenuItem.Click
        If LocatorsToolStripMenuItem.Checked Then
            frmLocators.Hide()
        Else
            frmLocators.Show()
        End If
    End Sub

    ''' <summary>
    ''' A checked item means the window is showing, so clicking it hides the window.
    ''' </summary>
    Private Sub TimerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerToolStripMenuItem.Click
        If TimerToolStripMenuItem.Checked Then
            frmTimer.Hide()
        Else
            frmTimer.Show()
        End If
    End Sub
    Private Sub CarsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CarsToolStripMenuItem.Click
        If CarsToolStripMenuItem.Checked Then
            frmCars.Hide()
        Else
            frmCars.Show()
        End If
    End Sub
    Private Sub RaceManagerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RaceManagerToolStripMenuItem.Click
        If RaceManagerToolStripMenuItem.Checked = True Then
            frmRaceManager.Hide()
        Else
            frmRaceManager.Show()
        End If
    End Sub
    Private Sub PaceEditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaceEditToolStripMenuItem.Click
        If PaceEditToolStripMenuItem.Checked = True Then
            frmPaceEdit.Hide()
        Else
            frmPaceEdit.Show()
        End If
    End Sub
    Private Sub TracksToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TracksToolStripMenuItem.Click
        If TracksToolStripMenuItem.Checked Then
            frmTracks.Hide()
        Else
            frmTracks.Show()
        End If
    End Sub
    Private Sub ThrottlesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThrottlesToolStripMenuItem.Click
        If ThrottlesToolStripMenuItem.Checked Then
            frmThrottles.Hide()
        Else
            frmThrottles.Show()
        End If
    End Sub
#End Region

#Region "Tools Menu"
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim idx As Integer
        If frmOptions.ShowDialog = DialogResult.OK Then
            frmLeaderboard.UpdateDisplay()
            frmRaceManager.RefreshSummary()
            ' Throttle timeouts are refreshed for MyCars entries 1 to 6, so MyCars must be
            ' indexable up to 6.
            For idx = 1 To 6
                MyCars(idx).Throttle.UpdateTimeout()
            Next
            ' Every external interface is closed and then reopened from the settings just saved,
            ' so port or channel changes take effect at once. A port of "NONE" leaves that
            ' interface closed. The locator listener is always opened on channel 0.
            If MyScorpiusThrottleIF.IsOpen Then MyScorpiusThrottleIF.Close()
            If MyScorpiusLocatorIF.IsOpen Then MyScorpiusLocatorIF.Close()
            If MyLapTower.IsOpen Then MyLapTower.Close()
            If MySettings.ScorpiusPort <> "NONE" Then MyScorpiusThrottleIF.Open(MySettings.ScorpiusPort, MySettings.ScorpiusChannel, ScorpiusIF.ListenerTypes.Throttle)
            If MySettings.ScorpiusLocatorPort <> "NONE" Then MyScorpiusLocatorIF.Open(MySettings.ScorpiusLocatorPort, 0, ScorpiusIF.ListenerTypes.Locator)
            If MySettings.LapTowerPort <> "NONE" Then MyLapTower.Open(MySettings.LapTowerPort)
        End If
    End Sub
    Private Sub SystemLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SystemLogToolStripMenuItem.Click
        If SystemLogToolStripMenuItem.Checked Then
            frmSyslog.Hide()
        Else
            frmSyslog.Show()
        End If
    End Sub
#End Region

#Region "Help Menu"
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub
    ''' <summary>
    ''' A relative help file name, so it is resolved against the process's current directory.
    ''' </summary>
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelp(Me, "VALRELIOHelp.chm")
    End Sub
#End Region

#Region "Analytics"
    ''' <summary>
    ''' Opens the page in the system's default browser.
    ''' </summary>
    Private Sub VALRELIOWebsiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VALRELIOWebsiteToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://valrelio.example")
    End Sub
    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateToolStripMenuItem.Click

        UpdateApplication()
    End Sub
    ''' <summary>
    ''' Declared WithEvents so the progress and completion handlers attach each time
    ''' UpdateApplication assigns the current deployment.
    ''' </summary>
    Private WithEvents Deployment As ApplicationDeployment
    ''' <summary>
    ''' Self-update through ApplicationDeployment. It works only when the program was installed by
    ''' network deployment. The update check runs synchronously on the UI thread, while the download
    ''' runs in the background and reports through the two event handlers below.
    ''' </summary>
    Private Sub UpdateApplication()
        If Not ApplicationDeployment.IsNetworkDeployed Then
            MsgBox("This copy of VALRELIO was not installed from an update location, so it cannot update itself.", MsgBoxStyle.Information, "Check for updates")
            Exit Sub
        End If
        Deployment = ApplicationDeployment.CurrentDeployment
        If Not Deployment.CheckForUpdate() Then
            MsgBox("There is no update: this is the latest version of VALRELIO.", MsgBoxStyle.Information, "Check for updates")
        ElseIf MsgBox("A new version of VALRELIO is available. Update now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Update available") = MsgBoxResult.Yes Then
            ' The progress bar is reset before the form is shown, so a second update in the same
            ' session does not start from the last value.
            frmUpdateStatus.ProgressBar.Value = 0
            frmUpdateStatus.Show(Me)
            Deployment.UpdateAsync()
        End If
    End Sub
    ''' <summary>
    ''' Integer division turns bytes into whole kilobytes, rounded down. For example, 1,536,000 of
    ''' 3,072,000 bytes shows as "1,500K of 3,000K downloaded".
    ''' </summary>
    Private Sub Deployment_UpdateProgressChanged(ByVal sender As Object, ByVal e As DeploymentProgressChangedEventArgs) Handles Deployment.UpdateProgressChanged
        frmUpdateStatus.ProgressBar.Value = e.ProgressPercentage
        frmUpdateStatus.DownloadStatus.Text = String.Format("{0:N0}K of {1:N0}K downloaded", e.BytesCompleted \ 1024, e.BytesTotal \ 1024)
    End Sub
    ''' <summary>
    ''' The new version runs only after a restart, so a successful update asks whether to restart
    ''' now. Declining keeps the current version running.
    ''' </summary>
    Private Sub Deployment_UpdateCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles Deployment.UpdateCompleted
        If e.Error IsNot Nothing Then
            MsgBox("The update failed: " & e.Error.Message, MsgBoxStyle.Exclamation, "Check for updates")
        ElseIf MsgBox("VALRELIO has been updated. Restart now to use the new version?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Update complete") = MsgBoxResult.Yes Then
            Application.Restart()
        End If
    End Sub
#End Region

#Region "Form Control"
    ''' <summary>
    ''' Saves the dock layout next to the executable so Load can rebuild it. It stores the tracked
    ''' normal bounds rather than the live ones, together with the window state, so a minimized or
    ''' maximized window reopens in that state over its normal bounds. Both hardware links are
    ''' closed last.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim configFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "DockPanel.config")
        DockPanel.SaveAsXml(configFile)
        MySettings.WindowSize = normalSize
        MySettings.WindowState = Me.WindowState
        MySettings.WindowLocation = normalLocation
        My.Settings.Save()
        MyPB.Close()
        MyPit.Close()
    End Sub

    ''' <summary>
    ''' Startup sequence. It restores the dock layout, syncs the View menu checks, fills the port
    ''' lists, and then replays the saved hardware choices through the click handlers. Order
    ''' matters: selecting the start/finish port connects the powerbase before the powerbase type is
    ''' applied, and the pit base type must be set before the pit type handlers run.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim configFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "DockPanel.config")
        If IO.File.Exists(configFile) Then
            DockPanel.LoadFromXml(configFile, New WeifenLuo.WinFormsUI.Docking.DeserializeDockContent(AddressOf BuildDockContent))
        Else
            ' No saved layout yet, so a default one is built. The portions are fractions of the
            ' dock panel: 15% for the top area holding the timer and 25% for the right column.
            DockPanel.DockTopPortion = 0.15
            DockPanel.DockRightPortion = 0.25
            frmLeaderboard.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.Document)
            frmRaceManager.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.Document)
            frmPaceEdit.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.Document)
            frmAnalytics.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.Document)
            frmDrivers.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockRight)
            frmCars.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockRight)
            frmTracks.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockRight)
            frmTimer.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockTop)

            frmThrottles.Show(DockPanel, WeifenLuo.WinFormsUI.Docking.DockState.DockBottomAutoHide)
            frmLeaderboard.Activate()
        End If
        ' A window counts as showing only when it is attached to a dock panel and not hidden. This
        ' matches the rule the View menu handlers follow when they toggle.
        If frmAnalytics.DockPanel Is Nothing Or frmAnalytics.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            AnalyticsToolStripMenuItem.Checked = False
        Else
            AnalyticsToolStripMenuItem.Checked = True
        End If

        If frmTimer.DockPanel Is Nothing Or frmTimer.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            TimerToolStripMenuItem.Checked = False
        Else
            TimerToolStripMenuItem.Checked = True
        End If
        If frmLeaderboard.DockPanel Is Nothing Or frmLeaderboard.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            LeaderboardToolStripMenuItem.Checked = False
        Else
            LeaderboardToolStripMenuItem.Checked = True
        End If
        If frmLocators.DockPanel Is Nothing Or frmLocators.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            LocatorsToolStripMenuItem.Checked = False
        Else
            LocatorsToolStripMenuItem.Checked = True
        End If
        If frmDrivers.DockPanel Is Nothing Or frmDrivers.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            DriversToolStripMenuItem.Checked = False
        Else
            DriversToolStripMenuItem.Checked = True
        End If
        If frmCars.DockPanel Is Nothing Or frmCars.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            CarsToolStripMenuItem.Checked = False
        Else
            CarsToolStripMenuItem.Checked = True
        End If
        If frmRaceManager.DockPanel Is Nothing Or frmRaceManager.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            RaceManagerToolStripMenuItem.Checked = False
        Else
            RaceManagerToolStripMenuItem.Checked = True
        End If
        If frmPaceEdit.DockPanel Is Nothing Or frmPaceEdit.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            PaceEditToolStripMenuItem.Checked = False
        Else
            PaceEditToolStripMenuItem.Checked = True
        End If
        If frmTracks.DockPanel Is Nothing Or frmTracks.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            TracksToolStripMenuItem.Checked = False
        Else
            TracksToolStripMenuItem.Checked = True
        End If
        If frmThrottles.DockPanel Is Nothing Or frmThrottles.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            ThrottlesToolStripMenuItem.Checked = False
        Else
            ThrottlesToolStripMenuItem.Checked = True
        End If
        If frmSyslog.DockPanel Is Nothing Or frmSyslog.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden Then
            SystemLogToolStripMenuItem.Checked = False
        Else
            SystemLogToolStripMenuItem.Checked = True
        End If
        StatusBarToolStripMenuItem.Checked = StatusStrip.Visible
        ToolBarToolStripMenuItem.Checked = ToolStrip.Visible

        ' Enumerate serial ports
        ToolStripSFPortList.Items.Clear()
        ToolStripPLPortList.Items.Clear()
        ' Only the pit lane list gets NONE, because the powerbase always needs a port. Sorting is
        ' switched on after the lists are filled, so NONE ends up in alphabetical order among the
        ' port names, for example COM1, COM3, NONE.
        ToolStripPLPortList.Items.Add("NONE")  ' Option does not have a port
        For i As Integer = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            ToolStripSFPortList.Items.Add(My.Computer.Ports.SerialPortNames(i))
            ToolStripPLPortList.Items.Add(My.Computer.Ports.SerialPortNames(i))
        Next
        ToolStripSFPortList.Sorted = True
        ToolStripPLPortList.Sorted = True

        ' Initialise toolbar/menu options
        ToolStripConnectButton.ToolTipText = "Connect to the powerbase"

        ' A saved port that is no longer present stays unselected, so no connection is attempted.
        ' When it is present, selecting it fires the port handler and connects.
        If ToolStripSFPortList.Items.Contains(MySettings.SFPort) Then ToolStripSFPortList.SelectedItem = MySettings.SFPort

        If ToolStripPLPortList.Items.Contains(MySettings.PLPort) Then
            ToolStripPLPortList.SelectedItem = MySettings.PLPort
        End If

        Select Case MySettings.PBType
            Case VALRELIO.Powerbase.PowerbaseType.C7042
                C7042ToolStripMenuItem_Click(Nothing, Nothing)
            Case VALRELIO.Powerbase.PowerbaseType.PBPro
                PBProToolStripMenuItem_Click(Nothing, Nothing)
        End Select

        DigitalToolStripMenuItem_Click(Nothing, Nothing)
        ' Replaying the click restores "on" only for a C7042. In any other case both the item and
        ' the stored setting are forced off. The stored setting is not saved here.
        If MySettings.AuxTransmit And MySettings.PBType = Powerbase.PowerbaseType.C7042 Then
            AUXTransmitToolStripMenuItem_Click(Nothing, Nothing)
        Else
            AUXTransmitToolStripMenuItem.Checked = False
            MySettings.AuxTransmit = False
        End If

        'This must be set prior to connection to the Pit Lane
        Select Case MySettings.PitBaseType
            Case PitBase.PitBaseTypeValues.PitPro
                PitProToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitBaseTypeValues.C7030
                C7030ToolStripMenuItem_Click(Nothing, Nothing)
        End Select

        Select Case MySettings.PLType
            Case PitBase.PitTypeValues.PitEntryOnlyBeforeSF
                PitEntryBeforeSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.PitEntryOnlyUsingSF
                PitEntryUsingSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.PitEntryOnlyAfterSF
                PitEntryAfterSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.PitEntryExitBeforeSF
                PitEntryExitBeforeSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.PitEntryExitAfterSF
                PitEntryExitAfterSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.NoPitBeforeSF
                NoPitBeforeSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.NoPitUsingSF
                NoPitUsingSFToolStripMenuItem_Click(Nothing, Nothing)
            Case PitBase.PitTypeValues.NoPitAfterSF
                NoPitAfterSFToolStripMenuItem_Click(Nothing, Nothing)
        End Select


        ' Clicking Stop through code makes sure recording starts off and that only Record is
        ' enabled.
        ToolStripStopButton.PerformClick()
        ToolStripRunPaceCarsButton.Checked = MySettings.TestPaceCars
        ToolStripBurnFuelButton.Checked = MySettings.BurnFuel
        ToolStripCarPerformanceButton.Checked = MySettings.CarPerformance

        ' Set the windows size and move it to the right place
        If MySettings.WindowSize.Height <> 0 Then Me.Size = MySettings.WindowSize
        If MySettings.WindowLocation.X <> 0 Then Me.Location = MySettings.WindowLocation
        If MySettings.WindowState <> FormWindowState.Normal Then Me.WindowState = MySettings.WindowState


        ' Free practice is set unconditionally here, even if no powerbase connected during the
        ' steps above.
        MyRace.Status = Race.StatusValues.FreePractice

        ' The timer starts only after everything else is set up, so the first status update sees
        ' the final connection state.
        CommStatusTimer.Interval = 500
        CommStatusTimer.Enabled = True
        synth.SpeakAsync("Hello and welcome to today's racing.")
        frmSplash.Hide()
    End Sub
    ''' <summary>
    ''' Called by the docking library for each window entry in the saved layout. It maps the stored
    ''' string to the matching form by substring search. An unrecognised entry returns Nothing, and
    ''' that window is not restored.
    ''' </summary>
    Private Function BuildDockContent(ByVal persistString As String) As WeifenLuo.WinFormsUI.Docking.DockContent
        If persistString.Contains("frmLeaderboard") Then Return frmLeaderboard
        If persistString.Contains("frmTimer") Then Return frmTimer
        If persistString.Contains("frmDrivers") Then Return frmDrivers
        If persistString.Contains("frmCars") Then Return frmCars
        If persistString.Contains("frmRaceManager") Then Return frmRaceManager
        If persistString.Contains("frmPaceEdit") Then Return frmPaceEdit
        If persistString.Contains("frmTracks") Then Return frmTracks
        If persistString.Contains("frmThrottles") Then Return frmThrottles
        If persistString.Contains("frmAnalytics") Then Return frmAnalytics
        If persistString.Contains("frmSyslog") Then Return frmSyslog
        If persistString.Contains("frmLocators") Then Return frmLocators
        Return Nothing
    End Function

    ''' <summary>
    ''' Both Resize and Move land here. Updates are skipped while the window is minimized or
    ''' maximized, so the remembered bounds stay those of the last normal window.
    ''' </summary>
    Private Sub frmMain_ResizeMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.Move
        If Me.WindowState = FormWindowState.Normal Then
            normalSize = Me.Size
            normalLocation = Me.Location
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs every 500 ms, but only while the status strip is visible. It shows the powerbase
    ''' current and the write/read round-trip time. Green means the link is open; red means the last
    ''' read failed, and then the power state is reported as UNKNOWN. A good read shows ON or
    ''' OVERLOAD depending on TrackPower.
    ''' </summary>
    Private Sub CommStatusTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommStatusTimer.Tick
        If StatusStrip.Visible Then
            If MyPB.IsOpen Then
                ToolStripCurrentLabel.Text = String.Format("{0}mA / {1}ms", MyPB.Current, MyPB.WriteReadTime)
                GreenLED.Value = 1
                If MyPB.ReadError Then
                    RedLED.Value = 1
                    ToolStripPowerLabel.Text = "UNKNOWN"
                Else
                    RedLED.Value = 0
                    If MyPB.TrackPower Then
                        ToolStripPowerLabel.Text = "ON"
                    Else
                        ToolStripPowerLabel.Text = "OVERLOAD"
                    End If
                End If
            Else
                ToolStripCurrentLabel.Text = "Not connected"
                ToolStripPowerLabel.Text = "Not connected"
                GreenLED.Value = 0
                RedLED.Value = 0
            End If
            ' Any failure to create or read the processor counter is ignored, so the CPU label
            ' keeps its last text. A counter of this kind returns 0 on its first NextValue call,
            ' so the first tick shows 0%.
            Try
                If m_PerformanceCounter Is Nothing Then
                    m_PerformanceCounter = New System.Diagnostics.PerformanceCounter("Processor", "% Processor Time", "_Total")
                End If
                CPUPercentage = CInt(m_PerformanceCounter.NextValue)
                ToolStripCPULabel.Text = String.Format("{0}%", CPUPercentage)
            Catch ex As Exception

            End Try


        End If
    End Sub

End Class
