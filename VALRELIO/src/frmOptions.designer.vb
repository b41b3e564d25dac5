Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.DisplayTab = New System.Windows.Forms.TabPage
        Me.DisplayTickerTape = New System.Windows.Forms.CheckBox
        Me.Label65 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SystemColoursButton = New System.Windows.Forms.RadioButton
        Me.DriverColoursButton = New System.Windows.Forms.RadioButton
        Me.CarColoursButton = New System.Windows.Forms.RadioButton
        Me.Panel11 = New System.Windows.Forms.Panel
        Me.DisplayCarName = New System.Windows.Forms.RadioButton
        Me.DisplayDriverImage = New System.Windows.Forms.RadioButton
        Me.DisplayDriverName = New System.Windows.Forms.RadioButton
        Me.DisplayCarImage = New System.Windows.Forms.RadioButton
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.ColourLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.Colour6 = New System.Windows.Forms.ComboBox
        Me.Colour5 = New System.Windows.Forms.ComboBox
        Me.Colour4 = New System.Windows.Forms.ComboBox
        Me.Colour3 = New System.Windows.Forms.ComboBox
        Me.Colour2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Colour1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.RaceOptionsTab = New System.Windows.Forms.TabPage
        Me.Label72 = New System.Windows.Forms.Label
        Me.TrackCallDelay = New System.Windows.Forms.NumericUpDown
        Me.Label71 = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.EmptyIgnore = New System.Windows.Forms.RadioButton
        Me.EmptyDisable = New System.Windows.Forms.RadioButton
        Me.EmptySlow = New System.Windows.Forms.RadioButton
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.RefuelTime = New System.Windows.Forms.NumericUpDown
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.RefuelRate = New System.Windows.Forms.NumericUpDown
        Me.Label51 = New System.Windows.Forms.Label
        Me.ATCEnabled = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.AutoTrackCallTime = New System.Windows.Forms.NumericUpDown
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.TrackcallRefuel = New System.Windows.Forms.CheckBox
        Me.TrackCall1 = New System.Windows.Forms.RadioButton
        Me.TrackCall0 = New System.Windows.Forms.RadioButton
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.LastLap1 = New System.Windows.Forms.RadioButton
        Me.LastLap0 = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.PowerStart1 = New System.Windows.Forms.RadioButton
        Me.PowerStart0 = New System.Windows.Forms.RadioButton
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.PowerEnd2 = New System.Windows.Forms.RadioButton
        Me.PowerEnd1 = New System.Windows.Forms.RadioButton
        Me.PowerEnd0 = New System.Windows.Forms.RadioButton
        Me.LightsTab = New System.Windows.Forms.TabPage
        Me.LightPort = New System.Windows.Forms.ComboBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Red2 = New System.Windows.Forms.NumericUpDown
        Me.Red3 = New System.Windows.Forms.NumericUpDown
        Me.Red4 = New System.Windows.Forms.NumericUpDown
        Me.Red5 = New System.Windows.Forms.NumericUpDown
        Me.Green = New System.Windows.Forms.NumericUpDown
        Me.Amber = New System.Windows.Forms.NumericUpDown
        Me.Red1 = New System.Windows.Forms.NumericUpDown
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.LightInterface = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.SoundsTab = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.SoundAlarm = New System.Windows.Forms.ComboBox
        Me.SoundQlyFinish = New System.Windows.Forms.ComboBox
        Me.SoundRaceExit = New System.Windows.Forms.ComboBox
        Me.SoundPitGo = New System.Windows.Forms.ComboBox
        Me.SoundPitStop = New System.Windows.Forms.ComboBox
        Me.SoundPitlane = New System.Windows.Forms.ComboBox
        Me.SoundFantastic = New System.Windows.Forms.ComboBox
        Me.SoundLap = New System.Windows.Forms.ComboBox
        Me.SoundLeading = New System.Windows.Forms.ComboBox
        Me.SoundWinner = New System.Windows.Forms.ComboBox
        Me.SoundGo = New System.Windows.Forms.ComboBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.PenaltyTab = New System.Windows.Forms.TabPage
        Me.Label68 = New System.Windows.Forms.Label
        Me.PenaltyAllowRefuel = New System.Windows.Forms.CheckBox
        Me.Label66 = New System.Windows.Forms.Label
        Me.Penalty3Time = New System.Windows.Forms.NumericUpDown
        Me.Penalty3Action = New System.Windows.Forms.ComboBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Penalty3EndAmt = New System.Windows.Forms.NumericUpDown
        Me.Penalty2EndAmt = New System.Windows.Forms.NumericUpDown
        Me.Penalty1EndAmt = New System.Windows.Forms.NumericUpDown
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Penalty3Slow = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Penalty3EffectDisqualified = New System.Windows.Forms.RadioButton
        Me.Penalty3EffectNone = New System.Windows.Forms.RadioButton
        Me.Penalty3EffectNoLaps = New System.Windows.Forms.RadioButton
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Penalty1Time = New System.Windows.Forms.NumericUpDown
        Me.Penalty2Time = New System.Windows.Forms.NumericUpDown
        Me.Penalty2Action = New System.Windows.Forms.ComboBox
        Me.Penalty1Action = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.PenaltyTrackCallOvertaking = New System.Windows.Forms.CheckBox
        Me.PenaltyMarshall = New System.Windows.Forms.CheckBox
        Me.PenaltyPitSpeeding = New System.Windows.Forms.CheckBox
        Me.PenaltyTrackCall = New System.Windows.Forms.CheckBox
        Me.PenaltyFalseStart = New System.Windows.Forms.CheckBox
        Me.OtherTab = New System.Windows.Forms.TabPage
        Me.Label70 = New System.Windows.Forms.Label
        Me.WirelessReconnect = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.LapTowerPort = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.ScorpiusChannel = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.ScorpiusPort = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.WirelessTimeout = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.ScorpiusLocatorPort = New System.Windows.Forms.ComboBox
        Me.Label73 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.DisplayTab.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.ColourLayoutPanel.SuspendLayout()
        Me.RaceOptionsTab.SuspendLayout()
        CType(Me.TrackCallDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.RefuelTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RefuelRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutoTrackCallTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.LightsTab.SuspendLayout()
        CType(Me.Red2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Green, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Amber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SoundsTab.SuspendLayout()
        Me.PenaltyTab.SuspendLayout()
        CType(Me.Penalty3Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Penalty3EndAmt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Penalty2EndAmt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Penalty1EndAmt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.Penalty1Time, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Penalty2Time, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OtherTab.SuspendLayout()
        CType(Me.ScorpiusChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WirelessTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OK
        '
        Me.OK.Location = New System.Drawing.Point(492, 352)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(52, 26)
        Me.OK.TabIndex = 1
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Location = New System.Drawing.Point(550, 352)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(52, 26)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.DefaultExt = "*.jpg,*.gif"
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.DisplayTab)
        Me.TabControl1.Controls.Add(Me.RaceOptionsTab)
        Me.TabControl1.Controls.Add(Me.LightsTab)
        Me.TabControl1.Controls.Add(Me.SoundsTab)
        Me.TabControl1.Controls.Add(Me.PenaltyTab)
        Me.TabControl1.Controls.Add(Me.OtherTab)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(590, 334)
        Me.TabControl1.TabIndex = 101
        '
        'DisplayTab
        '
        Me.DisplayTab.Controls.Add(Me.DisplayTickerTape)
        Me.DisplayTab.Controls.Add(Me.Label65)
        Me.DisplayTab.Controls.Add(Me.Panel1)
        Me.DisplayTab.Controls.Add(Me.Panel11)
        Me.DisplayTab.Controls.Add(Me.Label21)
        Me.DisplayTab.Controls.Add(Me.Label9)
        Me.DisplayTab.Controls.Add(Me.ColourLayoutPanel)
        Me.DisplayTab.Controls.Add(Me.Label2)
        Me.DisplayTab.Location = New System.Drawing.Point(4, 22)
        Me.DisplayTab.Name = "DisplayTab"
        Me.DisplayTab.Padding = New System.Windows.Forms.Padding(3)
        Me.DisplayTab.Size = New System.Drawing.Size(582, 308)
        Me.DisplayTab.TabIndex = 5
        Me.DisplayTab.Text = "Display"
        Me.DisplayTab.UseVisualStyleBackColor = True
        '
        'DisplayTickerTape
        '
        Me.DisplayTickerTape.AutoSize = True
        Me.DisplayTickerTape.Location = New System.Drawing.Point(408, 51)
        Me.DisplayTickerTape.Name = "DisplayTickerTape"
        Me.DisplayTickerTape.Size = New System.Drawing.Size(113, 17)
        Me.DisplayTickerTape.TabIndex = 101
        Me.DisplayTickerTape.Text = "Display ticker tape"
        Me.DisplayTickerTape.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(405, 31)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(85, 13)
        Me.Label65.TabIndex = 100
        Me.Label65.Text = "Other Options"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SystemColoursButton)
        Me.Panel1.Controls.Add(Me.DriverColoursButton)
        Me.Panel1.Controls.Add(Me.CarColoursButton)
        Me.Panel1.Location = New System.Drawing.Point(36, 191)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(121, 69)
        Me.Panel1.TabIndex = 99
        '
        'SystemColoursButton
        '
        Me.SystemColoursButton.AutoSize = True
        Me.SystemColoursButton.Location = New System.Drawing.Point(3, 3)
        Me.SystemColoursButton.Name = "SystemColoursButton"
        Me.SystemColoursButton.Size = New System.Drawing.Size(59, 17)
        Me.SystemColoursButton.TabIndex = 6
        Me.SystemColoursButton.TabStop = True
        Me.SystemColoursButton.Text = "System"
        Me.SystemColoursButton.UseVisualStyleBackColor = True
        '
        'DriverColoursButton
        '
        Me.DriverColoursButton.AutoSize = True
        Me.DriverColoursButton.Location = New System.Drawing.Point(3, 26)
        Me.DriverColoursButton.Name = "DriverColoursButton"
        Me.DriverColoursButton.Size = New System.Drawing.Size(53, 17)
        Me.DriverColoursButton.TabIndex = 8
        Me.DriverColoursButton.TabStop = True
        Me.DriverColoursButton.Text = "Driver"
        Me.DriverColoursButton.UseVisualStyleBackColor = True
        '
        'CarColoursButton
        '
        Me.CarColoursButton.AutoSize = True
        Me.CarColoursButton.Location = New System.Drawing.Point(3, 49)
        Me.CarColoursButton.Name = "CarColoursButton"
        Me.CarColoursButton.Size = New System.Drawing.Size(41, 17)
        Me.CarColoursButton.TabIndex = 7
        Me.CarColoursButton.TabStop = True
        Me.CarColoursButton.Text = "Car"
        Me.CarColoursButton.UseVisualStyleBackColor = True
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.DisplayCarName)
        Me.Panel11.Controls.Add(Me.DisplayDriverImage)
        Me.Panel11.Controls.Add(Me.DisplayDriverName)
        Me.Panel11.Controls.Add(Me.DisplayCarImage)
        Me.Panel11.Location = New System.Drawing.Point(36, 47)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(121, 101)
        Me.Panel11.TabIndex = 98
        '
        'DisplayCarName
        '
        Me.DisplayCarName.AutoSize = True
        Me.DisplayCarName.Location = New System.Drawing.Point(3, 49)
        Me.DisplayCarName.Name = "DisplayCarName"
        Me.DisplayCarName.Size = New System.Drawing.Size(70, 17)
        Me.DisplayCarName.TabIndex = 67
        Me.DisplayCarName.TabStop = True
        Me.DisplayCarName.Text = "Car name"
        Me.DisplayCarName.UseVisualStyleBackColor = True
        '
        'DisplayDriverImage
        '
        Me.DisplayDriverImage.AutoSize = True
        Me.DisplayDriverImage.Location = New System.Drawing.Point(3, 26)
        Me.DisplayDriverImage.Name = "DisplayDriverImage"
        Me.DisplayDriverImage.Size = New System.Drawing.Size(84, 17)
        Me.DisplayDriverImage.TabIndex = 66
        Me.DisplayDriverImage.TabStop = True
        Me.DisplayDriverImage.Text = "Driver image"
        Me.DisplayDriverImage.UseVisualStyleBackColor = True
        '
        'DisplayDriverName
        '
        Me.DisplayDriverName.AutoSize = True
        Me.DisplayDriverName.Location = New System.Drawing.Point(3, 3)
        Me.DisplayDriverName.Name = "DisplayDriverName"
        Me.DisplayDriverName.Size = New System.Drawing.Size(82, 17)
        Me.DisplayDriverName.TabIndex = 64
        Me.DisplayDriverName.TabStop = True
        Me.DisplayDriverName.Text = "Driver name"
        Me.DisplayDriverName.UseVisualStyleBackColor = True
        '
        'DisplayCarImage
        '
        Me.DisplayCarImage.AutoSize = True
        Me.DisplayCarImage.Location = New System.Drawing.Point(3, 72)
        Me.DisplayCarImage.Name = "DisplayCarImage"
        Me.DisplayCarImage.Size = New System.Drawing.Size(72, 17)
        Me.DisplayCarImage.TabIndex = 65
        Me.DisplayCarImage.TabStop = True
        Me.DisplayCarImage.Text = "Car image"
        Me.DisplayCarImage.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(33, 31)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(114, 13)
        Me.Label21.TabIndex = 97
        Me.Label21.Text = "Leaderboard Name"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(33, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(124, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Leaderboard Colours"
        '
        'ColourLayoutPanel
        '
        Me.ColourLayoutPanel.ColumnCount = 2
        Me.ColourLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 19.59459!))
        Me.ColourLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80.4054!))
        Me.ColourLayoutPanel.Controls.Add(Me.Colour6, 1, 5)
        Me.ColourLayoutPanel.Controls.Add(Me.Colour5, 1, 4)
        Me.ColourLayoutPanel.Controls.Add(Me.Colour4, 1, 3)
        Me.ColourLayoutPanel.Controls.Add(Me.Colour3, 1, 2)
        Me.ColourLayoutPanel.Controls.Add(Me.Colour2, 1, 1)
        Me.ColourLayoutPanel.Controls.Add(Me.Label5, 0, 0)
        Me.ColourLayoutPanel.Controls.Add(Me.Label3, 0, 2)
        Me.ColourLayoutPanel.Controls.Add(Me.Label4, 0, 1)
        Me.ColourLayoutPanel.Controls.Add(Me.Label8, 0, 3)
        Me.ColourLayoutPanel.Controls.Add(Me.Label7, 0, 4)
        Me.ColourLayoutPanel.Controls.Add(Me.Label6, 0, 5)
        Me.ColourLayoutPanel.Controls.Add(Me.Colour1, 1, 0)
        Me.ColourLayoutPanel.Location = New System.Drawing.Point(202, 50)
        Me.ColourLayoutPanel.Name = "ColourLayoutPanel"
        Me.ColourLayoutPanel.RowCount = 6
        Me.ColourLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ColourLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ColourLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ColourLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ColourLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ColourLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ColourLayoutPanel.Size = New System.Drawing.Size(159, 218)
        Me.ColourLayoutPanel.TabIndex = 4
        '
        'Colour6
        '
        Me.Colour6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Colour6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Colour6.FormattingEnabled = True
        Me.Colour6.Location = New System.Drawing.Point(34, 188)
        Me.Colour6.Name = "Colour6"
        Me.Colour6.Size = New System.Drawing.Size(122, 21)
        Me.Colour6.TabIndex = 12
        '
        'Colour5
        '
        Me.Colour5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Colour5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Colour5.FormattingEnabled = True
        Me.Colour5.Location = New System.Drawing.Point(34, 151)
        Me.Colour5.Name = "Colour5"
        Me.Colour5.Size = New System.Drawing.Size(122, 21)
        Me.Colour5.TabIndex = 11
        '
        'Colour4
        '
        Me.Colour4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Colour4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Colour4.FormattingEnabled = True
        Me.Colour4.Location = New System.Drawing.Point(34, 115)
        Me.Colour4.Name = "Colour4"
        Me.Colour4.Size = New System.Drawing.Size(122, 21)
        Me.Colour4.TabIndex = 10
        '
        'Colour3
        '
        Me.Colour3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Colour3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Colour3.FormattingEnabled = True
        Me.Colour3.Location = New System.Drawing.Point(34, 79)
        Me.Colour3.Name = "Colour3"
        Me.Colour3.Size = New System.Drawing.Size(122, 21)
        Me.Colour3.TabIndex = 9
        '
        'Colour2
        '
        Me.Colour2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Colour2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Colour2.FormattingEnabled = True
        Me.Colour2.Location = New System.Drawing.Point(34, 43)
        Me.Colour2.Name = "Colour2"
        Me.Colour2.Size = New System.Drawing.Size(122, 21)
        Me.Colour2.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "1"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "3"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "2"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "4"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "5"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 192)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "6"
        '
        'Colour1
        '
        Me.Colour1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Colour1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Colour1.FormattingEnabled = True
        Me.Colour1.Location = New System.Drawing.Point(34, 7)
        Me.Colour1.Name = "Colour1"
        Me.Colour1.Size = New System.Drawing.Size(122, 21)
        Me.Colour1.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(205, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "System Colours"
        '
        'RaceOptionsTab
        '
        Me.RaceOptionsTab.Controls.Add(Me.Label72)
        Me.RaceOptionsTab.Controls.Add(Me.TrackCallDelay)
        Me.RaceOptionsTab.Controls.Add(Me.Label71)
        Me.RaceOptionsTab.Controls.Add(Me.Panel4)
        Me.RaceOptionsTab.Controls.Add(Me.Label43)
        Me.RaceOptionsTab.Controls.Add(Me.Label1)
        Me.RaceOptionsTab.Controls.Add(Me.Label55)
        Me.RaceOptionsTab.Controls.Add(Me.RefuelTime)
        Me.RaceOptionsTab.Controls.Add(Me.Label56)
        Me.RaceOptionsTab.Controls.Add(Me.Label52)
        Me.RaceOptionsTab.Controls.Add(Me.RefuelRate)
        Me.RaceOptionsTab.Controls.Add(Me.Label51)
        Me.RaceOptionsTab.Controls.Add(Me.ATCEnabled)
        Me.RaceOptionsTab.Controls.Add(Me.Label54)
        Me.RaceOptionsTab.Controls.Add(Me.AutoTrackCallTime)
        Me.RaceOptionsTab.Controls.Add(Me.Label53)
        Me.RaceOptionsTab.Controls.Add(Me.Label50)
        Me.RaceOptionsTab.Controls.Add(Me.Panel8)
        Me.RaceOptionsTab.Controls.Add(Me.Label49)
        Me.RaceOptionsTab.Controls.Add(Me.Label48)
        Me.RaceOptionsTab.Controls.Add(Me.Label47)
        Me.RaceOptionsTab.Controls.Add(Me.Panel10)
        Me.RaceOptionsTab.Controls.Add(Me.Panel6)
        Me.RaceOptionsTab.Controls.Add(Me.Panel9)
        Me.RaceOptionsTab.Location = New System.Drawing.Point(4, 22)
        Me.RaceOptionsTab.Name = "RaceOptionsTab"
        Me.RaceOptionsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.RaceOptionsTab.Size = New System.Drawing.Size(582, 308)
        Me.RaceOptionsTab.TabIndex = 4
        Me.RaceOptionsTab.Text = "Race Options"
        Me.RaceOptionsTab.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(198, 96)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(47, 13)
        Me.Label72.TabIndex = 124
        Me.Label72.Text = "seconds"
        '
        'TrackCallDelay
        '
        Me.TrackCallDelay.DecimalPlaces = 1
        Me.TrackCallDelay.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.TrackCallDelay.Location = New System.Drawing.Point(131, 94)
        Me.TrackCallDelay.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TrackCallDelay.Name = "TrackCallDelay"
        Me.TrackCallDelay.Size = New System.Drawing.Size(61, 20)
        Me.TrackCallDelay.TabIndex = 123
        Me.TrackCallDelay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(26, 96)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(85, 13)
        Me.Label71.TabIndex = 122
        Me.Label71.Text = "Track call delay:"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.EmptyIgnore)
        Me.Panel4.Controls.Add(Me.EmptyDisable)
        Me.Panel4.Controls.Add(Me.EmptySlow)
        Me.Panel4.Location = New System.Drawing.Point(131, 120)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(429, 24)
        Me.Panel4.TabIndex = 121
        '
        'EmptyIgnore
        '
        Me.EmptyIgnore.AutoSize = True
        Me.EmptyIgnore.Location = New System.Drawing.Point(3, 3)
        Me.EmptyIgnore.Name = "EmptyIgnore"
        Me.EmptyIgnore.Size = New System.Drawing.Size(77, 17)
        Me.EmptyIgnore.TabIndex = 106
        Me.EmptyIgnore.TabStop = True
        Me.EmptyIgnore.Text = "Do nothing"
        Me.EmptyIgnore.UseVisualStyleBackColor = True
        '
        'EmptyDisable
        '
        Me.EmptyDisable.AutoSize = True
        Me.EmptyDisable.Location = New System.Drawing.Point(137, 3)
        Me.EmptyDisable.Name = "EmptyDisable"
        Me.EmptyDisable.Size = New System.Drawing.Size(78, 17)
        Me.EmptyDisable.TabIndex = 105
        Me.EmptyDisable.TabStop = True
        Me.EmptyDisable.Text = "Disable car"
        Me.EmptyDisable.UseVisualStyleBackColor = True
        '
        'EmptySlow
        '
        Me.EmptySlow.AutoSize = True
        Me.EmptySlow.Location = New System.Drawing.Point(271, 3)
        Me.EmptySlow.Name = "EmptySlow"
        Me.EmptySlow.Size = New System.Drawing.Size(147, 17)
        Me.EmptySlow.TabIndex = 104
        Me.EmptySlow.TabStop = True
        Me.EmptySlow.Text = "Slow car to pit lane speed"
        Me.EmptySlow.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(26, 125)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(59, 13)
        Me.Label43.TabIndex = 120
        Me.Label43.Text = "Out of fuel:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(265, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "Refuelling"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(435, 66)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(117, 13)
        Me.Label55.TabIndex = 118
        Me.Label55.Text = "seconds of zero throttle"
        '
        'RefuelTime
        '
        Me.RefuelTime.DecimalPlaces = 1
        Me.RefuelTime.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.RefuelTime.Location = New System.Drawing.Point(368, 64)
        Me.RefuelTime.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.RefuelTime.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.RefuelTime.Name = "RefuelTime"
        Me.RefuelTime.Size = New System.Drawing.Size(61, 20)
        Me.RefuelTime.TabIndex = 117
        Me.RefuelTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(265, 66)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(62, 13)
        Me.Label56.TabIndex = 116
        Me.Label56.Text = "Refuel after"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(435, 40)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(60, 13)
        Me.Label52.TabIndex = 115
        Me.Label52.Text = "per second"
        '
        'RefuelRate
        '
        Me.RefuelRate.Location = New System.Drawing.Point(368, 38)
        Me.RefuelRate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RefuelRate.Name = "RefuelRate"
        Me.RefuelRate.Size = New System.Drawing.Size(61, 20)
        Me.RefuelRate.TabIndex = 114
        Me.RefuelRate.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(265, 40)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(59, 13)
        Me.Label51.TabIndex = 113
        Me.Label51.Text = "Refuel rate"
        '
        'ATCEnabled
        '
        Me.ATCEnabled.AutoSize = True
        Me.ATCEnabled.Location = New System.Drawing.Point(29, 37)
        Me.ATCEnabled.Name = "ATCEnabled"
        Me.ATCEnabled.Size = New System.Drawing.Size(65, 17)
        Me.ATCEnabled.TabIndex = 112
        Me.ATCEnabled.Text = "Enabled"
        Me.ATCEnabled.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(96, 64)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(117, 13)
        Me.Label54.TabIndex = 111
        Me.Label54.Text = "seconds of zero throttle"
        '
        'AutoTrackCallTime
        '
        Me.AutoTrackCallTime.DecimalPlaces = 1
        Me.AutoTrackCallTime.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.AutoTrackCallTime.Location = New System.Drawing.Point(29, 62)
        Me.AutoTrackCallTime.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.AutoTrackCallTime.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.AutoTrackCallTime.Name = "AutoTrackCallTime"
        Me.AutoTrackCallTime.Size = New System.Drawing.Size(61, 20)
        Me.AutoTrackCallTime.TabIndex = 110
        Me.AutoTrackCallTime.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(26, 17)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(125, 13)
        Me.Label53.TabIndex = 109
        Me.Label53.Text = "Automatic Track Call"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(26, 248)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(57, 13)
        Me.Label50.TabIndex = 108
        Me.Label50.Text = "Track call:"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.TrackcallRefuel)
        Me.Panel8.Controls.Add(Me.TrackCall1)
        Me.Panel8.Controls.Add(Me.TrackCall0)
        Me.Panel8.Location = New System.Drawing.Point(131, 243)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(429, 25)
        Me.Panel8.TabIndex = 107
        '
        'TrackcallRefuel
        '
        Me.TrackcallRefuel.AutoSize = True
        Me.TrackcallRefuel.Location = New System.Drawing.Point(271, 4)
        Me.TrackcallRefuel.Name = "TrackcallRefuel"
        Me.TrackcallRefuel.Size = New System.Drawing.Size(96, 17)
        Me.TrackcallRefuel.TabIndex = 107
        Me.TrackcallRefuel.Text = "Allow refuelling"
        Me.TrackcallRefuel.UseVisualStyleBackColor = True
        '
        'TrackCall1
        '
        Me.TrackCall1.AutoSize = True
        Me.TrackCall1.Location = New System.Drawing.Point(137, 3)
        Me.TrackCall1.Name = "TrackCall1"
        Me.TrackCall1.Size = New System.Drawing.Size(111, 17)
        Me.TrackCall1.TabIndex = 106
        Me.TrackCall1.TabStop = True
        Me.TrackCall1.Text = "Impose speed limit"
        Me.TrackCall1.UseVisualStyleBackColor = True
        '
        'TrackCall0
        '
        Me.TrackCall0.AutoSize = True
        Me.TrackCall0.Location = New System.Drawing.Point(3, 3)
        Me.TrackCall0.Name = "TrackCall0"
        Me.TrackCall0.Size = New System.Drawing.Size(83, 17)
        Me.TrackCall0.TabIndex = 105
        Me.TrackCall0.TabStop = True
        Me.TrackCall0.Text = "Stop all cars"
        Me.TrackCall0.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(26, 217)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(57, 13)
        Me.Label49.TabIndex = 89
        Me.Label49.Text = "Race end:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(26, 186)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(61, 13)
        Me.Label48.TabIndex = 88
        Me.Label48.Text = "End power:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(26, 155)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(64, 13)
        Me.Label47.TabIndex = 87
        Me.Label47.Text = "Start power:"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.LastLap1)
        Me.Panel10.Controls.Add(Me.LastLap0)
        Me.Panel10.Location = New System.Drawing.Point(131, 212)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(429, 25)
        Me.Panel10.TabIndex = 2
        '
        'LastLap1
        '
        Me.LastLap1.AutoSize = True
        Me.LastLap1.Location = New System.Drawing.Point(137, 3)
        Me.LastLap1.Name = "LastLap1"
        Me.LastLap1.Size = New System.Drawing.Size(104, 17)
        Me.LastLap1.TabIndex = 106
        Me.LastLap1.TabStop = True
        Me.LastLap1.Text = "End on same lap"
        Me.LastLap1.UseVisualStyleBackColor = True
        '
        'LastLap0
        '
        Me.LastLap0.AutoSize = True
        Me.LastLap0.Location = New System.Drawing.Point(3, 3)
        Me.LastLap0.Name = "LastLap0"
        Me.LastLap0.Size = New System.Drawing.Size(95, 17)
        Me.LastLap0.TabIndex = 105
        Me.LastLap0.TabStop = True
        Me.LastLap0.Text = "End on last lap"
        Me.LastLap0.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.PowerStart1)
        Me.Panel6.Controls.Add(Me.PowerStart0)
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Location = New System.Drawing.Point(131, 150)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(429, 25)
        Me.Panel6.TabIndex = 1
        '
        'PowerStart1
        '
        Me.PowerStart1.AutoSize = True
        Me.PowerStart1.Location = New System.Drawing.Point(137, 3)
        Me.PowerStart1.Name = "PowerStart1"
        Me.PowerStart1.Size = New System.Drawing.Size(105, 17)
        Me.PowerStart1.TabIndex = 106
        Me.PowerStart1.TabStop = True
        Me.PowerStart1.Text = "Power on at start"
        Me.PowerStart1.UseVisualStyleBackColor = True
        '
        'PowerStart0
        '
        Me.PowerStart0.AutoSize = True
        Me.PowerStart0.Location = New System.Drawing.Point(3, 3)
        Me.PowerStart0.Name = "PowerStart0"
        Me.PowerStart0.Size = New System.Drawing.Size(105, 17)
        Me.PowerStart0.TabIndex = 105
        Me.PowerStart0.TabStop = True
        Me.PowerStart0.Text = "Power off at start"
        Me.PowerStart0.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Location = New System.Drawing.Point(0, 38)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(391, 32)
        Me.Panel7.TabIndex = 1
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.PowerEnd2)
        Me.Panel9.Controls.Add(Me.PowerEnd1)
        Me.Panel9.Controls.Add(Me.PowerEnd0)
        Me.Panel9.Location = New System.Drawing.Point(131, 181)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(429, 25)
        Me.Panel9.TabIndex = 1
        '
        'PowerEnd2
        '
        Me.PowerEnd2.AutoSize = True
        Me.PowerEnd2.Location = New System.Drawing.Point(271, 3)
        Me.PowerEnd2.Name = "PowerEnd2"
        Me.PowerEnd2.Size = New System.Drawing.Size(147, 17)
        Me.PowerEnd2.TabIndex = 107
        Me.PowerEnd2.TabStop = True
        Me.PowerEnd2.Text = "Normal power at race end"
        Me.PowerEnd2.UseVisualStyleBackColor = True
        '
        'PowerEnd1
        '
        Me.PowerEnd1.AutoSize = True
        Me.PowerEnd1.Location = New System.Drawing.Point(137, 3)
        Me.PowerEnd1.Name = "PowerEnd1"
        Me.PowerEnd1.Size = New System.Drawing.Size(128, 17)
        Me.PowerEnd1.TabIndex = 106
        Me.PowerEnd1.TabStop = True
        Me.PowerEnd1.Text = "Slow cars at race end"
        Me.PowerEnd1.UseVisualStyleBackColor = True
        '
        'PowerEnd0
        '
        Me.PowerEnd0.AutoSize = True
        Me.PowerEnd0.Location = New System.Drawing.Point(4, 3)
        Me.PowerEnd0.Name = "PowerEnd0"
        Me.PowerEnd0.Size = New System.Drawing.Size(127, 17)
        Me.PowerEnd0.TabIndex = 105
        Me.PowerEnd0.TabStop = True
        Me.PowerEnd0.Text = "Stop cars at race end"
        Me.PowerEnd0.UseVisualStyleBackColor = True
        '
        'LightsTab
        '
        Me.LightsTab.Controls.Add(Me.LightPort)
        Me.LightsTab.Controls.Add(Me.Label69)
        Me.LightsTab.Controls.Add(Me.Label60)
        Me.LightsTab.Controls.Add(Me.Label32)
        Me.LightsTab.Controls.Add(Me.Red2)
        Me.LightsTab.Controls.Add(Me.Red3)
        Me.LightsTab.Controls.Add(Me.Red4)
        Me.LightsTab.Controls.Add(Me.Red5)
        Me.LightsTab.Controls.Add(Me.Green)
        Me.LightsTab.Controls.Add(Me.Amber)
        Me.LightsTab.Controls.Add(Me.Red1)
        Me.LightsTab.Controls.Add(Me.Label31)
        Me.LightsTab.Controls.Add(Me.Label30)
        Me.LightsTab.Controls.Add(Me.Label29)
        Me.LightsTab.Controls.Add(Me.Label28)
        Me.LightsTab.Controls.Add(Me.Label27)
        Me.LightsTab.Controls.Add(Me.Label23)
        Me.LightsTab.Controls.Add(Me.Label22)
        Me.LightsTab.Controls.Add(Me.LightInterface)
        Me.LightsTab.Controls.Add(Me.Label20)
        Me.LightsTab.Location = New System.Drawing.Point(4, 22)
        Me.LightsTab.Name = "LightsTab"
        Me.LightsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.LightsTab.Size = New System.Drawing.Size(582, 308)
        Me.LightsTab.TabIndex = 2
        Me.LightsTab.Text = "Lights"
        Me.LightsTab.UseVisualStyleBackColor = True
        '
        'LightPort
        '
        Me.LightPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LightPort.FormattingEnabled = True
        Me.LightPort.Location = New System.Drawing.Point(98, 51)
        Me.LightPort.Name = "LightPort"
        Me.LightPort.Size = New System.Drawing.Size(100, 21)
        Me.LightPort.TabIndex = 23
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(28, 54)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(26, 13)
        Me.Label69.TabIndex = 22
        Me.Label69.Text = "Port"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(313, 96)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(60, 13)
        Me.Label60.TabIndex = 21
        Me.Label60.Text = "Pin number"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(95, 96)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(60, 13)
        Me.Label32.TabIndex = 17
        Me.Label32.Text = "Pin number"
        '
        'Red2
        '
        Me.Red2.Location = New System.Drawing.Point(316, 138)
        Me.Red2.Name = "Red2"
        Me.Red2.Size = New System.Drawing.Size(68, 20)
        Me.Red2.TabIndex = 16
        '
        'Red3
        '
        Me.Red3.Location = New System.Drawing.Point(316, 164)
        Me.Red3.Name = "Red3"
        Me.Red3.Size = New System.Drawing.Size(68, 20)
        Me.Red3.TabIndex = 15
        '
        'Red4
        '
        Me.Red4.Location = New System.Drawing.Point(316, 190)
        Me.Red4.Name = "Red4"
        Me.Red4.Size = New System.Drawing.Size(68, 20)
        Me.Red4.TabIndex = 14
        '
        'Red5
        '
        Me.Red5.Location = New System.Drawing.Point(316, 216)
        Me.Red5.Name = "Red5"
        Me.Red5.Size = New System.Drawing.Size(68, 20)
        Me.Red5.TabIndex = 13
        '
        'Green
        '
        Me.Green.Location = New System.Drawing.Point(99, 138)
        Me.Green.Name = "Green"
        Me.Green.Size = New System.Drawing.Size(68, 20)
        Me.Green.TabIndex = 12
        '
        'Amber
        '
        Me.Amber.Location = New System.Drawing.Point(98, 112)
        Me.Amber.Name = "Amber"
        Me.Amber.Size = New System.Drawing.Size(68, 20)
        Me.Amber.TabIndex = 11
        '
        'Red1
        '
        Me.Red1.Location = New System.Drawing.Point(316, 112)
        Me.Red1.Name = "Red1"
        Me.Red1.Size = New System.Drawing.Size(68, 20)
        Me.Red1.TabIndex = 10
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(245, 166)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(43, 13)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "Red #3"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(245, 192)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(43, 13)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Red #4"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(245, 218)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(43, 13)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "Red #5"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(28, 140)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(36, 13)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Green"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(27, 114)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(37, 13)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "Amber"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(245, 140)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(43, 13)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "Red #2"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(245, 114)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 13)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Red #1"
        '
        'LightInterface
        '
        Me.LightInterface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LightInterface.FormattingEnabled = True
        Me.LightInterface.Location = New System.Drawing.Point(98, 24)
        Me.LightInterface.Name = "LightInterface"
        Me.LightInterface.Size = New System.Drawing.Size(286, 21)
        Me.LightInterface.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(27, 27)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(49, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Interface"
        '
        'SoundsTab
        '
        Me.SoundsTab.Controls.Add(Me.Label13)
        Me.SoundsTab.Controls.Add(Me.SoundAlarm)
        Me.SoundsTab.Controls.Add(Me.SoundQlyFinish)
        Me.SoundsTab.Controls.Add(Me.SoundRaceExit)
        Me.SoundsTab.Controls.Add(Me.SoundPitGo)
        Me.SoundsTab.Controls.Add(Me.SoundPitStop)
        Me.SoundsTab.Controls.Add(Me.SoundPitlane)
        Me.SoundsTab.Controls.Add(Me.SoundFantastic)
        Me.SoundsTab.Controls.Add(Me.SoundLap)
        Me.SoundsTab.Controls.Add(Me.SoundLeading)
        Me.SoundsTab.Controls.Add(Me.SoundWinner)
        Me.SoundsTab.Controls.Add(Me.SoundGo)
        Me.SoundsTab.Controls.Add(Me.Label42)
        Me.SoundsTab.Controls.Add(Me.Label41)
        Me.SoundsTab.Controls.Add(Me.Label40)
        Me.SoundsTab.Controls.Add(Me.Label39)
        Me.SoundsTab.Controls.Add(Me.Label38)
        Me.SoundsTab.Controls.Add(Me.Label37)
        Me.SoundsTab.Controls.Add(Me.Label36)
        Me.SoundsTab.Controls.Add(Me.Label35)
        Me.SoundsTab.Controls.Add(Me.Label34)
        Me.SoundsTab.Controls.Add(Me.Label33)
        Me.SoundsTab.Location = New System.Drawing.Point(4, 22)
        Me.SoundsTab.Name = "SoundsTab"
        Me.SoundsTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SoundsTab.Size = New System.Drawing.Size(582, 308)
        Me.SoundsTab.TabIndex = 3
        Me.SoundsTab.Text = "Sounds"
        Me.SoundsTab.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(26, 272)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Track call"
        '
        'SoundAlarm
        '
        Me.SoundAlarm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundAlarm.FormattingEnabled = True
        Me.SoundAlarm.Location = New System.Drawing.Point(138, 269)
        Me.SoundAlarm.Name = "SoundAlarm"
        Me.SoundAlarm.Size = New System.Drawing.Size(347, 21)
        Me.SoundAlarm.TabIndex = 21
        '
        'SoundQlyFinish
        '
        Me.SoundQlyFinish.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundQlyFinish.FormattingEnabled = True
        Me.SoundQlyFinish.Location = New System.Drawing.Point(138, 242)
        Me.SoundQlyFinish.Name = "SoundQlyFinish"
        Me.SoundQlyFinish.Size = New System.Drawing.Size(347, 21)
        Me.SoundQlyFinish.TabIndex = 20
        '
        'SoundRaceExit
        '
        Me.SoundRaceExit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundRaceExit.FormattingEnabled = True
        Me.SoundRaceExit.Location = New System.Drawing.Point(138, 217)
        Me.SoundRaceExit.Name = "SoundRaceExit"
        Me.SoundRaceExit.Size = New System.Drawing.Size(347, 21)
        Me.SoundRaceExit.TabIndex = 19
        '
        'SoundPitGo
        '
        Me.SoundPitGo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundPitGo.FormattingEnabled = True
        Me.SoundPitGo.Location = New System.Drawing.Point(138, 192)
        Me.SoundPitGo.Name = "SoundPitGo"
        Me.SoundPitGo.Size = New System.Drawing.Size(347, 21)
        Me.SoundPitGo.TabIndex = 18
        '
        'SoundPitStop
        '
        Me.SoundPitStop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundPitStop.FormattingEnabled = True
        Me.SoundPitStop.Location = New System.Drawing.Point(138, 142)
        Me.SoundPitStop.Name = "SoundPitStop"
        Me.SoundPitStop.Size = New System.Drawing.Size(347, 21)
        Me.SoundPitStop.TabIndex = 17
        '
        'SoundPitlane
        '
        Me.SoundPitlane.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundPitlane.FormattingEnabled = True
        Me.SoundPitlane.Location = New System.Drawing.Point(138, 167)
        Me.SoundPitlane.Name = "SoundPitlane"
        Me.SoundPitlane.Size = New System.Drawing.Size(347, 21)
        Me.SoundPitlane.TabIndex = 16
        '
        'SoundFantastic
        '
        Me.SoundFantastic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundFantastic.FormattingEnabled = True
        Me.SoundFantastic.Location = New System.Drawing.Point(138, 117)
        Me.SoundFantastic.Name = "SoundFantastic"
        Me.SoundFantastic.Size = New System.Drawing.Size(347, 21)
        Me.SoundFantastic.TabIndex = 15
        '
        'SoundLap
        '
        Me.SoundLap.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundLap.FormattingEnabled = True
        Me.SoundLap.Location = New System.Drawing.Point(138, 92)
        Me.SoundLap.Name = "SoundLap"
        Me.SoundLap.Size = New System.Drawing.Size(347, 21)
        Me.SoundLap.TabIndex = 14
        '
        'SoundLeading
        '
        Me.SoundLeading.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundLeading.FormattingEnabled = True
        Me.SoundLeading.Location = New System.Drawing.Point(138, 67)
        Me.SoundLeading.Name = "SoundLeading"
        Me.SoundLeading.Size = New System.Drawing.Size(347, 21)
        Me.SoundLeading.TabIndex = 13
        '
        'SoundWinner
        '
        Me.SoundWinner.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundWinner.FormattingEnabled = True
        Me.SoundWinner.Location = New System.Drawing.Point(138, 42)
        Me.SoundWinner.Name = "SoundWinner"
        Me.SoundWinner.Size = New System.Drawing.Size(347, 21)
        Me.SoundWinner.TabIndex = 12
        '
        'SoundGo
        '
        Me.SoundGo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SoundGo.FormattingEnabled = True
        Me.SoundGo.Location = New System.Drawing.Point(138, 17)
        Me.SoundGo.Name = "SoundGo"
        Me.SoundGo.Size = New System.Drawing.Size(347, 21)
        Me.SoundGo.TabIndex = 11
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(26, 220)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(56, 13)
        Me.Label42.TabIndex = 10
        Me.Label42.Text = "Out of fuel"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(26, 245)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(54, 13)
        Me.Label41.TabIndex = 9
        Me.Label41.Text = "Race end"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(26, 195)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(54, 13)
        Me.Label40.TabIndex = 8
        Me.Label40.Text = "Pitlane go"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(26, 170)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(65, 13)
        Me.Label39.TabIndex = 7
        Me.Label39.Text = "Pitlane entry"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(26, 145)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(67, 13)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "Fuel warning"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(26, 95)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(59, 13)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "Lap normal"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(26, 120)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(58, 13)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "Fastest lap"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(26, 70)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(62, 13)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "Lap leading"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(26, 45)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(41, 13)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "Winner"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(26, 20)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(29, 13)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "Start"
        '
        'PenaltyTab
        '
        Me.PenaltyTab.Controls.Add(Me.Label68)
        Me.PenaltyTab.Controls.Add(Me.PenaltyAllowRefuel)
        Me.PenaltyTab.Controls.Add(Me.Label66)
        Me.PenaltyTab.Controls.Add(Me.Penalty3Time)
        Me.PenaltyTab.Controls.Add(Me.Penalty3Action)
        Me.PenaltyTab.Controls.Add(Me.Label67)
        Me.PenaltyTab.Controls.Add(Me.Label64)
        Me.PenaltyTab.Controls.Add(Me.Label63)
        Me.PenaltyTab.Controls.Add(Me.Label62)
        Me.PenaltyTab.Controls.Add(Me.Penalty3EndAmt)
        Me.PenaltyTab.Controls.Add(Me.Penalty2EndAmt)
        Me.PenaltyTab.Controls.Add(Me.Penalty1EndAmt)
        Me.PenaltyTab.Controls.Add(Me.Label61)
        Me.PenaltyTab.Controls.Add(Me.Label59)
        Me.PenaltyTab.Controls.Add(Me.Label58)
        Me.PenaltyTab.Controls.Add(Me.Label57)
        Me.PenaltyTab.Controls.Add(Me.Penalty3Slow)
        Me.PenaltyTab.Controls.Add(Me.Panel2)
        Me.PenaltyTab.Controls.Add(Me.Label46)
        Me.PenaltyTab.Controls.Add(Me.Label45)
        Me.PenaltyTab.Controls.Add(Me.Label44)
        Me.PenaltyTab.Controls.Add(Me.Penalty1Time)
        Me.PenaltyTab.Controls.Add(Me.Penalty2Time)
        Me.PenaltyTab.Controls.Add(Me.Penalty2Action)
        Me.PenaltyTab.Controls.Add(Me.Penalty1Action)
        Me.PenaltyTab.Controls.Add(Me.Label26)
        Me.PenaltyTab.Controls.Add(Me.Label25)
        Me.PenaltyTab.Controls.Add(Me.Label24)
        Me.PenaltyTab.Controls.Add(Me.Label19)
        Me.PenaltyTab.Controls.Add(Me.PenaltyTrackCallOvertaking)
        Me.PenaltyTab.Controls.Add(Me.PenaltyMarshall)
        Me.PenaltyTab.Controls.Add(Me.PenaltyPitSpeeding)
        Me.PenaltyTab.Controls.Add(Me.PenaltyTrackCall)
        Me.PenaltyTab.Controls.Add(Me.PenaltyFalseStart)
        Me.PenaltyTab.Location = New System.Drawing.Point(4, 22)
        Me.PenaltyTab.Name = "PenaltyTab"
        Me.PenaltyTab.Padding = New System.Windows.Forms.Padding(3)
        Me.PenaltyTab.Size = New System.Drawing.Size(582, 308)
        Me.PenaltyTab.TabIndex = 7
        Me.PenaltyTab.Text = "Penalties"
        Me.PenaltyTab.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(206, 122)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(107, 13)
        Me.Label68.TabIndex = 138
        Me.Label68.Text = "Penalty Refueling"
        '
        'PenaltyAllowRefuel
        '
        Me.PenaltyAllowRefuel.AutoSize = True
        Me.PenaltyAllowRefuel.Location = New System.Drawing.Point(209, 148)
        Me.PenaltyAllowRefuel.Name = "PenaltyAllowRefuel"
        Me.PenaltyAllowRefuel.Size = New System.Drawing.Size(215, 17)
        Me.PenaltyAllowRefuel.TabIndex = 137
        Me.PenaltyAllowRefuel.Text = "Allow refueling when a car has penalties"
        Me.PenaltyAllowRefuel.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(504, 95)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(47, 13)
        Me.Label66.TabIndex = 136
        Me.Label66.Text = "seconds"
        '
        'Penalty3Time
        '
        Me.Penalty3Time.Location = New System.Drawing.Point(451, 93)
        Me.Penalty3Time.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.Penalty3Time.Name = "Penalty3Time"
        Me.Penalty3Time.Size = New System.Drawing.Size(47, 20)
        Me.Penalty3Time.TabIndex = 135
        '
        'Penalty3Action
        '
        Me.Penalty3Action.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Penalty3Action.FormattingEnabled = True
        Me.Penalty3Action.Location = New System.Drawing.Point(330, 92)
        Me.Penalty3Action.Name = "Penalty3Action"
        Me.Penalty3Action.Size = New System.Drawing.Size(115, 21)
        Me.Penalty3Action.TabIndex = 134
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(206, 95)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(119, 13)
        Me.Label67.TabIndex = 133
        Me.Label67.Text = "Remove 3rd penalty by:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(398, 255)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(47, 13)
        Me.Label64.TabIndex = 132
        Me.Label64.Text = "seconds"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(398, 229)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(47, 13)
        Me.Label63.TabIndex = 131
        Me.Label63.Text = "seconds"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(398, 203)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(47, 13)
        Me.Label62.TabIndex = 130
        Me.Label62.Text = "seconds"
        '
        'Penalty3EndAmt
        '
        Me.Penalty3EndAmt.DecimalPlaces = 1
        Me.Penalty3EndAmt.Location = New System.Drawing.Point(337, 253)
        Me.Penalty3EndAmt.Name = "Penalty3EndAmt"
        Me.Penalty3EndAmt.Size = New System.Drawing.Size(55, 20)
        Me.Penalty3EndAmt.TabIndex = 129
        '
        'Penalty2EndAmt
        '
        Me.Penalty2EndAmt.DecimalPlaces = 1
        Me.Penalty2EndAmt.Location = New System.Drawing.Point(337, 227)
        Me.Penalty2EndAmt.Name = "Penalty2EndAmt"
        Me.Penalty2EndAmt.Size = New System.Drawing.Size(55, 20)
        Me.Penalty2EndAmt.TabIndex = 128
        '
        'Penalty1EndAmt
        '
        Me.Penalty1EndAmt.DecimalPlaces = 1
        Me.Penalty1EndAmt.Location = New System.Drawing.Point(337, 201)
        Me.Penalty1EndAmt.Name = "Penalty1EndAmt"
        Me.Penalty1EndAmt.Size = New System.Drawing.Size(55, 20)
        Me.Penalty1EndAmt.TabIndex = 127
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(206, 255)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(100, 13)
        Me.Label61.TabIndex = 126
        Me.Label61.Text = "For 3 penalties add:"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(206, 229)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(100, 13)
        Me.Label59.TabIndex = 125
        Me.Label59.Text = "For 2 penalties add:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(206, 203)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(92, 13)
        Me.Label58.TabIndex = 124
        Me.Label58.Text = "For 1 penalty add:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(206, 180)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(79, 13)
        Me.Label57.TabIndex = 123
        Me.Label57.Text = "At Race End"
        '
        'Penalty3Slow
        '
        Me.Penalty3Slow.AutoSize = True
        Me.Penalty3Slow.Location = New System.Drawing.Point(29, 279)
        Me.Penalty3Slow.Name = "Penalty3Slow"
        Me.Penalty3Slow.Size = New System.Drawing.Size(87, 17)
        Me.Penalty3Slow.TabIndex = 122
        Me.Penalty3Slow.Text = "Slow running"
        Me.Penalty3Slow.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Penalty3EffectDisqualified)
        Me.Panel2.Controls.Add(Me.Penalty3EffectNone)
        Me.Panel2.Controls.Add(Me.Penalty3EffectNoLaps)
        Me.Panel2.Location = New System.Drawing.Point(23, 196)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(132, 77)
        Me.Panel2.TabIndex = 121
        '
        'Penalty3EffectDisqualified
        '
        Me.Penalty3EffectDisqualified.AutoSize = True
        Me.Penalty3EffectDisqualified.Location = New System.Drawing.Point(6, 57)
        Me.Penalty3EffectDisqualified.Name = "Penalty3EffectDisqualified"
        Me.Penalty3EffectDisqualified.Size = New System.Drawing.Size(79, 17)
        Me.Penalty3EffectDisqualified.TabIndex = 2
        Me.Penalty3EffectDisqualified.TabStop = True
        Me.Penalty3EffectDisqualified.Text = "Disqualified"
        Me.Penalty3EffectDisqualified.UseVisualStyleBackColor = True
        '
        'Penalty3EffectNone
        '
        Me.Penalty3EffectNone.AutoSize = True
        Me.Penalty3EffectNone.Location = New System.Drawing.Point(6, 5)
        Me.Penalty3EffectNone.Name = "Penalty3EffectNone"
        Me.Penalty3EffectNone.Size = New System.Drawing.Size(69, 17)
        Me.Penalty3EffectNone.TabIndex = 0
        Me.Penalty3EffectNone.TabStop = True
        Me.Penalty3EffectNone.Text = "No effect"
        Me.Penalty3EffectNone.UseVisualStyleBackColor = True
        '
        'Penalty3EffectNoLaps
        '
        Me.Penalty3EffectNoLaps.AutoSize = True
        Me.Penalty3EffectNoLaps.Location = New System.Drawing.Point(6, 31)
        Me.Penalty3EffectNoLaps.Name = "Penalty3EffectNoLaps"
        Me.Penalty3EffectNoLaps.Size = New System.Drawing.Size(100, 17)
        Me.Penalty3EffectNoLaps.TabIndex = 1
        Me.Penalty3EffectNoLaps.TabStop = True
        Me.Penalty3EffectNoLaps.Text = "No lap counting"
        Me.Penalty3EffectNoLaps.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(26, 180)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(90, 13)
        Me.Label46.TabIndex = 120
        Me.Label46.Text = "On 3 Penalties"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(504, 68)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(47, 13)
        Me.Label45.TabIndex = 119
        Me.Label45.Text = "seconds"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(504, 41)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(47, 13)
        Me.Label44.TabIndex = 118
        Me.Label44.Text = "seconds"
        '
        'Penalty1Time
        '
        Me.Penalty1Time.Location = New System.Drawing.Point(451, 39)
        Me.Penalty1Time.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.Penalty1Time.Name = "Penalty1Time"
        Me.Penalty1Time.Size = New System.Drawing.Size(47, 20)
        Me.Penalty1Time.TabIndex = 117
        '
        'Penalty2Time
        '
        Me.Penalty2Time.Location = New System.Drawing.Point(451, 66)
        Me.Penalty2Time.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.Penalty2Time.Name = "Penalty2Time"
        Me.Penalty2Time.Size = New System.Drawing.Size(47, 20)
        Me.Penalty2Time.TabIndex = 116
        '
        'Penalty2Action
        '
        Me.Penalty2Action.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Penalty2Action.FormattingEnabled = True
        Me.Penalty2Action.Location = New System.Drawing.Point(330, 65)
        Me.Penalty2Action.Name = "Penalty2Action"
        Me.Penalty2Action.Size = New System.Drawing.Size(115, 21)
        Me.Penalty2Action.TabIndex = 115
        '
        'Penalty1Action
        '
        Me.Penalty1Action.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Penalty1Action.FormattingEnabled = True
        Me.Penalty1Action.Location = New System.Drawing.Point(330, 38)
        Me.Penalty1Action.Name = "Penalty1Action"
        Me.Penalty1Action.Size = New System.Drawing.Size(115, 21)
        Me.Penalty1Action.TabIndex = 114
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(206, 68)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(122, 13)
        Me.Label26.TabIndex = 113
        Me.Label26.Text = "Remove 2nd penalty by:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(206, 41)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(118, 13)
        Me.Label25.TabIndex = 112
        Me.Label25.Text = "Remove 1st penalty by:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(206, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(102, 13)
        Me.Label24.TabIndex = 111
        Me.Label24.Text = "Penalty Removal"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(26, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(109, 13)
        Me.Label19.TabIndex = 110
        Me.Label19.Text = "Enabled Penalties"
        '
        'PenaltyTrackCallOvertaking
        '
        Me.PenaltyTrackCallOvertaking.AutoSize = True
        Me.PenaltyTrackCallOvertaking.Location = New System.Drawing.Point(29, 121)
        Me.PenaltyTrackCallOvertaking.Name = "PenaltyTrackCallOvertaking"
        Me.PenaltyTrackCallOvertaking.Size = New System.Drawing.Size(126, 17)
        Me.PenaltyTrackCallOvertaking.TabIndex = 4
        Me.PenaltyTrackCallOvertaking.Text = "Track call overtaking"
        Me.PenaltyTrackCallOvertaking.UseVisualStyleBackColor = True
        '
        'PenaltyMarshall
        '
        Me.PenaltyMarshall.AutoSize = True
        Me.PenaltyMarshall.Location = New System.Drawing.Point(29, 148)
        Me.PenaltyMarshall.Name = "PenaltyMarshall"
        Me.PenaltyMarshall.Size = New System.Drawing.Size(130, 17)
        Me.PenaltyMarshall.TabIndex = 3
        Me.PenaltyMarshall.Text = "Race marshall applied"
        Me.PenaltyMarshall.UseVisualStyleBackColor = True
        '
        'PenaltyPitSpeeding
        '
        Me.PenaltyPitSpeeding.AutoSize = True
        Me.PenaltyPitSpeeding.Location = New System.Drawing.Point(29, 94)
        Me.PenaltyPitSpeeding.Name = "PenaltyPitSpeeding"
        Me.PenaltyPitSpeeding.Size = New System.Drawing.Size(104, 17)
        Me.PenaltyPitSpeeding.TabIndex = 2
        Me.PenaltyPitSpeeding.Text = "Pitlane speeding"
        Me.PenaltyPitSpeeding.UseVisualStyleBackColor = True
        '
        'PenaltyTrackCall
        '
        Me.PenaltyTrackCall.AutoSize = True
        Me.PenaltyTrackCall.Location = New System.Drawing.Point(29, 67)
        Me.PenaltyTrackCall.Name = "PenaltyTrackCall"
        Me.PenaltyTrackCall.Size = New System.Drawing.Size(113, 17)
        Me.PenaltyTrackCall.TabIndex = 1
        Me.PenaltyTrackCall.Text = "Starting track calls"
        Me.PenaltyTrackCall.UseVisualStyleBackColor = True
        '
        'PenaltyFalseStart
        '
        Me.PenaltyFalseStart.AutoSize = True
        Me.PenaltyFalseStart.Location = New System.Drawing.Point(29, 40)
        Me.PenaltyFalseStart.Name = "PenaltyFalseStart"
        Me.PenaltyFalseStart.Size = New System.Drawing.Size(79, 17)
        Me.PenaltyFalseStart.TabIndex = 0
        Me.PenaltyFalseStart.Text = "False starts"
        Me.PenaltyFalseStart.UseVisualStyleBackColor = True
        '
        'OtherTab
        '
        Me.OtherTab.Controls.Add(Me.Label73)
        Me.OtherTab.Controls.Add(Me.ScorpiusLocatorPort)
        Me.OtherTab.Controls.Add(Me.Label70)
        Me.OtherTab.Controls.Add(Me.WirelessReconnect)
        Me.OtherTab.Controls.Add(Me.Label18)
        Me.OtherTab.Controls.Add(Me.LapTowerPort)
        Me.OtherTab.Controls.Add(Me.Label17)
        Me.OtherTab.Controls.Add(Me.Label16)
        Me.OtherTab.Controls.Add(Me.ScorpiusChannel)
        Me.OtherTab.Controls.Add(Me.Label14)
        Me.OtherTab.Controls.Add(Me.Label15)
        Me.OtherTab.Controls.Add(Me.ScorpiusPort)
        Me.OtherTab.Controls.Add(Me.Label12)
        Me.OtherTab.Controls.Add(Me.Label11)
        Me.OtherTab.Controls.Add(Me.WirelessTimeout)
        Me.OtherTab.Controls.Add(Me.Label10)
        Me.OtherTab.Location = New System.Drawing.Point(4, 22)
        Me.OtherTab.Name = "OtherTab"
        Me.OtherTab.Padding = New System.Windows.Forms.Padding(3)
        Me.OtherTab.Size = New System.Drawing.Size(582, 308)
        Me.OtherTab.TabIndex = 6
        Me.OtherTab.Text = "Other"
        Me.OtherTab.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(27, 77)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(85, 13)
        Me.Label70.TabIndex = 110
        Me.Label70.Text = "Auto Reconnect"
        '
        'WirelessReconnect
        '
        Me.WirelessReconnect.AutoSize = True
        Me.WirelessReconnect.Location = New System.Drawing.Point(121, 77)
        Me.WirelessReconnect.Name = "WirelessReconnect"
        Me.WirelessReconnect.Size = New System.Drawing.Size(15, 14)
        Me.WirelessReconnect.TabIndex = 109
        Me.WirelessReconnect.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(27, 233)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(26, 13)
        Me.Label18.TabIndex = 108
        Me.Label18.Text = "Port"
        '
        'LapTowerPort
        '
        Me.LapTowerPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LapTowerPort.FormattingEnabled = True
        Me.LapTowerPort.Location = New System.Drawing.Point(121, 230)
        Me.LapTowerPort.Name = "LapTowerPort"
        Me.LapTowerPort.Size = New System.Drawing.Size(100, 21)
        Me.LapTowerPort.TabIndex = 107
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(27, 210)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(67, 13)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Lap Tower"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(27, 166)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(46, 13)
        Me.Label16.TabIndex = 105
        Me.Label16.Text = "Channel"
        '
        'ScorpiusChannel
        '
        Me.ScorpiusChannel.Location = New System.Drawing.Point(121, 164)
        Me.ScorpiusChannel.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.ScorpiusChannel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ScorpiusChannel.Name = "ScorpiusChannel"
        Me.ScorpiusChannel.Size = New System.Drawing.Size(68, 20)
        Me.ScorpiusChannel.TabIndex = 104
        Me.ScorpiusChannel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(27, 115)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 13)
        Me.Label14.TabIndex = 103
        Me.Label14.Text = "Scorpius Dongle"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(27, 140)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 102
        Me.Label15.Text = "Throttle Port"
        '
        'ScorpiusPort
        '
        Me.ScorpiusPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScorpiusPort.FormattingEnabled = True
        Me.ScorpiusPort.Location = New System.Drawing.Point(121, 137)
        Me.ScorpiusPort.Name = "ScorpiusPort"
        Me.ScorpiusPort.Size = New System.Drawing.Size(100, 21)
        Me.ScorpiusPort.TabIndex = 101
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(195, 52)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 99
        Me.Label12.Text = "minutes"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(27, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 13)
        Me.Label11.TabIndex = 98
        Me.Label11.Text = "Wireless Throttles"
        '
        'WirelessTimeout
        '
        Me.WirelessTimeout.Location = New System.Drawing.Point(121, 50)
        Me.WirelessTimeout.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.WirelessTimeout.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.WirelessTimeout.Name = "WirelessTimeout"
        Me.WirelessTimeout.Size = New System.Drawing.Size(68, 20)
        Me.WirelessTimeout.TabIndex = 13
        Me.WirelessTimeout.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(27, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "Idle timeout"
        '
        'ScorpiusLocatorPort
        '
        Me.ScorpiusLocatorPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ScorpiusLocatorPort.FormattingEnabled = True
        Me.ScorpiusLocatorPort.Location = New System.Drawing.Point(298, 137)
        Me.ScorpiusLocatorPort.Name = "ScorpiusLocatorPort"
        Me.ScorpiusLocatorPort.Size = New System.Drawing.Size(100, 21)
        Me.ScorpiusLocatorPort.TabIndex = 111
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(227, 140)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(65, 13)
        Me.Label73.TabIndex = 112
        Me.Label73.Text = "Locator Port"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(620, 386)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.Text = "Preferences"
        Me.TabControl1.ResumeLayout(False)
        Me.DisplayTab.ResumeLayout(False)
        Me.DisplayTab.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.ColourLayoutPanel.ResumeLayout(False)
        Me.ColourLayoutPanel.PerformLayout()
        Me.RaceOptionsTab.ResumeLayout(False)
        Me.RaceOptionsTab.PerformLayout()
        CType(Me.TrackCallDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.RefuelTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RefuelRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutoTrackCallTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.LightsTab.ResumeLayout(False)
        Me.LightsTab.PerformLayout()
        CType(Me.Red2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Green, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Amber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SoundsTab.ResumeLayout(False)
        Me.SoundsTab.PerformLayout()
        Me.PenaltyTab.ResumeLayout(False)
        Me.PenaltyTab.PerformLayout()
        CType(Me.Penalty3Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Penalty3EndAmt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Penalty2EndAmt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Penalty1EndAmt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.Penalty1Time, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Penalty2Time, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OtherTab.ResumeLayout(False)
        Me.OtherTab.PerformLayout()
        CType(Me.ScorpiusChannel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WirelessTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
