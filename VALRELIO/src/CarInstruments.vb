''' <summary>
''' Lays out and colours a row of race-dashboard instruments in one user control: an image, lap and
''' best-time displays, a fuel gauge with pit, KERS and penalty indicators and a pit counter, a
''' time-difference display that shares its space with a pit-lane timer, and a lap counter. The
''' resize handler works out one instrument width and height from the control size and places each
''' child from those two values, so all children scale together. BackColor and ForeColor pass a
''' colour on to the children. Pitlane swaps the difference display for the pit-lane timer and
''' drives the pit LED, whose value is the only record of that state.
''' </summary>
Public Class CarInstruments

    ''' <summary>
    ''' The width is split into 6.15 instrument widths, four equal gaps and a 5-pixel margin on each
    ''' side. Example: a 625x110 control gives base_h 100, ins_w 615/6.15 = 100, ins_h 50 and a gap
    ''' of 0.
    ''' </summary>
    Private Sub CarInstruments_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim ins_w As Integer
        Dim ins_h As Integer
        Dim ins_gap As Integer
        Dim base_h As Integer
        Dim txt_h As Integer
        Dim txt_f As System.Drawing.Font

        base_h = Me.Height - 10
        ins_w = (Me.Width - 10) / 6.15

        ' Capping the width at twice the usable height keeps ins_h, which is half the width,
        ' within the control. Example: a 1240x60 control gives base_h 50 and ins_w 200, capped to
        ' 100, so ins_h is 50. The unused width goes into the gaps: (1240 - 615 - 10)/4 = 153.75,
        ' stored as 154.
        If ins_w > base_h * 2 Then ins_w = base_h * 2

        ins_h = ins_w / 2
        ' These divisions give Double values that are rounded when stored in Integer variables, so
        ' positions can be off by a pixel.
        ins_gap = (Me.Width - (6.15 * ins_w) - 10) / 4

        'Tamaño del texto en caption labels
        txt_h = ins_h / 3
        ' A Font cannot be created with a size of zero, and ins_h/3 rounds to zero on a very small
        ' control.
        If txt_h > 0 Then
            txt_f = New System.Drawing.Font(Label.Font.Name, txt_h, FontStyle.Bold, GraphicsUnit.Pixel)
            Label.Font = txt_f
        End If

        Label.Left = 5
        ' The label is centred within the instrument height, without the 5-pixel top offset the
        ' other children use.
        Label.Top = (ins_h - Label.Height) / 2

        '*******************************************************************
        '
        Picture.Left = 5
        Picture.Top = 5
        Picture.Width = ins_w
        Picture.Height = ins_h
        '
        '*******************************************************************
        '
        LapTime.Top = 5
        LapTime.Left = ins_w + 5 + ins_gap
        LapTime.Height = ins_h * 0.6
        LapTime.Width = ins_w * 0.6 * 1.5

        ' Segment thickness and spacing follow the instrument height, so the digits scale with the
        ' control. BestTime is 0.4 of the height against LapTime's 0.6, and its segments are half
        ' as thick.
        LapTime.SegmentWidth = ins_h / 30
        LapTime.Spacing = LapTime.SegmentWidth
        '
        BestTime.Top = LapTime.Bottom + 5
        BestTime.Left = LapTime.Right - (ins_w * 0.4 * 1.5)
        BestTime.Height = ins_h * 0.4
        BestTime.Width = ins_w * 0.4 * 1.5

        BestTime.SegmentWidth = ins_h / 60
        BestTime.Spacing = BestTime.SegmentWidth

        '*******************************************************************
        '
        FuelGauge.Top = 5
        FuelGauge.Left = (2 * ins_w) + 5 + (ins_gap * 2)
        FuelGauge.Height = ins_h
        FuelGauge.Width = ins_w

        ' The pit LED sits in the fuel gauge's top-left corner with the KERS column below it. The
        ' pit counter sits in the top-right corner with the penalty LEDs below it. These lines
        ' read the bounds of siblings placed earlier, so their order matters.
        PitLed.Top = FuelGauge.Top
        PitLed.Left = FuelGauge.Left
        PitLed.Width = ins_w / 8
        PitLed.Height = PitLed.Width

        KERSLeds.Top = PitLed.Bottom + 5
        KERSLeds.Left = FuelGauge.Left + CInt(ins_w / 32)
        KERSLeds.Width = ins_w / 16
        KERSLeds.Height = FuelGauge.Height - PitLed.Height - 5

        PitCounter.Top = FuelGauge.Top
        PitCounter.Width = ins_w / 6
        PitCounter.Left = FuelGauge.Right - PitCounter.Width
        PitCounter.Height = ins_h / 3

        '*******************************************************************
        '
        DiffTime.Top = 5
        ' The extra 0.15 width leaves a wider space before DiffTime. DiffTime spans two widths, so
        ' LapCount starts at 5.15 and the row ends at 6.15 widths, the same divisor used above.
        DiffTime.Left = (3.15 * ins_w) + 5 + (ins_gap * 3)
        DiffTime.Height = ins_h
        DiffTime.Width = ins_w * 2

        DiffTime.SegmentWidth = ins_h / 15
        DiffTime.Spacing = DiffTime.SegmentWidth
        '
        '*******************************************************************
        '
        PitLaneTimer.Top = 5
        ' Left works out to DiffTime.Left, so the pit-lane timer covers the difference display
        ' exactly. Its segment settings are copied from DiffTime, which must be sized first, so
        ' the two look the same when Pitlane swaps them.
        PitLaneTimer.Left = DiffTime.Right - (ins_w * 2)
        PitLaneTimer.Height = ins_h
        PitLaneTimer.Width = ins_w * 2

        PitLaneTimer.MoveTimeDisplay.SegmentWidth = DiffTime.SegmentWidth
        PitLaneTimer.MoveTimeDisplay.Spacing = DiffTime.Spacing
        PitLaneTimer.StaticTimeDisplay.SegmentWidth = DiffTime.SegmentWidth
        PitLaneTimer.StaticTimeDisplay.Spacing = DiffTime.Spacing

        LapCount.Top = 5
        LapCount.Left = (5.15 * ins_w) + 5 + (ins_gap * 4)
        LapCount.Height = ins_h
        LapCount.Width = ins_w

        LapCount.SegmentWidth = ins_h / 15
        LapCount.Spacing = LapCount.SegmentWidth
        '
        '*******************************************************************
        '
        PenaltyLeds.Top = PitCounter.Bottom + 5
        PenaltyLeds.Height = FuelGauge.Bottom - PenaltyLeds.Top
        PenaltyLeds.Width = ins_w / 10
        PenaltyLeds.Left = PitCounter.Right - PenaltyLeds.Width
    End Sub


    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)

            ' Only Black and White restyle the children; any other colour changes only the
            ' control's own background. Colour equality also checks whether a colour is a named
            ' one, so Color.FromArgb(0, 0, 0) matches neither case.
            Select Case value
                Case Color.Black
                    LapTime.BackColor = value
                    BestTime.BackColor = value
                    DiffTime.BackColor = value
                    LapCount.BackColor = value
                    PitCounter.BackColor = value
                    PenaltyLeds.BackColor = value

                    PitLaneTimer.MoveTimeDisplay.BackColor = value
                    PitLaneTimer.StaticTimeDisplay.BackColor = value

                    ' Unlit segments and LEDs get a shade just off the background, so they stay
                    ' faintly visible.
                    LapTime.OffColor = Color.FromArgb(30, 30, 30)
                    BestTime.OffColor = Color.FromArgb(30, 30, 30)
                    DiffTime.OffColor = Color.FromArgb(30, 30, 30)

                    PitLaneTimer.MoveTimeDisplay.OffColor = Color.FromArgb(30, 30, 30)
                    PitLaneTimer.StaticTimeDisplay.OffColor = Color.FromArgb(30, 30, 30)

                    LapCount.OffColor = Color.FromArgb(30, 30, 30)
                    PitCounter.OffColor = Color.FromArgb(30, 30, 30)
                    PitLed.Styles.Item(0).OffColor = Color.FromArgb(30, 30, 30)
                    KERSLeds.Styles.Item(0).OffColor = Color.FromArgb(30, 30, 30)
                    PenaltyLeds.Styles.Item(0).OffColor = Color.FromArgb(30, 30, 30)
                    PenaltyLeds.Styles.Item(1).OffColor = Color.FromArgb(30, 30, 30)
                    PenaltyLeds.Styles.Item(2).OffColor = Color.FromArgb(30, 30, 30)
                Case Color.White
                    LapTime.BackColor = value
                    BestTime.BackColor = value
                    DiffTime.BackColor = value

                    PitLaneTimer.MoveTimeDisplay.BackColor = value
                    PitLaneTimer.StaticTimeDisplay.BackColor = value

                    LapCount.BackColor = value
                    PitCounter.BackColor = value
                    PenaltyLeds.BackColor = value

                    LapTime.OffColor = Color.FromArgb(240, 240, 240)
                    BestTime.OffColor = Color.FromArgb(240, 240, 240)
                    DiffTime.OffColor = Color.FromArgb(240, 240, 240)

                    PitLaneTimer.MoveTimeDisplay.OffColor = Color.FromArgb(240, 240, 240)
                    PitLaneTimer.StaticTimeDisplay.OffColor = Color.FromArgb(240, 240, 240)

                    LapCount.OffColor = Color.FromArgb(240, 240, 240)
                    PitCounter.OffColor = Color.FromArgb(240, 240, 240)
                    PitLed.Styles.Item(0).OffColor = Color.FromArgb(240, 240, 240)
                    KERSLeds.Styles.Item(0).OffColor = Color.FromArgb(240, 240, 240)
                    PenaltyLeds.Styles.Item(0).OffColor = Color.FromArgb(240, 240, 240)
                    PenaltyLeds.Styles.Item(1).OffColor = Color.FromArgb(240, 240, 240)
                    PenaltyLeds.Styles.Item(2).OffColor = Color.FromArgb(240, 240, 240)

            End Select

            MyBase.BackColor = value
        End Set
    End Property

    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            ' The getter reads back from LapTime, the first display the setter updates.
            ' PitLaneTimer and PenaltyLeds are not changed by the setter.
            Return LapTime.OnColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            LapTime.OnColor = value
            BestTime.OnColor = value
            DiffTime.OnColor = value
            LapCount.OnColor = value
            Label.ForeColor = value
            PitCounter.ForeColor = value
            PitLed.Styles.Item(0).OnColor = value
            KERSLeds.Styles.Item(0).OnColor = value

        End Set
    End Property

    ''' <summary>
    ''' Scales status by ten and rounds to the nearest even integer on ties, so 0.47 becomes 5 and
    ''' 0.45 becomes 4.
    ''' </summary>
    Sub KERSStatus(ByVal status As Decimal)
        KERSLeds.Value = CInt(status * 10)

    End Sub

    Property Pitlane() As Boolean
        Get
            ' There is no backing field, so setting PitLed.Value from elsewhere changes what this
            ' property returns.
            Return PitLed.Value = 1
        End Get
        Set(value As Boolean)
            ' Switching on starts the pit-lane timer and shows it in place of DiffTime. Switching
            ' off stops it and shows DiffTime again.
            If value Then
                PitLaneTimer.StartTimer()
                PitLed.Value = 1
                DiffTime.Visible = False
                PitLaneTimer.Visible = True
            Else
                PitLaneTimer.StopTimer()
                PitLed.Value = 0
                DiffTime.Visible = True
                PitLaneTimer.Visible = False
            End If
        End Set
    End Property

End Class
