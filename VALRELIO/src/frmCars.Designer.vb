Partial Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCars))
        Me.CarList = New System.Windows.Forms.ListBox
        Me.CarDescription = New System.Windows.Forms.TextBox
        Me.CarNotes = New System.Windows.Forms.TextBox
        Me.CarColourButton = New System.Windows.Forms.Button
        Me.CarFuelTankSize = New System.Windows.Forms.NumericUpDown
        Me.CarFuelBurnRate = New System.Windows.Forms.TrackBar
        Me.SplitContainerV = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.ThrottleGraph = New ZedGraph.ZedGraphControl
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel
        Me.NumericUpDownMax = New System.Windows.Forms.NumericUpDown
        Me.Label20 = New System.Windows.Forms.Label
        Me.KnobMax = New LBSoft.IndustrialCtrls.Knobs.LBKnob
        Me.Label17 = New System.Windows.Forms.Label
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel
        Me.NumericUpDownSlope = New System.Windows.Forms.NumericUpDown
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.KnobSlope = New LBSoft.IndustrialCtrls.Knobs.LBKnob
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CarPicture = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.CarFullTankSpeed = New System.Windows.Forms.NumericUpDown
        Me.CarSafetySpeed = New GALDALOR.Instruments.AGauge.AGauge
        Me.Caption1 = New GALDALOR.Instruments.Common.Caption
        Me.AngularScale1 = New GALDALOR.Instruments.AGauge.AngularScale
        Me.Annular1 = New GALDALOR.Instruments.Common.Annular
        Me.Annular2 = New GALDALOR.Instruments.Common.Annular
        Me.Needle1 = New GALDALOR.Instruments.AGauge.Needle
        Me.AngularTick1 = New GALDALOR.Instruments.Common.AngularTick
        Me.AngularTick2 = New GALDALOR.Instruments.Common.AngularTick
        Me.AngularTick3 = New GALDALOR.Instruments.Common.AngularTick
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButtonNonLinear = New System.Windows.Forms.RadioButton
        Me.RadioButtonLinear = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.KnobMid = New LBSoft.IndustrialCtrls.Knobs.LBKnob
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.NumericUpDownMid = New System.Windows.Forms.NumericUpDown
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel
        Me.RadioButtonStandard = New System.Windows.Forms.RadioButton
        Me.RadioButtonInCarPro = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel
        Me.CarLapSound = New System.Windows.Forms.TextBox
        Me.CarLapSoundReset = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.ColourDialog = New System.Windows.Forms.ColorDialog
        Me.ToolStripContainer = New System.Windows.Forms.ToolStripContainer
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.AddButton = New System.Windows.Forms.ToolStripButton
        Me.DuplicateButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton
        Me.CarSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.CarFuelTankSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarFuelBurnRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerV.Panel1.SuspendLayout()
        Me.SplitContainerV.Panel2.SuspendLayout()
        Me.SplitContainerV.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.NumericUpDownMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.NumericUpDownSlope, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarFullTankSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarSafetySpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.NumericUpDownMid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel6.SuspendLayout()
        Me.TableLayoutPanel7.SuspendLayout()
        Me.ToolStripContainer.ContentPanel.SuspendLayout()
        Me.ToolStripContainer.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        CType(Me.CarSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'CarList
        Me.CarList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CarList.FormattingEnabled = True
        Me.CarList.Location = New System.Drawing.Point(0, 0)
        Me.CarList.Name = "CarList"
        Me.CarList.Size = New System.Drawing.Size(100, 499)
        Me.CarList.TabIndex = 0
        'CarDescription
        Me.CarDescription.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarDescription.Location = New System.Drawing.Point(123, 239)
        Me.CarDescription.Name = "CarDescription"
        Me.CarDescription.Size = New System.Drawing.Size(235, 20)
        Me.CarDescription.TabIndex = 1
        'CarNotes
        Me.CarNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CarNotes.Location = New System.Drawing.Point(123, 265)
        Me.CarNotes.Multiline = True
        Me.CarNotes.Name = "CarNotes"
        Me.CarNotes.Size = New System.Drawing.Size(235, 55)
        Me.CarNotes.TabIndex = 2
        'CarColourButton
        Me.CarColourButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CarColourButton.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.CarColourButton.FlatAppearance.BorderSize = 3
        Me.CarColourButton.Location = New System.Drawing.Point(123, 203)
        Me.CarColourButton.Name = "CarColourButton"
        Me.CarColourButton.Size = New System.Drawing.Size(30, 30)
        Me.CarColourButton.TabIndex = 4
        Me.CarColourButton.UseVisualStyleBackColor = False
        'CarFuelTankSize
        Me.CarFuelTankSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarFuelTankSize.Location = New System.Drawing.Point(123, 376)
        Me.CarFuelTankSize.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.CarFuelTankSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CarFuelTankSize.Name = "CarFuelTankSize"
        Me.CarFuelTankSize.Size = New System.Drawing.Size(235, 20)
        Me.CarFuelTankSize.TabIndex = 5
        Me.CarFuelTankSize.Value = New Decimal(New Integer() {100, 0, 0, 0})
        'CarFuelBurnRate
        Me.TableLayoutPanel7.SetColumnSpan(Me.CarFuelBurnRate, 3)
        Me.CarFuelBurnRate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CarFuelBurnRate.LargeChange = 1
        Me.CarFuelBurnRate.Location = New System.Drawing.Point(3, 3)
        Me.CarFuelBurnRate.Name = "CarFuelBurnRate"
        Me.CarFuelBurnRate.Size = New System.Drawing.Size(235, 24)
        Me.CarFuelBurnRate.TabIndex = 6
        Me.CarFuelBurnRate.Value = 5
        'SplitContainerV
        Me.SplitContainerV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerV.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerV.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerV.Name = "SplitContainerV"
        'SplitContainerV.Panel1
        Me.SplitContainerV.Panel1.Controls.Add(Me.CarList)
        'SplitContainerV.Panel2
        Me.SplitContainerV.Panel2.AutoScroll = True
        Me.SplitContainerV.Panel2.Controls.Add(Me.TableLayoutPanel)
        Me.SplitContainerV.Size = New System.Drawing.Size(482, 499)
        Me.SplitContainerV.SplitterDistance = 100
        Me.SplitContainerV.TabIndex = 7
        'TableLayoutPanel
        Me.TableLayoutPanel.AutoSize = True
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Controls.Add(Me.ThrottleGraph, 1, 11)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel4, 1, 14)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel3, 1, 13)
        Me.TableLayoutPanel.Controls.Add(Me.Label14, 0, 10)
        Me.TableLayoutPanel.Controls.Add(Me.Label9, 0, 7)
        Me.TableLayoutPanel.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.CarFuelTankSize, 1, 5)
        Me.TableLayoutPanel.Controls.Add(Me.CarPicture, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.CarColourButton, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.CarDescription, 1, 2)
        Me.TableLayoutPanel.Controls.Add(Me.CarNotes, 1, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Label10, 0, 6)
        Me.TableLayoutPanel.Controls.Add(Me.CarFullTankSpeed, 1, 6)
        Me.TableLayoutPanel.Controls.Add(Me.CarSafetySpeed, 1, 7)
        Me.TableLayoutPanel.Controls.Add(Me.Label11, 0, 12)
        Me.TableLayoutPanel.Controls.Add(Me.Label12, 0, 13)
        Me.TableLayoutPanel.Controls.Add(Me.Label13, 0, 14)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel1, 1, 10)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel2, 1, 12)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel5, 1, 9)
        Me.TableLayoutPanel.Controls.Add(Me.Label21, 0, 9)
        Me.TableLayoutPanel.Controls.Add(Me.Label22, 0, 8)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel6, 1, 8)
        Me.TableLayoutPanel.Controls.Add(Me.Label23, 0, 11)
        Me.TableLayoutPanel.Controls.Add(Me.TableLayoutPanel7, 1, 4)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 15
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(361, 1055)
        Me.TableLayoutPanel.TabIndex = 0
        'ThrottleGraph
        Me.ThrottleGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleGraph.Location = New System.Drawing.Point(123, 668)
        Me.ThrottleGraph.Name = "ThrottleGraph"
        Me.ThrottleGraph.ScrollGrace = 0
        Me.ThrottleGraph.ScrollMaxX = 0
        Me.ThrottleGraph.ScrollMaxY = 0
        Me.ThrottleGraph.ScrollMaxY2 = 0
        Me.ThrottleGraph.ScrollMinX = 0
        Me.ThrottleGraph.ScrollMinY = 0
        Me.ThrottleGraph.ScrollMinY2 = 0
        Me.ThrottleGraph.Size = New System.Drawing.Size(235, 144)
        Me.ThrottleGraph.TabIndex = 34
        'TableLayoutPanel4
        Me.TableLayoutPanel4.ColumnCount = 3
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.NumericUpDownMax, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label20, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.KnobMax, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label17, 2, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(123, 978)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(235, 74)
        Me.TableLayoutPanel4.TabIndex = 28
        'NumericUpDownMax
        Me.NumericUpDownMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownMax.Location = New System.Drawing.Point(3, 17)
        Me.NumericUpDownMax.Maximum = New Decimal(New Integer() {63, 0, 0, 0})
        Me.NumericUpDownMax.Minimum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.NumericUpDownMax.Name = "NumericUpDownMax"
        Me.NumericUpDownMax.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDownMax.TabIndex = 23
        Me.NumericUpDownMax.Value = New Decimal(New Integer() {40, 0, 0, 0})
        'Label20
        Me.Label20.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(20, 54)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(27, 13)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "Low"
        'KnobMax
        Me.KnobMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.KnobMax.BackColor = System.Drawing.Color.Transparent
        Me.KnobMax.IndicatorColor = System.Drawing.Color.Aqua
        Me.KnobMax.IndicatorOffset = 10.0!
        Me.KnobMax.KnobColor = System.Drawing.Color.DimGray
        Me.KnobMax.Location = New System.Drawing.Point(84, 4)
        Me.KnobMax.MaxValue = 23.0!
        Me.KnobMax.MinValue = 0.0!
        Me.KnobMax.Name = "KnobMax"
        Me.KnobMax.Renderer = Nothing
        Me.TableLayoutPanel4.SetRowSpan(Me.KnobMax, 2)
        Me.KnobMax.ScaleColor = System.Drawing.Color.LightGray
        Me.KnobMax.Size = New System.Drawing.Size(66, 65)
        Me.KnobMax.StepValue = 1.0!
        Me.KnobMax.Style = LBSoft.IndustrialCtrls.Knobs.LBKnob.KnobStyle.Circular
        Me.KnobMax.TabIndex = 20
        Me.KnobMax.Value = 0.0!
        'Label17
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(188, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 21
        Me.Label17.Text = "High"
        'TableLayoutPanel3
        Me.TableLayoutPanel3.ColumnCount = 3
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.NumericUpDownSlope, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label19, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label18, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.KnobSlope, 1, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(123, 898)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(235, 74)
        Me.TableLayoutPanel3.TabIndex = 27
        'NumericUpDownSlope
        Me.NumericUpDownSlope.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownSlope.DecimalPlaces = 1
        Me.NumericUpDownSlope.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDownSlope.Location = New System.Drawing.Point(3, 17)
        Me.NumericUpDownSlope.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDownSlope.Name = "NumericUpDownSlope"
        Me.NumericUpDownSlope.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDownSlope.TabIndex = 22
        'Label19
        Me.Label19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(20, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(27, 13)
        Me.Label19.TabIndex = 21
        Me.Label19.Text = "Low"
        'Label18
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(188, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "High"
        'KnobSlope
        Me.KnobSlope.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.KnobSlope.BackColor = System.Drawing.Color.Transparent
        Me.KnobSlope.IndicatorColor = System.Drawing.Color.Lime
        Me.KnobSlope.IndicatorOffset = 10.0!
        Me.KnobSlope.KnobColor = System.Drawing.Color.DimGray
        Me.KnobSlope.Location = New System.Drawing.Point(88, 8)
        Me.KnobSlope.MaxValue = 5.0!
        Me.KnobSlope.MinValue = 0.0!
        Me.KnobSlope.Name = "KnobSlope"
        Me.KnobSlope.Renderer = Nothing
        Me.TableLayoutPanel3.SetRowSpan(Me.KnobSlope, 2)
        Me.KnobSlope.ScaleColor = System.Drawing.Color.LightGray
        Me.KnobSlope.Size = New System.Drawing.Size(59, 58)
        Me.KnobSlope.StepValue = 0.5!
        Me.KnobSlope.Style = LBSoft.IndustrialCtrls.Knobs.LBKnob.KnobStyle.Circular
        Me.KnobSlope.TabIndex = 19
        Me.KnobSlope.Value = 0.0!
        'Label14
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 643)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "Throttle map"
        'Label9
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 487)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 26)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Speed Limit" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "pit lane and track calls"
        'Label6
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 379)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Fuel Tank Size"
        'Label5
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 341)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Fuel Burn Rate"
        'Label4
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 286)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Description"
        'Label3
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 242)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Name"
        'Label2
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 211)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Colour"
        'CarPicture
        Me.CarPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CarPicture.Location = New System.Drawing.Point(123, 3)
        Me.CarPicture.Name = "CarPicture"
        Me.CarPicture.Size = New System.Drawing.Size(235, 194)
        Me.CarPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.CarPicture.TabIndex = 3
        Me.CarPicture.TabStop = False
        'Label1
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Picture"
        'Label10
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 405)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Full Tank Speed%"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'CarFullTankSpeed
        Me.CarFullTankSpeed.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarFullTankSpeed.Location = New System.Drawing.Point(123, 402)
        Me.CarFullTankSpeed.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.CarFullTankSpeed.Name = "CarFullTankSpeed"
        Me.CarFullTankSpeed.Size = New System.Drawing.Size(235, 20)
        Me.CarFullTankSpeed.TabIndex = 17
        Me.CarFullTankSpeed.Value = New Decimal(New Integer() {50, 0, 0, 0})
        'CarSafetySpeed
        Me.CarSafetySpeed.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CarSafetySpeed.Captions.Add(Me.Caption1)
        Me.CarSafetySpeed.Location = New System.Drawing.Point(150, 470)
        Me.CarSafetySpeed.Name = "CarSafetySpeed"
        Me.CarSafetySpeed.Scales.Add(Me.AngularScale1)
        Me.CarSafetySpeed.Size = New System.Drawing.Size(181, 59)
        Me.CarSafetySpeed.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.CarSafetySpeed.TabIndex = 14
        'Caption1
        Me.Caption1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Caption1.MultilineSpacing = 0.0!
        Me.Caption1.Position.X = 0.0!
        Me.Caption1.Position.Y = 0.0!
        Me.Caption1.Text = "RPM"
        'AngularScale1
        Me.AngularScale1.Annulars.Add(Me.Annular1)
        Me.AngularScale1.Annulars.Add(Me.Annular2)
        Me.AngularScale1.MaxValue = 100
        Me.AngularScale1.Needles.Add(Me.Needle1)
        Me.AngularScale1.Position.X = 0.0!
        Me.AngularScale1.Position.Y = -0.6!
        Me.AngularScale1.StartAngle = 260.0!
        Me.AngularScale1.StopAngle = 100.0!
        Me.AngularScale1.Ticks.Add(Me.AngularTick1)
        Me.AngularScale1.Ticks.Add(Me.AngularTick2)
        Me.AngularScale1.Ticks.Add(Me.AngularTick3)
        'Annular1
        Me.Annular1.BackColor = System.Drawing.Color.DarkGray
        Me.Annular1.InnerRadius = 1.4!
        Me.Annular1.OuterRadius = 1.5!
        Me.Annular1.StopValue = 100
        'Annular2
        Me.Annular2.BackColor = System.Drawing.Color.Red
        Me.Annular2.InnerRadius = 1.3!
        Me.Annular2.OuterRadius = 1.5!
        Me.Annular2.StartValue = 70
        Me.Annular2.StopValue = 100
        'Needle1
        Me.Needle1.LargeStep = 1
        Me.Needle1.MouseControl = True
        Me.Needle1.SnapIncrement = 1
        Me.Needle1.Length = 1.4!
        'AngularTick1
        Me.AngularTick1.Delta = 1
        Me.AngularTick1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick1.LabelColor = System.Drawing.Color.Black
        Me.AngularTick1.LabelVisible = False
        Me.AngularTick1.InnerRadius = 1.4!
        Me.AngularTick1.OuterRadius = 1.5!
        Me.AngularTick1.Width = 0.04!
        Me.AngularTick1.StopValue = 100
        Me.AngularTick1.LabelRadius = 1.0!
        'AngularTick2
        Me.AngularTick2.Delta = 10
        Me.AngularTick2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick2.LabelColor = System.Drawing.Color.Black
        Me.AngularTick2.InnerRadius = 1.25!
        Me.AngularTick2.OuterRadius = 1.5!
        Me.AngularTick2.Width = 0.08!
        Me.AngularTick2.StopValue = 100
        Me.AngularTick2.LabelRadius = 1.7!
        'AngularTick3
        Me.AngularTick3.Delta = 10
        Me.AngularTick3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick3.LabelColor = System.Drawing.Color.Black
        Me.AngularTick3.LabelVisible = False
        Me.AngularTick3.InnerRadius = 1.35!
        Me.AngularTick3.OuterRadius = 1.5!
        Me.AngularTick3.Width = 0.06!
        Me.AngularTick3.StartValue = 5
        Me.AngularTick3.StopValue = 95
        Me.AngularTick3.LabelRadius = 1.0!
        'Label11
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 848)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Throttle middle power"
        'Label12
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 922)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 26)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Throttle middle sensitivity"
        'Label13
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 1002)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 26)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "Throttle maximum power"
        'TableLayoutPanel1
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButtonNonLinear, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.RadioButtonLinear, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(123, 638)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(235, 24)
        Me.TableLayoutPanel1.TabIndex = 25
        'RadioButtonNonLinear
        Me.RadioButtonNonLinear.AutoSize = True
        Me.RadioButtonNonLinear.Location = New System.Drawing.Point(83, 3)
        Me.RadioButtonNonLinear.Name = "RadioButtonNonLinear"
        Me.RadioButtonNonLinear.Size = New System.Drawing.Size(77, 17)
        Me.RadioButtonNonLinear.TabIndex = 1
        Me.RadioButtonNonLinear.TabStop = True
        Me.RadioButtonNonLinear.Text = "Non Linear"
        Me.RadioButtonNonLinear.UseVisualStyleBackColor = True
        'RadioButtonLinear
        Me.RadioButtonLinear.AutoSize = True
        Me.RadioButtonLinear.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonLinear.Name = "RadioButtonLinear"
        Me.RadioButtonLinear.Size = New System.Drawing.Size(54, 17)
        Me.RadioButtonLinear.TabIndex = 0
        Me.RadioButtonLinear.TabStop = True
        Me.RadioButtonLinear.Text = "Linear"
        Me.RadioButtonLinear.UseVisualStyleBackColor = True
        'TableLayoutPanel2
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.KnobMid, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label15, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label16, 2, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.NumericUpDownMid, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(123, 818)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(235, 74)
        Me.TableLayoutPanel2.TabIndex = 26
        'KnobMid
        Me.KnobMid.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.KnobMid.BackColor = System.Drawing.Color.Transparent
        Me.KnobMid.IndicatorColor = System.Drawing.Color.Red
        Me.KnobMid.IndicatorOffset = 10.0!
        Me.KnobMid.KnobColor = System.Drawing.Color.DimGray
        Me.KnobMid.Location = New System.Drawing.Point(83, 4)
        Me.KnobMid.MaxValue = 30.0!
        Me.KnobMid.MinValue = 0.0!
        Me.KnobMid.Name = "KnobMid"
        Me.KnobMid.Renderer = Nothing
        Me.TableLayoutPanel2.SetRowSpan(Me.KnobMid, 2)
        Me.KnobMid.ScaleColor = System.Drawing.Color.LightGray
        Me.KnobMid.Size = New System.Drawing.Size(68, 66)
        Me.KnobMid.StepValue = 1.0!
        Me.KnobMid.Style = LBSoft.IndustrialCtrls.Knobs.LBKnob.KnobStyle.Circular
        Me.KnobMid.TabIndex = 18
        Me.KnobMid.Value = 0.0!
        'Label15
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(20, 54)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(27, 13)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Low"
        'Label16
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(188, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "High"
        'NumericUpDownMid
        Me.NumericUpDownMid.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDownMid.Location = New System.Drawing.Point(3, 17)
        Me.NumericUpDownMid.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.NumericUpDownMid.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDownMid.Name = "NumericUpDownMid"
        Me.NumericUpDownMid.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDownMid.TabIndex = 21
        Me.NumericUpDownMid.Value = New Decimal(New Integer() {20, 0, 0, 0})
        'TableLayoutPanel5
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel5.Controls.Add(Me.RadioButtonStandard, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.RadioButtonInCarPro, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(123, 608)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(235, 24)
        Me.TableLayoutPanel5.TabIndex = 30
        'RadioButtonStandard
        Me.RadioButtonStandard.AutoSize = True
        Me.RadioButtonStandard.Location = New System.Drawing.Point(3, 3)
        Me.RadioButtonStandard.Name = "RadioButtonStandard"
        Me.RadioButtonStandard.Size = New System.Drawing.Size(68, 17)
        Me.RadioButtonStandard.TabIndex = 0
        Me.RadioButtonStandard.TabStop = True
        Me.RadioButtonStandard.Text = "Standard"
        Me.RadioButtonStandard.UseVisualStyleBackColor = True
        'RadioButtonInCarPro
        Me.RadioButtonInCarPro.AutoSize = True
        Me.RadioButtonInCarPro.Location = New System.Drawing.Point(83, 3)
        Me.RadioButtonInCarPro.Name = "RadioButtonInCarPro"
        Me.RadioButtonInCarPro.Size = New System.Drawing.Size(69, 17)
        Me.RadioButtonInCarPro.TabIndex = 1
        Me.RadioButtonInCarPro.TabStop = True
        Me.RadioButtonInCarPro.Text = "InCar-Pro"
        Me.RadioButtonInCarPro.UseVisualStyleBackColor = True
        'Label21
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 613)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(114, 13)
        Me.Label21.TabIndex = 29
        Me.Label21.Text = "Chip type"
        'Label22
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(3, 583)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(114, 13)
        Me.Label22.TabIndex = 31
        Me.Label22.Text = "Lap sound"
        'TableLayoutPanel6
        Me.TableLayoutPanel6.ColumnCount = 2
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.CarLapSound, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.CarLapSoundReset, 1, 0)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Location = New System.Drawing.Point(123, 578)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.RowCount = 1
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Size = New System.Drawing.Size(235, 24)
        Me.TableLayoutPanel6.TabIndex = 32
        'CarLapSound
        Me.CarLapSound.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarLapSound.Location = New System.Drawing.Point(3, 3)
        Me.CarLapSound.Name = "CarLapSound"
        Me.CarLapSound.ReadOnly = True
        Me.CarLapSound.Size = New System.Drawing.Size(204, 20)
        Me.CarLapSound.TabIndex = 32
        'CarLapSoundReset
        Me.CarLapSoundReset.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CarLapSoundReset.BackgroundImage = My.Resources.Resources.CrossIcon
        Me.CarLapSoundReset.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CarLapSoundReset.Location = New System.Drawing.Point(213, 3)
        Me.CarLapSoundReset.Name = "CarLapSoundReset"
        Me.CarLapSoundReset.Size = New System.Drawing.Size(19, 18)
        Me.CarLapSoundReset.TabIndex = 33
        Me.CarLapSoundReset.UseVisualStyleBackColor = True
        'Label23
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(3, 714)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(114, 52)
        Me.Label23.TabIndex = 33
        Me.Label23.Text = "Throttle Curve" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "x = Input" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "y = Output"
        'TableLayoutPanel7
        Me.TableLayoutPanel7.ColumnCount = 3
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33334!))
        Me.TableLayoutPanel7.Controls.Add(Me.CarFuelBurnRate, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.Label7, 0, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label24, 1, 1)
        Me.TableLayoutPanel7.Controls.Add(Me.Label8, 2, 1)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Location = New System.Drawing.Point(120, 323)
        Me.TableLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel7.Size = New System.Drawing.Size(241, 50)
        Me.TableLayoutPanel7.TabIndex = 35
        'Label24
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(115, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(9, 13)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "|"
        'Label8
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(202, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Fast 2"
        'Label7
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Slow ½"
        'OpenFileDialog
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        'ToolStripContainer.BottomToolStripPanel
        Me.ToolStripContainer.BottomToolStripPanelVisible = False
        'ToolStripContainer.ContentPanel
        Me.ToolStripContainer.ContentPanel.AutoScroll = True
        Me.ToolStripContainer.ContentPanel.Controls.Add(Me.SplitContainerV)
        Me.ToolStripContainer.ContentPanel.Size = New System.Drawing.Size(482, 499)
        Me.ToolStripContainer.Dock = System.Windows.Forms.DockStyle.Fill
        'ToolStripContainer.LeftToolStripPanel
        Me.ToolStripContainer.LeftToolStripPanelVisible = False
        Me.ToolStripContainer.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer.Name = "ToolStripContainer"
        'ToolStripContainer.RightToolStripPanel
        Me.ToolStripContainer.RightToolStripPanelVisible = False
        Me.ToolStripContainer.Size = New System.Drawing.Size(482, 524)
        Me.ToolStripContainer.TabIndex = 8
        Me.ToolStripContainer.Text = "ToolStripContainer1"
        'ToolStripContainer.TopToolStripPanel
        Me.ToolStripContainer.TopToolStripPanel.Controls.Add(Me.ToolStrip)
        'ToolStrip
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddButton, Me.DuplicateButton, Me.DeleteButton})
        Me.ToolStrip.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(72, 25)
        Me.ToolStrip.TabIndex = 0
        'AddButton
        Me.AddButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddButton.Image = My.Resources.Resources.AddIcon
        Me.AddButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(23, 22)
        Me.AddButton.Text = "Add New"
        'DuplicateButton
        Me.DuplicateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateButton.Image = My.Resources.Resources.CopyIcon
        Me.DuplicateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateButton.Name = "DuplicateButton"
        Me.DuplicateButton.Size = New System.Drawing.Size(23, 22)
        Me.DuplicateButton.Text = "Duplicate"
        'DeleteButton
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = My.Resources.Resources.DeleteIcon
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButton.Text = "Delete"
        'frmCars
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 524)
        Me.Controls.Add(Me.ToolStripContainer)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCars"
        Me.Text = "Cars"
        CType(Me.CarFuelTankSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarFuelBurnRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerV.Panel1.ResumeLayout(False)
        Me.SplitContainerV.Panel2.ResumeLayout(False)
        Me.SplitContainerV.Panel2.PerformLayout()
        Me.SplitContainerV.ResumeLayout(False)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        CType(Me.NumericUpDownMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.NumericUpDownSlope, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarFullTankSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarSafetySpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        CType(Me.NumericUpDownMid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel5.PerformLayout()
        Me.TableLayoutPanel6.ResumeLayout(False)
        Me.TableLayoutPanel6.PerformLayout()
        Me.TableLayoutPanel7.ResumeLayout(False)
        Me.TableLayoutPanel7.PerformLayout()
        Me.ToolStripContainer.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ResumeLayout(False)
        Me.ToolStripContainer.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        CType(Me.CarSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
