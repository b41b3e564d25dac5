' Lays out a leaderboard window that stacks one instrument panel per car in race order, with an
' optional ticker strip along the bottom that shows the fastest lap. UpdateDisplay is the single
' refresh path. It recolours, relabels, sizes and places each car's panel, and fills in the gap to
' the car ahead. A resize triggers it. Hide and Show replace the base versions, so closing the
' window only hides it. Hide records the dock state in pLastDockState for Show to restore, and
' both keep the main menu's check mark in step.
Imports WeifenLuo.WinFormsUI.Docking

Public Class frmLeaderboard

#Region "Private Variables"
    ''' <summary>
    ''' Written by Hide just before it forces the form to Hidden, and read by Show. Show treats
    ''' Unknown as "nothing saved yet" and opens the form as a Document instead.
    ''' </summary>
    Private pLastDockState As DockState
#End Region

#Region "Methods"
    ''' <summary>
    ''' Can be called from any thread. Off the UI thread it queues itself with BeginInvoke and
    ''' returns at once, so the caller does not wait and the refresh runs later on the UI thread.
    ''' </summary>
    Public Sub UpdateDisplay()
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf UpdateDisplay))
        Else
            Dim _Car As Car
            Dim _FastestTime As Decimal
            Dim _FastestDriver As String
            Dim _FastestCar As String
            Dim _Position As Integer

            ' Counts cars in CarsOrder sequence. It sets each panel's vertical slot and selects
            ' the car ahead for the gap calculation.
            _Position = 0

            For Each _Car In MyRace.CarsOrder
                With _Car
                    ' Update all Instruments
                    Select Case MySettings.DisplayColour
                        ' Use the system Colours
                        Case RegistrySettings.DisplayColourTypes.System
                            ' Only IDs 1 to 6 have a system colour. A car with any other ID keeps
                            ' whatever ForeColor it already had.
                            Select Case _Car.ID
                                Case 1
                                    _Car.Instruments.ForeColor = MySettings.SystemColour1
                                Case 2
                                    _Car.Instruments.ForeColor = MySettings.SystemColour2
                                Case 3
                                    _Car.Instruments.ForeColor = MySettings.SystemColour3
                                Case 4
                                    _Car.Instruments.ForeColor = MySettings.SystemColour4
                                Case 5
                                    _Car.Instruments.ForeColor = MySettings.SystemColour5
                                Case 6
                                    _Car.Instruments.ForeColor = MySettings.SystemColour6
                            End Select
                            ' Use the drivers colour
                        Case RegistrySettings.DisplayColourTypes.Driver
                            _Car.Instruments.ForeColor = _Car.DriverColour
                            ' Use the cars colour
                        Case RegistrySettings.DisplayColourTypes.Car
                            _Car.Instruments.ForeColor = _Car.CarColour
                    End Select

                    ' Set the show Label option
                    Select Case MySettings.DisplayLabel
                        ' Show images
                        Case RegistrySettings.DisplayLabelType.CarImage
                            ' The image modes hide the label and the name modes hide the picture,
                            ' so one of the two is shown. An unlisted mode leaves both as they
                            ' were.
                            _Car.Instruments.Label.Visible = False
                            _Car.Instruments.Picture.Visible = True
                            _Car.Instruments.Picture.Image = _Car.CarPicture
                        Case RegistrySettings.DisplayLabelType.DriverImage
                            _Car.Instruments.Label.Visible = False
                            _Car.Instruments.Picture.Visible = True
                            _Car.Instruments.Picture.Image = _Car.DriverPicture
                            ' Show names
                        Case RegistrySettings.DisplayLabelType.DriverName
                            _Car.Instruments.Label.Visible = True
                            _Car.Instruments.Picture.Visible = False
                            _Car.Instruments.Label.Text = _Car.DriverName
                        Case RegistrySettings.DisplayLabelType.CarName
                            _Car.Instruments.Label.Visible = True
                            _Car.Instruments.Picture.Visible = False
                            _Car.Instruments.Label.Text = _Car.CarName
                    End Select
                    _Car.Instruments.Width = Me.ClientRectangle.Width
                    ' Does Ticker Display Exist
                    If MySettings.DisplayTickerTape Then
                        ' The client height is divided by 6.5 when the ticker is shown, leaving
                        ' room under six panels. With a height of 650, each panel is 100, the six
                        ' use 600, and the ticker gets the last 50. Without the ticker, 650/6
                        ' gives 108.33, which CInt rounds to 108.
                        _Car.Instruments.Height = CInt(Me.ClientRectangle.Height / 6.5)
                    Else
                        _Car.Instruments.Height = CInt(Me.ClientRectangle.Height / 6)
                    End If
                    ' Panels stack by position. With a height of 100, the third car (_Position 2)
                    ' starts at 200.
                    _Car.Instruments.Top = _Car.Instruments.Height * _Position
                    _Car.Instruments.Left = 0
                    _Car.Instruments.BestTime.Value = CDbl(_Car.BestLapTime)
                    ' The leader has no gap. Every other car is compared with the entry just
                    ' before it in CarsOrder, not with the leader. In free practice the qualifying
                    ' difference is used whatever the race type. A type not listed below leaves
                    ' DiffTime unchanged.
                    If _Position = 0 Then
                        _Car.Instruments.DiffTime.Value = 0
                    Else
                        If MyRace.Status = Race.StatusValues.FreePractice Then
                            _Car.Instruments.DiffTime.Value = CDbl(_Car.QualifyDifference(MyRace.CarsOrder.Item(_Position - 1)))
                        Else
                            Select Case MyRace.Type
                                Case Race.TypeValues.GrandPrix, Race.TypeValues.Endurance, Race.TypeValues.Pursuit
                                    _Car.Instruments.DiffTime.Value = CDbl(_Car.RaceDifference(MyRace.CarsOrder.Item(_Position - 1)))
                                Case Race.TypeValues.Qualify
                                    _Car.Instruments.DiffTime.Value = CDbl(_Car.QualifyDifference(MyRace.CarsOrder.Item(_Position - 1)))
                            End Select
                        End If
                    End If
                    ' Lap Count
                    If MyRace.Status = Race.StatusValues.Ending Or MyRace.Status = Race.StatusValues.Saving Or MyRace.Status = Race.StatusValues.Ended Then
                        ' The lap count is written only once the race is ending, saving or ended,
                        ' and then uses CorrectedLapCount. In other states this method does not
                        ' touch it.
                        _Car.Instruments.LapCount.Value = CDbl(_Car.CorrectedLapCount)
                    End If
                End With
                _Position += 1
            Next
            If MySettings.DisplayTickerTape Then
                TickerDisplay.Left = 5
                ' Math.Max keeps the height at 1 or more on very small windows. With a height of
                ' 650: 650/12 - 10 = 44.17, which becomes 44, and Top is 650 - 5 - 44 = 601,
                ' inside the 50 left below the panels.
                TickerDisplay.Height = CInt(Math.Max(1, Me.ClientRectangle.Height / 12 - 10))
                TickerDisplay.Top = Me.ClientRectangle.Height - 5 - TickerDisplay.Height
                TickerDisplay.Width = Me.ClientRectangle.Width - 10
                TickerDisplay.Visible = True
                ' update ticker
                _FastestTime = 0
                ' A BestLapTime of 0 means no lap has been set. The first positive time seeds the
                ' minimum, and the strict less-than gives ties to the earlier car. For times 0,
                ' 31.2, 30.8, 30.8 the result is 30.8 from the third car.
                _FastestDriver = ""
                _FastestCar = ""
                For Each _Car In MyRace.CarsOrder
                    If _Car.BestLapTime > 0 And (_FastestTime = 0 Or _Car.BestLapTime < _FastestTime) Then
                        _FastestTime = _Car.BestLapTime
                        _FastestCar = _Car.CarName
                        _FastestDriver = _Car.DriverName
                    End If
                Next

                ' The keys "lap", "driver" and "car" and the key "message" are never shown
                ' together. The Contains checks let repeated refreshes add each item once and
                ' remove it only if present.
                If _FastestTime > 0 Then
                    ' Remove "Message" from ticker if it exists
                    If TickerDisplay.Items.Contains("message") Then
                        TickerDisplay.Items.Remove("message")
                    End If
                    ' Add "lap", "driver" and "car" text items
                    If Not TickerDisplay.Items.Contains("lap") Then
                        ' The text passed here is overwritten on every refresh just below. There
                        ' the lap is formatted to three decimals, so 30.8 becomes 30.800.
                        TickerDisplay.Items.Add(New Ticker.TickerItem("Fastest Lap time:", "Calibri", FontStyle.Regular, Brushes.Yellow), "lap", Nothing, Nothing)
                    End If
                    If Not TickerDisplay.Items.Contains("driver") Then
                        TickerDisplay.Items.Add(New Ticker.TickerItem("Driver:", "Calibri", FontStyle.Regular, Brushes.Red), "driver", Nothing, Nothing)
                    End If
                    If Not TickerDisplay.Items.Contains("car") Then
                        TickerDisplay.Items.Add(New Ticker.TickerItem("Car:", "Calibri", FontStyle.Regular, Brushes.DeepSkyBlue), "car", Nothing, Nothing)
                    End If
                    ' Update text values
                    TickerDisplay.Items("lap").Text = String.Format("Fastest Lap: {0:f3}", _FastestTime)
                    TickerDisplay.Items("driver").Text = "Fastest Driver: " & _FastestDriver
                    TickerDisplay.Items("car").Text = "Fastest Car: " & _FastestCar

                    TickerDisplay.Spacing = 100
                Else
                    ' Remove any text items
                    If TickerDisplay.Items.Contains("lap") Then
                        TickerDisplay.Items.Remove("lap")
                    End If
                    If TickerDisplay.Items.Contains("driver") Then
                        TickerDisplay.Items.Remove("driver")
                    End If
                    If TickerDisplay.Items.Contains("car") Then
                        TickerDisplay.Items.Remove("car")
                    End If
                    ' Add "No laps recorded" item
                    If Not TickerDisplay.Items.Contains("message") Then
                        TickerDisplay.Items.Add(New Ticker.TickerItem("No laps recorded", "Calibri", FontStyle.Regular, Brushes.Yellow), "message", Nothing, Nothing)
                    End If
                    ' Spacing is wider with the single message (300) than with the three
                    ' fastest-lap items (100).
                    TickerDisplay.Spacing = 300
                End If
            Else
                TickerDisplay.Visible = False
            End If
        End If
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Declared Shadows, so only calls made through a frmLeaderboard reference reach this version.
    ''' The dock state must be saved before DockState is set to Hidden, otherwise Show would restore
    ''' Hidden.
    ''' </summary>
    Public Shadows Sub Hide()
        ' Save the last state of the form before hiding it
        pLastDockState = Me.DockState
        ' Uncheck the Leaderboard Menu
        frmMain.LeaderboardToolStripMenuItem.Checked = False
        ' Set the DockState to Hidden
        Me.DockState = DockState.Hidden
        MyBase.Hide()
    End Sub

    ''' <summary>
    ''' Reopens the form in frmMain's DockPanel at the saved dock state, and re-checks the menu item
    ''' that Hide cleared.
    ''' </summary>
    Public Overloads Sub Show()
        ' Try to restore the last dock state
        If pLastDockState = DockState.Unknown Then pLastDockState = DockState.Document
        ' Check the Leaderboard Menu
        frmMain.LeaderboardToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub
#End Region

#Region "Form Events"
    Private Sub frmLeaderboard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Panel sizes and the ticker geometry come from the client size, so they must be
        ' recomputed after every resize.
        UpdateDisplay()
    End Sub

    Private Sub frmLeaderboard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps the form instance and its panels alive so Show can bring it
        ' back. It also routes a user close through Hide, which unchecks the menu.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmLeaderboard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' fix flickering
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        ' Applies the double-buffering and user-paint flags set just above to the live window.
        Me.UpdateStyles()

        ' Hook Up Lights
        Lights.Dock = DockStyle.Fill
    End Sub
#End Region

End Class
