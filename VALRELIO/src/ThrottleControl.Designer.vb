<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThrottleControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThrottleControl))
        Me.ImageCollection1 = New GALDALOR.Instruments.Common.ImageCollection()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LedSwitch = New GALDALOR.Instruments.LED.LED()
        Me.LedConnected = New GALDALOR.Instruments.LED.LED()
        Me.LedLaneChange = New GALDALOR.Instruments.LED.LED()
        Me.LedBrake = New GALDALOR.Instruments.LED.LED()
        Me.ThrottleGauge = New GALDALOR.Instruments.AGauge.AGauge()
        Me.Caption1 = New GALDALOR.Instruments.Common.Caption()
        Me.AngularScale1 = New GALDALOR.Instruments.AGauge.AngularScale()
        Me.Annular1 = New GALDALOR.Instruments.Common.Annular()
        Me.Annular2 = New GALDALOR.Instruments.Common.Annular()
        Me.Needle2 = New GALDALOR.Instruments.AGauge.Needle()
        Me.Needle1 = New GALDALOR.Instruments.AGauge.Needle()
        Me.AngularTick1 = New GALDALOR.Instruments.Common.AngularTick()
        Me.AngularTick2 = New GALDALOR.Instruments.Common.AngularTick()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.IsBluetoothCheckBox = New System.Windows.Forms.CheckBox()
        Me.AddressTextBox = New System.Windows.Forms.TextBox()
        Me.RenameButton = New System.Windows.Forms.Button()
        Me.ThrottleTitle = New System.Windows.Forms.Label()
        Me.BuzzerButton = New System.Windows.Forms.Button()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.LedSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LedConnected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LedLaneChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LedBrake, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThrottleGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageCollection1
        '
        Me.ImageCollection1.DataStream = CType(resources.GetObject("ImageCollection1.DataStream"), GALDALOR.Instruments.Common.XMLDataType)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.IsBluetoothCheckBox, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.AddressTextBox, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.RenameButton, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ThrottleTitle, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(300, 300)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'Panel1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Controls.Add(Me.LedSwitch)
        Me.Panel1.Controls.Add(Me.LedConnected)
        Me.Panel1.Controls.Add(Me.LedLaneChange)
        Me.Panel1.Controls.Add(Me.LedBrake)
        Me.Panel1.Controls.Add(Me.ThrottleGauge)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(294, 224)
        Me.Panel1.TabIndex = 2
        '
        'LedSwitch
        '
        Me.LedSwitch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LedSwitch.Images = Me.ImageCollection1
        Me.LedSwitch.Location = New System.Drawing.Point(3, 199)
        Me.LedSwitch.Name = "LedSwitch"
        Me.LedSwitch.Size = New System.Drawing.Size(21, 11)
        Me.LedSwitch.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.LedSwitch.TabIndex = 3
        Me.LedSwitch.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.DeepSkyBlue, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Ellipse)
        Me.LedSwitch.LEDs.UpdateItem(0, "Style1")
        '
        'LedConnected
        '
        Me.LedConnected.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LedConnected.Images = Me.ImageCollection1
        Me.LedConnected.Location = New System.Drawing.Point(270, 199)
        Me.LedConnected.Name = "LedConnected"
        Me.LedConnected.Size = New System.Drawing.Size(21, 11)
        Me.LedConnected.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.LedConnected.TabIndex = 2
        Me.LedConnected.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Ellipse)
        Me.LedConnected.LEDs.UpdateItem(0, "Style1")
        '
        'LedLaneChange
        '
        Me.LedLaneChange.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LedLaneChange.Images = Me.ImageCollection1
        Me.LedLaneChange.Location = New System.Drawing.Point(129, 199)
        Me.LedLaneChange.Name = "LedLaneChange"
        Me.LedLaneChange.Size = New System.Drawing.Size(21, 11)
        Me.LedLaneChange.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.LedLaneChange.TabIndex = 0
        Me.LedLaneChange.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Yellow, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Ellipse)
        Me.LedLaneChange.LEDs.UpdateItem(0, "Style1")
        '
        'LedBrake
        '
        Me.LedBrake.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LedBrake.Images = Me.ImageCollection1
        Me.LedBrake.Location = New System.Drawing.Point(156, 199)
        Me.LedBrake.Name = "LedBrake"
        Me.LedBrake.Size = New System.Drawing.Size(21, 11)
        Me.LedBrake.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.LedBrake.TabIndex = 1
        Me.LedBrake.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Ellipse)
        Me.LedBrake.LEDs.UpdateItem(0, "Style1")
        '
        'ThrottleGauge
        '
        Me.ThrottleGauge.Captions.Add(Me.Caption1)
        Me.ThrottleGauge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleGauge.Images = Me.ImageCollection1
        Me.ThrottleGauge.Location = New System.Drawing.Point(0, 0)
        Me.ThrottleGauge.Name = "ThrottleGauge"
        Me.ThrottleGauge.Scales.Add(Me.AngularScale1)
        Me.ThrottleGauge.Size = New System.Drawing.Size(294, 224)
        Me.ThrottleGauge.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None
        Me.ThrottleGauge.TabIndex = 4
        '
        'Caption1
        '
        Me.Caption1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Caption1.MultilineSpacing = 0.0!
        Me.Caption1.Position.X = 0.0!
        Me.Caption1.Position.Y = 0.3!
        '
        'AngularScale1
        '
        Me.AngularScale1.Annulars.Add(Me.Annular1)
        Me.AngularScale1.Annulars.Add(Me.Annular2)
        Me.AngularScale1.Needles.Add(Me.Needle2)
        Me.AngularScale1.Needles.Add(Me.Needle1)
        Me.AngularScale1.Position.X = 0.0!
        Me.AngularScale1.Position.Y = 0.0!
        Me.AngularScale1.Ticks.Add(Me.AngularTick1)
        Me.AngularScale1.Ticks.Add(Me.AngularTick2)
        '
        'Annular1
        '
        Me.Annular1.BackColor = System.Drawing.Color.DarkOrange
        Me.Annular1.InnerRadius = 1.05!
        Me.Annular1.OuterRadius = 1.2!
        Me.Annular1.StartValue = 7.0R
        Me.Annular1.StopValue = 8.5R
        '
        'Annular2
        '
        Me.Annular2.BackColor = System.Drawing.Color.Red
        Me.Annular2.InnerRadius = 1.05!
        Me.Annular2.OuterRadius = 1.2!
        Me.Annular2.StartValue = 8.5R
        '
        'Needle2
        '
        Me.Needle2.BackColor = System.Drawing.Color.Red
        Me.Needle2.LargeStep = 1.0R
        Me.Needle2.SnapIncrement = 1.0R
        Me.Needle2.Style = GALDALOR.Instruments.Common.NeedleStyle.Wedge
        Me.Needle2.Length = 0.7!
        '
        'Needle1
        '
        Me.Needle1.LargeStep = 1.0R
        Me.Needle1.SnapIncrement = 1.0R
        Me.Needle1.Style = GALDALOR.Instruments.Common.NeedleStyle.Wedge
        Me.Needle1.Length = 1.0!
        '
        'AngularTick1
        '
        Me.AngularTick1.Delta = 1.0!
        Me.AngularTick1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AngularTick1.LabelColor = System.Drawing.Color.Black
        Me.AngularTick1.InnerRadius = 1.05!
        Me.AngularTick1.OuterRadius = 1.2!
        Me.AngularTick1.Width = 0.1!
        Me.AngularTick1.LabelRadius = 0.9!
        '
        'AngularTick2
        '
        Me.AngularTick2.Delta = 0.2!
        Me.AngularTick2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick2.LabelColor = System.Drawing.Color.Black
        Me.AngularTick2.LabelVisible = False
        Me.AngularTick2.InnerRadius = 1.1!
        Me.AngularTick2.OuterRadius = 1.2!
        Me.AngularTick2.Width = 0.1!
        Me.AngularTick2.LabelRadius = 1.0!
        '
        'ResetButton
        '
        Me.ResetButton.BackColor = System.Drawing.SystemColors.Control
        Me.ResetButton.BackgroundImage = My.Resources.Resources.MeasureIcon
        Me.ResetButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ResetButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResetButton.Location = New System.Drawing.Point(3, 3)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(31, 28)
        Me.ResetButton.TabIndex = 6
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'IsBluetoothCheckBox
        '
        Me.IsBluetoothCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IsBluetoothCheckBox.AutoSize = True
        Me.IsBluetoothCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsBluetoothCheckBox.Location = New System.Drawing.Point(3, 236)
        Me.IsBluetoothCheckBox.Name = "IsBluetoothCheckBox"
        Me.IsBluetoothCheckBox.Size = New System.Drawing.Size(74, 17)
        Me.IsBluetoothCheckBox.TabIndex = 3
        Me.IsBluetoothCheckBox.Text = "Bluetooth"
        Me.IsBluetoothCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.IsBluetoothCheckBox.UseVisualStyleBackColor = True
        '
        'AddressTextBox
        '
        Me.AddressTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddressTextBox.Location = New System.Drawing.Point(83, 235)
        Me.AddressTextBox.Name = "AddressTextBox"
        Me.AddressTextBox.ReadOnly = True
        Me.AddressTextBox.Size = New System.Drawing.Size(182, 20)
        Me.AddressTextBox.TabIndex = 4
        '
        'RenameButton
        '
        Me.RenameButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RenameButton.Location = New System.Drawing.Point(271, 233)
        Me.RenameButton.Name = "RenameButton"
        Me.RenameButton.Size = New System.Drawing.Size(26, 24)
        Me.RenameButton.TabIndex = 7
        Me.RenameButton.Text = "..."
        Me.RenameButton.UseVisualStyleBackColor = True
        '
        'ThrottleTitle
        '
        Me.ThrottleTitle.AutoSize = True
        Me.ThrottleTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ThrottleTitle.Location = New System.Drawing.Point(83, 260)
        Me.ThrottleTitle.Name = "ThrottleTitle"
        Me.ThrottleTitle.Size = New System.Drawing.Size(182, 40)
        Me.ThrottleTitle.TabIndex = 5
        Me.ThrottleTitle.Text = "Label1"
        Me.ThrottleTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BuzzerButton
        '
        Me.BuzzerButton.BackgroundImage = My.Resources.Resources.AlertIcon
        Me.BuzzerButton.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BuzzerButton.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BuzzerButton.Location = New System.Drawing.Point(40, 3)
        Me.BuzzerButton.Name = "BuzzerButton"
        Me.BuzzerButton.Size = New System.Drawing.Size(31, 28)
        Me.BuzzerButton.TabIndex = 8
        Me.BuzzerButton.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.BuzzerButton, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.ResetButton, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 263)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(74, 34)
        Me.TableLayoutPanel2.TabIndex = 8
        '
        'ThrottleControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ThrottleControl"
        Me.Size = New System.Drawing.Size(300, 300)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.LedSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LedConnected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LedLaneChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LedBrake, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThrottleGauge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageCollection1 As GALDALOR.Instruments.Common.ImageCollection
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents ThrottleTitle As System.Windows.Forms.Label
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LedSwitch As GALDALOR.Instruments.LED.LED
    Friend WithEvents LedConnected As GALDALOR.Instruments.LED.LED
    Friend WithEvents LedLaneChange As GALDALOR.Instruments.LED.LED
    Friend WithEvents LedBrake As GALDALOR.Instruments.LED.LED
    Friend WithEvents IsBluetoothCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RenameButton As System.Windows.Forms.Button
    Friend WithEvents ThrottleGauge As GALDALOR.Instruments.AGauge.AGauge
    Friend WithEvents AngularScale1 As GALDALOR.Instruments.AGauge.AngularScale
    Friend WithEvents Annular1 As GALDALOR.Instruments.Common.Annular
    Friend WithEvents Annular2 As GALDALOR.Instruments.Common.Annular
    Friend WithEvents Needle1 As GALDALOR.Instruments.AGauge.Needle
    Friend WithEvents Needle2 As GALDALOR.Instruments.AGauge.Needle
    Friend WithEvents AngularTick1 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents AngularTick2 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents Caption1 As GALDALOR.Instruments.Common.Caption
    Friend WithEvents BuzzerButton As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel

End Class
