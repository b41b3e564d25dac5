<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDrivers
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDrivers))
        Me.DriverList = New System.Windows.Forms.ListBox
        Me.SplitContainerV = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.Label1 = New System.Windows.Forms.Label
        Me.DriverPicture = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DriverColourButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.DriverName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.DriverPronounced = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DriverPower = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.DriverBrakeStrength = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.DriverDynamicBrake = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.DriverProgressiveBrake = New System.Windows.Forms.CheckBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.DriverBrakeButton = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.DriverSwitchButton = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.DriverFavouriteCar = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.DriverPaceCar = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.DriverStartSpeed = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.DriverTargetLapTime = New System.Windows.Forms.NumericUpDown
        Me.Label15 = New System.Windows.Forms.Label
        Me.DriverVariableThrottle = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.DriverLaneChange = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.DriverLaneChance = New System.Windows.Forms.NumericUpDown
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.ColourDialog = New System.Windows.Forms.ColorDialog
        Me.ToolStripContainer = New System.Windows.Forms.ToolStripContainer
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.AddButton = New System.Windows.Forms.ToolStripButton
        Me.DuplicateButton = New System.Windows.Forms.ToolStripButton
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton
        Me.DriverSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.DriverPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DriverPower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DriverStartSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DriverTargetLapTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DriverLaneChance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerV.Panel1.SuspendLayout()
        Me.SplitContainerV.Panel2.SuspendLayout()
        Me.SplitContainerV.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        Me.ToolStripContainer.ContentPanel.SuspendLayout()
        Me.ToolStripContainer.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        CType(Me.DriverSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'DriverList
        Me.DriverList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DriverList.FormattingEnabled = True
        Me.DriverList.Location = New System.Drawing.Point(0, 0)
        Me.DriverList.Name = "DriverList"
        Me.DriverList.Size = New System.Drawing.Size(100, 499)
        Me.DriverList.TabIndex = 0
        'SplitContainerV
        Me.SplitContainerV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerV.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerV.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerV.Name = "SplitContainerV"
        'SplitContainerV.Panel1
        Me.SplitContainerV.Panel1.Controls.Add(Me.DriverList)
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
        Me.TableLayoutPanel.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.DriverPicture, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.DriverColourButton, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.DriverName, 1, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel.Controls.Add(Me.DriverPronounced, 1, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel.Controls.Add(Me.DriverPower, 1, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel.Controls.Add(Me.DriverBrakeStrength, 1, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Label7, 0, 6)
        Me.TableLayoutPanel.Controls.Add(Me.DriverDynamicBrake, 1, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Label8, 0, 7)
        Me.TableLayoutPanel.Controls.Add(Me.DriverProgressiveBrake, 1, 7)
        Me.TableLayoutPanel.Controls.Add(Me.Label9, 0, 8)
        Me.TableLayoutPanel.Controls.Add(Me.DriverBrakeButton, 1, 8)
        Me.TableLayoutPanel.Controls.Add(Me.Label10, 0, 9)
        Me.TableLayoutPanel.Controls.Add(Me.DriverSwitchButton, 1, 9)
        Me.TableLayoutPanel.Controls.Add(Me.Label11, 0, 10)
        Me.TableLayoutPanel.Controls.Add(Me.DriverFavouriteCar, 1, 10)
        Me.TableLayoutPanel.Controls.Add(Me.Label12, 0, 11)
        Me.TableLayoutPanel.Controls.Add(Me.DriverPaceCar, 1, 11)
        Me.TableLayoutPanel.Controls.Add(Me.Label13, 0, 12)
        Me.TableLayoutPanel.Controls.Add(Me.DriverStartSpeed, 1, 12)
        Me.TableLayoutPanel.Controls.Add(Me.Label14, 0, 13)
        Me.TableLayoutPanel.Controls.Add(Me.DriverTargetLapTime, 1, 13)
        Me.TableLayoutPanel.Controls.Add(Me.Label15, 0, 14)
        Me.TableLayoutPanel.Controls.Add(Me.DriverVariableThrottle, 1, 14)
        Me.TableLayoutPanel.Controls.Add(Me.Label16, 0, 15)
        Me.TableLayoutPanel.Controls.Add(Me.DriverLaneChange, 1, 15)
        Me.TableLayoutPanel.Controls.Add(Me.Label17, 0, 16)
        Me.TableLayoutPanel.Controls.Add(Me.DriverLaneChance, 1, 16)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 17
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel.Size = New System.Drawing.Size(361, 626)
        Me.TableLayoutPanel.TabIndex = 0
        'Label1
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 93)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Picture"
        'DriverPicture
        Me.DriverPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DriverPicture.Location = New System.Drawing.Point(123, 3)
        Me.DriverPicture.Name = "DriverPicture"
        Me.DriverPicture.Size = New System.Drawing.Size(235, 194)
        Me.DriverPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.DriverPicture.TabIndex = 1
        Me.DriverPicture.TabStop = False
        'Label2
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 211)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Colour"
        'DriverColourButton
        Me.DriverColourButton.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.DriverColourButton.FlatAppearance.BorderSize = 3
        Me.DriverColourButton.Location = New System.Drawing.Point(123, 203)
        Me.DriverColourButton.Name = "DriverColourButton"
        Me.DriverColourButton.Size = New System.Drawing.Size(30, 30)
        Me.DriverColourButton.TabIndex = 2
        Me.DriverColourButton.UseVisualStyleBackColor = False
        'Label3
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 242)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 102
        Me.Label3.Text = "Name"
        'DriverName
        Me.DriverName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverName.Location = New System.Drawing.Point(123, 239)
        Me.DriverName.Name = "DriverName"
        Me.DriverName.Size = New System.Drawing.Size(235, 20)
        Me.DriverName.TabIndex = 3
        Me.DriverName.Tag = "NAME"
        'Label4
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 268)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 103
        Me.Label4.Text = "Pronounced"
        'DriverPronounced
        Me.DriverPronounced.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverPronounced.Location = New System.Drawing.Point(123, 265)
        Me.DriverPronounced.Name = "DriverPronounced"
        Me.DriverPronounced.Size = New System.Drawing.Size(235, 20)
        Me.DriverPronounced.TabIndex = 4
        Me.DriverPronounced.Tag = "PRONOUNCED"
        'Label5
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 294)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Power (%)"
        'DriverPower
        Me.DriverPower.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverPower.Location = New System.Drawing.Point(123, 291)
        Me.DriverPower.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.DriverPower.Name = "DriverPower"
        Me.DriverPower.Size = New System.Drawing.Size(235, 20)
        Me.DriverPower.TabIndex = 5
        Me.DriverPower.Tag = "POWER"
        Me.DriverPower.Value = New Decimal(New Integer() {100, 0, 0, 0})
        'Label6
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 320)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 105
        Me.Label6.Text = "Brake strength"
        'DriverBrakeStrength
        Me.DriverBrakeStrength.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverBrakeStrength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriverBrakeStrength.FormattingEnabled = True
        Me.DriverBrakeStrength.Location = New System.Drawing.Point(123, 317)
        Me.DriverBrakeStrength.Name = "DriverBrakeStrength"
        Me.DriverBrakeStrength.Size = New System.Drawing.Size(235, 20)
        Me.DriverBrakeStrength.TabIndex = 6
        Me.DriverBrakeStrength.Tag = "BRAKESTRENGTH"
        'Label7
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 346)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 13)
        Me.Label7.TabIndex = 106
        Me.Label7.Text = "Dynamic brake"
        'DriverDynamicBrake
        Me.DriverDynamicBrake.Location = New System.Drawing.Point(123, 343)
        Me.DriverDynamicBrake.Name = "DriverDynamicBrake"
        Me.DriverDynamicBrake.Size = New System.Drawing.Size(15, 20)
        Me.DriverDynamicBrake.TabIndex = 7
        Me.DriverDynamicBrake.Tag = "DYNAMICBRAKE"
        Me.DriverDynamicBrake.UseVisualStyleBackColor = True
        'Label8
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 372)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 13)
        Me.Label8.TabIndex = 107
        Me.Label8.Text = "Progressive brake"
        'DriverProgressiveBrake
        Me.DriverProgressiveBrake.Location = New System.Drawing.Point(123, 369)
        Me.DriverProgressiveBrake.Name = "DriverProgressiveBrake"
        Me.DriverProgressiveBrake.Size = New System.Drawing.Size(15, 20)
        Me.DriverProgressiveBrake.TabIndex = 8
        Me.DriverProgressiveBrake.Tag = "PROGRESSIVEBRAKE"
        Me.DriverProgressiveBrake.UseVisualStyleBackColor = True
        'Label9
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 398)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 13)
        Me.Label9.TabIndex = 108
        Me.Label9.Text = "Brake button"
        'DriverBrakeButton
        Me.DriverBrakeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverBrakeButton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriverBrakeButton.FormattingEnabled = True
        Me.DriverBrakeButton.Location = New System.Drawing.Point(123, 395)
        Me.DriverBrakeButton.Name = "DriverBrakeButton"
        Me.DriverBrakeButton.Size = New System.Drawing.Size(235, 20)
        Me.DriverBrakeButton.TabIndex = 9
        Me.DriverBrakeButton.Tag = "BRAKEBUTTON"
        'Label10
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 424)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "Switch button"
        'DriverSwitchButton
        Me.DriverSwitchButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverSwitchButton.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriverSwitchButton.FormattingEnabled = True
        Me.DriverSwitchButton.Location = New System.Drawing.Point(123, 421)
        Me.DriverSwitchButton.Name = "DriverSwitchButton"
        Me.DriverSwitchButton.Size = New System.Drawing.Size(235, 20)
        Me.DriverSwitchButton.TabIndex = 10
        Me.DriverSwitchButton.Tag = "SWITCHBUTTON"
        'Label11
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 450)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(114, 13)
        Me.Label11.TabIndex = 110
        Me.Label11.Text = "Favourite car"
        'DriverFavouriteCar
        Me.DriverFavouriteCar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverFavouriteCar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriverFavouriteCar.FormattingEnabled = True
        Me.DriverFavouriteCar.Location = New System.Drawing.Point(123, 447)
        Me.DriverFavouriteCar.Name = "DriverFavouriteCar"
        Me.DriverFavouriteCar.Size = New System.Drawing.Size(235, 20)
        Me.DriverFavouriteCar.TabIndex = 11
        'Label12
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(3, 476)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 13)
        Me.Label12.TabIndex = 111
        Me.Label12.Text = "Pace car"
        'DriverPaceCar
        Me.DriverPaceCar.Location = New System.Drawing.Point(123, 473)
        Me.DriverPaceCar.Name = "DriverPaceCar"
        Me.DriverPaceCar.Size = New System.Drawing.Size(15, 20)
        Me.DriverPaceCar.TabIndex = 12
        Me.DriverPaceCar.Tag = "PACECAR"
        Me.DriverPaceCar.UseVisualStyleBackColor = True
        'Label13
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(3, 502)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 13)
        Me.Label13.TabIndex = 112
        Me.Label13.Text = "Start speed (%)"
        'DriverStartSpeed
        Me.DriverStartSpeed.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverStartSpeed.Location = New System.Drawing.Point(123, 499)
        Me.DriverStartSpeed.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.DriverStartSpeed.Name = "DriverStartSpeed"
        Me.DriverStartSpeed.Size = New System.Drawing.Size(235, 20)
        Me.DriverStartSpeed.TabIndex = 13
        Me.DriverStartSpeed.Tag = "STARTSPEED"
        Me.DriverStartSpeed.Value = New Decimal(New Integer() {50, 0, 0, 0})
        'Label14
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(3, 528)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(114, 13)
        Me.Label14.TabIndex = 113
        Me.Label14.Text = "Target lap time (s)"
        'DriverTargetLapTime
        Me.DriverTargetLapTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverTargetLapTime.DecimalPlaces = 2
        Me.DriverTargetLapTime.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.DriverTargetLapTime.Location = New System.Drawing.Point(123, 525)
        Me.DriverTargetLapTime.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.DriverTargetLapTime.Name = "DriverTargetLapTime"
        Me.DriverTargetLapTime.Size = New System.Drawing.Size(235, 20)
        Me.DriverTargetLapTime.TabIndex = 14
        Me.DriverTargetLapTime.Tag = "TARGETLAPTIME"
        'Label15
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 554)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(114, 13)
        Me.Label15.TabIndex = 114
        Me.Label15.Text = "Variable throttle"
        'DriverVariableThrottle
        Me.DriverVariableThrottle.Location = New System.Drawing.Point(123, 551)
        Me.DriverVariableThrottle.Name = "DriverVariableThrottle"
        Me.DriverVariableThrottle.Size = New System.Drawing.Size(15, 20)
        Me.DriverVariableThrottle.TabIndex = 15
        Me.DriverVariableThrottle.Tag = "VARIABLETHROTTLE"
        Me.DriverVariableThrottle.UseVisualStyleBackColor = True
        'Label16
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(3, 580)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(114, 13)
        Me.Label16.TabIndex = 115
        Me.Label16.Text = "Lane change"
        'DriverLaneChange
        Me.DriverLaneChange.Location = New System.Drawing.Point(123, 577)
        Me.DriverLaneChange.Name = "DriverLaneChange"
        Me.DriverLaneChange.Size = New System.Drawing.Size(15, 20)
        Me.DriverLaneChange.TabIndex = 16
        Me.DriverLaneChange.Tag = "LANECHANGE"
        Me.DriverLaneChange.UseVisualStyleBackColor = True
        'Label17
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 606)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(114, 13)
        Me.Label17.TabIndex = 116
        Me.Label17.Text = "Lane chance (%)"
        'DriverLaneChance
        Me.DriverLaneChance.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DriverLaneChance.Location = New System.Drawing.Point(123, 603)
        Me.DriverLaneChance.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.DriverLaneChance.Name = "DriverLaneChance"
        Me.DriverLaneChance.Size = New System.Drawing.Size(235, 20)
        Me.DriverLaneChance.TabIndex = 17
        Me.DriverLaneChance.Tag = "LANECHANCE"
        Me.DriverLaneChance.Value = New Decimal(New Integer() {50, 0, 0, 0})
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
        'frmDrivers
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 524)
        Me.Controls.Add(Me.ToolStripContainer)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDrivers"
        Me.Text = "Drivers"
        CType(Me.DriverPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DriverPower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DriverStartSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DriverTargetLapTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DriverLaneChance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerV.Panel1.ResumeLayout(False)
        Me.SplitContainerV.Panel2.ResumeLayout(False)
        Me.SplitContainerV.Panel2.PerformLayout()
        Me.SplitContainerV.ResumeLayout(False)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        Me.ToolStripContainer.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ResumeLayout(False)
        Me.ToolStripContainer.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        CType(Me.DriverSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DriverList As System.Windows.Forms.ListBox
    Friend WithEvents SplitContainerV As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DriverSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DriverPicture As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DriverColourButton As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DriverName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DriverPronounced As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DriverPower As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DriverBrakeStrength As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DriverDynamicBrake As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DriverProgressiveBrake As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DriverBrakeButton As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DriverSwitchButton As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DriverFavouriteCar As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DriverPaceCar As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DriverStartSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents DriverTargetLapTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DriverVariableThrottle As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DriverLaneChange As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DriverLaneChance As System.Windows.Forms.NumericUpDown
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColourDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton

End Class
