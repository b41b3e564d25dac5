<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CarInstruments
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CarInstruments))
        Me.FuelGauge = New GALDALOR.Instruments.AGauge.AGauge()
        Me.Caption = New GALDALOR.Instruments.Common.Caption()
        Me.ImageCollection1 = New GALDALOR.Instruments.Common.ImageCollection()
        Me.AngularScale = New GALDALOR.Instruments.AGauge.AngularScale()
        Me.AnnularRed = New GALDALOR.Instruments.Common.Annular()
        Me.AnnularGreen = New GALDALOR.Instruments.Common.Annular()
        Me.Needle = New GALDALOR.Instruments.AGauge.Needle()
        Me.TickText = New GALDALOR.Instruments.Common.AngularTick()
        Me.TickTick = New GALDALOR.Instruments.Common.AngularTick()
        Me.LapTime = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.BestTime = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.LapCount = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.DiffTime = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.Label = New System.Windows.Forms.Label()
        Me.PitCounter = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.Picture = New System.Windows.Forms.PictureBox()
        Me.PitLed = New GALDALOR.Instruments.LED.LED()
        Me.KERSLeds = New GALDALOR.Instruments.LED.LED()
        Me.PenaltyLeds = New GALDALOR.Instruments.LED.LED()
        Me.PitLaneTimer = New VALRELIO.PitLaneTimer()
        CType(Me.FuelGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PitLed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KERSLeds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PenaltyLeds, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FuelGauge
        '
        Me.FuelGauge.BackColor = System.Drawing.Color.Black
        Me.FuelGauge.Captions.Add(Me.Caption)
        Me.FuelGauge.Images = Me.ImageCollection1
        Me.FuelGauge.Location = New System.Drawing.Point(373, 13)
        Me.FuelGauge.Name = "FuelGauge"
        Me.FuelGauge.Scales.Add(Me.AngularScale)
        Me.FuelGauge.Size = New System.Drawing.Size(155, 96)
        Me.FuelGauge.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.FuelGauge.TabIndex = 0
        '
        'Caption
        '
        Me.Caption.Color = System.Drawing.Color.White
        Me.Caption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Caption.MultilineSpacing = 0.0!
        Me.Caption.Position.X = 0.0!
        Me.Caption.Position.Y = -0.3!
        Me.Caption.Text = "FUEL"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.DataStream = CType(resources.GetObject("ImageCollection1.DataStream"), GALDALOR.Instruments.Common.XMLDataType)
        '
        'AngularScale
        '
        Me.AngularScale.Annulars.Add(Me.AnnularRed)
        Me.AngularScale.Annulars.Add(Me.AnnularGreen)
        Me.AngularScale.MaxValue = 4.0R
        Me.AngularScale.Needles.Add(Me.Needle)
        Me.AngularScale.Position.X = 0.0!
        Me.AngularScale.Position.Y = -0.9!
        Me.AngularScale.StartAngle = 290.0!
        Me.AngularScale.StopAngle = 70.0!
        Me.AngularScale.Ticks.Add(Me.TickText)
        Me.AngularScale.Ticks.Add(Me.TickTick)
        '
        'AnnularRed
        '
        Me.AnnularRed.BackColor = System.Drawing.Color.Red
        Me.AnnularRed.InnerRadius = 1.6!
        Me.AnnularRed.OuterRadius = 1.8!
        Me.AnnularRed.StopValue = 1.0R
        '
        'AnnularGreen
        '
        Me.AnnularGreen.BackColor = System.Drawing.Color.Lime
        Me.AnnularGreen.InnerRadius = 1.7!
        Me.AnnularGreen.OuterRadius = 1.8!
        Me.AnnularGreen.StartValue = 1.0R
        Me.AnnularGreen.StopValue = 4.0R
        '
        'Needle
        '
        Me.Needle.BackColor = System.Drawing.Color.White
        Me.Needle.LargeStep = 1.0R
        Me.Needle.SnapIncrement = 1.0R
        Me.Needle.Style = GALDALOR.Instruments.Common.NeedleStyle.Rectangle
        Me.Needle.Width = 0.15!
        Me.Needle.Length = 1.5!
        '
        'TickText
        '
        Me.TickText.BackColor = System.Drawing.Color.White
        Me.TickText.Delta = 1.0!
        Me.TickText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TickText.LabelColor = System.Drawing.Color.White
        Me.TickText.LabelType = GALDALOR.Instruments.Common.LabelType.DiscreteText
        Me.TickText.TextLabel = "E,1/4,1/2,3/4,F"
        Me.TickText.InnerRadius = 1.6!
        Me.TickText.OuterRadius = 1.8!
        Me.TickText.Width = 0.1!
        Me.TickText.StopValue = 4.0R
        Me.TickText.LabelRadius = 1.4!
        '
        'TickTick
        '
        Me.TickTick.BackColor = System.Drawing.Color.White
        Me.TickTick.Delta = 0.5!
        Me.TickTick.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TickTick.LabelColor = System.Drawing.Color.Black
        Me.TickTick.InnerRadius = 1.7!
        Me.TickTick.OuterRadius = 1.8!
        Me.TickTick.Width = 0.1!
        Me.TickTick.StopValue = 4.0R
        Me.TickTick.LabelRadius = 1.0!
        '
        'LapTime
        '
        Me.LapTime.BackColor = System.Drawing.Color.Black
        Me.LapTime.BackPicture = Nothing
        Me.LapTime.Decimals = 3
        Me.LapTime.Digits = 5
        Me.LapTime.FixedDecimal = True
        Me.LapTime.Location = New System.Drawing.Point(181, 13)
        Me.LapTime.Name = "LapTime"
        Me.LapTime.OffColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LapTime.OnColor = System.Drawing.Color.Lime
        Me.LapTime.Size = New System.Drawing.Size(174, 58)
        Me.LapTime.Text = "NumericLed2"
        '
        'BestTime
        '
        Me.BestTime.BackColor = System.Drawing.Color.Black
        Me.BestTime.BackPicture = Nothing
        Me.BestTime.Decimals = 3
        Me.BestTime.Digits = 5
        Me.BestTime.FixedDecimal = True
        Me.BestTime.Location = New System.Drawing.Point(262, 77)
        Me.BestTime.Name = "BestTime"
        Me.BestTime.OffColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.BestTime.OnColor = System.Drawing.Color.Lime
        Me.BestTime.Size = New System.Drawing.Size(93, 32)
        Me.BestTime.Text = "NumericLed1"
        '
        'LapCount
        '
        Me.LapCount.BackColor = System.Drawing.Color.Black
        Me.LapCount.BackPicture = Nothing
        Me.LapCount.Decimals = 0
        Me.LapCount.Digits = 3
        Me.LapCount.FixedDecimal = True
        Me.LapCount.Location = New System.Drawing.Point(777, 13)
        Me.LapCount.Name = "LapCount"
        Me.LapCount.OffColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LapCount.OnColor = System.Drawing.Color.Lime
        Me.LapCount.Size = New System.Drawing.Size(115, 96)
        Me.LapCount.Text = "NumericLed1"
        '
        'DiffTime
        '
        Me.DiffTime.BackColor = System.Drawing.Color.Black
        Me.DiffTime.BackPicture = Nothing
        Me.DiffTime.Decimals = 3
        Me.DiffTime.FixedDecimal = True
        Me.DiffTime.Location = New System.Drawing.Point(572, 13)
        Me.DiffTime.Name = "DiffTime"
        Me.DiffTime.OffColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DiffTime.OnColor = System.Drawing.Color.Lime
        Me.DiffTime.Size = New System.Drawing.Size(199, 48)
        Me.DiffTime.Text = "NumericLed2"
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.ForeColor = System.Drawing.Color.White
        Me.Label.Location = New System.Drawing.Point(22, 27)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(33, 13)
        Me.Label.TabIndex = 6
        Me.Label.Text = "Label"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PitCounter
        '
        Me.PitCounter.BackColor = System.Drawing.Color.Black
        Me.PitCounter.BackPicture = Nothing
        Me.PitCounter.Digits = 2
        Me.PitCounter.Location = New System.Drawing.Point(492, 13)
        Me.PitCounter.Name = "PitCounter"
        Me.PitCounter.OffColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PitCounter.OnColor = System.Drawing.Color.Lime
        Me.PitCounter.SegmentWidth = 1
        Me.PitCounter.Size = New System.Drawing.Size(36, 27)
        Me.PitCounter.Text = "NumericLed1"
        '
        'Picture
        '
        Me.Picture.Location = New System.Drawing.Point(25, 59)
        Me.Picture.Name = "Picture"
        Me.Picture.Size = New System.Drawing.Size(100, 50)
        Me.Picture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Picture.TabIndex = 14
        Me.Picture.TabStop = False
        '
        'PitLed
        '
        Me.PitLed.BackColor = System.Drawing.Color.Black
        Me.PitLed.Images = Me.ImageCollection1
        Me.PitLed.Location = New System.Drawing.Point(369, 11)
        Me.PitLed.Name = "PitLed"
        Me.PitLed.Size = New System.Drawing.Size(16, 16)
        Me.PitLed.TabIndex = 20
        Me.PitLed.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.LEDReduced)
        Me.PitLed.LEDs.UpdateItem(0, "Style1")
        '
        'KERSLeds
        '
        Me.KERSLeds.BackColor = System.Drawing.Color.Black
        Me.KERSLeds.Images = Me.ImageCollection1
        Me.KERSLeds.Location = New System.Drawing.Point(369, 40)
        Me.KERSLeds.Name = "KERSLeds"
        Me.KERSLeds.NumLeds = 10
        Me.KERSLeds.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.KERSLeds.Size = New System.Drawing.Size(12, 69)
        Me.KERSLeds.TabIndex = 38
        Me.KERSLeds.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Round)
        Me.KERSLeds.LEDs.UpdateItem(0, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(1, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(2, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(3, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(4, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(5, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(6, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(7, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(8, "Style1")
        Me.KERSLeds.LEDs.UpdateItem(9, "Style1")
        '
        'PenaltyLeds
        '
        Me.PenaltyLeds.BackColor = System.Drawing.Color.Black
        Me.PenaltyLeds.Images = Me.ImageCollection1
        Me.PenaltyLeds.Location = New System.Drawing.Point(508, 51)
        Me.PenaltyLeds.Name = "PenaltyLeds"
        Me.PenaltyLeds.NumLeds = 3
        Me.PenaltyLeds.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.PenaltyLeds.Size = New System.Drawing.Size(20, 58)
        Me.PenaltyLeds.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.PenaltyLeds.TabIndex = 44
        Me.PenaltyLeds.Value = 3
        Me.PenaltyLeds.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Yellow, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Rhomb)
        Me.PenaltyLeds.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Orange, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Rhomb)
        Me.PenaltyLeds.Styles.Create("Style3", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Rhomb)
        Me.PenaltyLeds.LEDs.UpdateItem(0, "Style1")
        Me.PenaltyLeds.LEDs.UpdateItem(1, "Style2")
        Me.PenaltyLeds.LEDs.UpdateItem(2, "Style3")
        '
        'PitLaneTimer
        '
        Me.PitLaneTimer.Location = New System.Drawing.Point(572, 67)
        Me.PitLaneTimer.Name = "PitLaneTimer"
        Me.PitLaneTimer.Size = New System.Drawing.Size(199, 42)
        Me.PitLaneTimer.TabIndex = 50
        '
        'CarInstruments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.PitLaneTimer)
        Me.Controls.Add(Me.PenaltyLeds)
        Me.Controls.Add(Me.KERSLeds)
        Me.Controls.Add(Me.PitLed)
        Me.Controls.Add(Me.Picture)
        Me.Controls.Add(Me.LapCount)
        Me.Controls.Add(Me.DiffTime)
        Me.Controls.Add(Me.PitCounter)
        Me.Controls.Add(Me.LapTime)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.BestTime)
        Me.Controls.Add(Me.FuelGauge)
        Me.Name = "CarInstruments"
        Me.Size = New System.Drawing.Size(900, 131)
        CType(Me.FuelGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PitLed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KERSLeds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PenaltyLeds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FuelGauge As GALDALOR.Instruments.AGauge.AGauge
    Friend WithEvents ImageCollection1 As GALDALOR.Instruments.Common.ImageCollection
    Friend WithEvents AngularScale As GALDALOR.Instruments.AGauge.AngularScale
    Friend WithEvents Needle As GALDALOR.Instruments.AGauge.Needle
    Friend WithEvents TickText As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents AnnularRed As GALDALOR.Instruments.Common.Annular
    Friend WithEvents AnnularGreen As GALDALOR.Instruments.Common.Annular
    Friend WithEvents TickTick As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents Caption As GALDALOR.Instruments.Common.Caption
    Friend WithEvents LapCount As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents LapTime As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents BestTime As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents DiffTime As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents PitCounter As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents Picture As System.Windows.Forms.PictureBox
    Friend WithEvents PitLed As GALDALOR.Instruments.LED.LED
    Friend WithEvents KERSLeds As GALDALOR.Instruments.LED.LED
    Friend WithEvents PenaltyLeds As GALDALOR.Instruments.LED.LED
    Friend WithEvents PitLaneTimer As VALRELIO.PitLaneTimer
End Class
