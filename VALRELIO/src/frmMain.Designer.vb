<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim AutoHideStripSkin1 As WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin = New WeifenLuo.WinFormsUI.Docking.AutoHideStripSkin()
        Dim DockPanelGradient1 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient1 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripSkin1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin = New WeifenLuo.WinFormsUI.Docking.DockPaneStripSkin()
        Dim DockPaneStripGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripGradient()
        Dim TabGradient2 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient2 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient3 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPaneStripToolWindowGradient1 As WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient = New WeifenLuo.WinFormsUI.Docking.DockPaneStripToolWindowGradient()
        Dim TabGradient4 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient5 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim DockPanelGradient3 As WeifenLuo.WinFormsUI.Docking.DockPanelGradient = New WeifenLuo.WinFormsUI.Docking.DockPanelGradient()
        Dim TabGradient6 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim TabGradient7 As WeifenLuo.WinFormsUI.Docking.TabGradient = New WeifenLuo.WinFormsUI.Docking.TabGradient()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DockPanelSkin1 As WeifenLuo.WinFormsUI.Docking.DockPanelSkin = New WeifenLuo.WinFormsUI.Docking.DockPanelSkin()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnalyticsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CarsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LeaderboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PaceEditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RaceManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThrottlesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TracksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.SystemLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VALRELIOWebsiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSFPortList = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.PBProToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.C7042ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.AnalogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DigitalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.AUXTransmitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripConnectButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripPLPortList = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.PitProToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.C7030ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.NoPitBeforeSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoPitUsingSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoPitAfterSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PitEntryBeforeSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PitEntryUsingSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PitEntryAfterSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PitEntryExitBeforeSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PitEntryExitAfterSFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripBurnFuelButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripCarPerformanceButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripRunPaceCarsButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripRecordButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripStopButton = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripDBLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripCurrentLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripPowerLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripCPULabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DockPanel = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.RedLED = New GALDALOR.Instruments.LED.LED()
        Me.ImageCollection1 = New GALDALOR.Instruments.Common.ImageCollection()
        Me.GreenLED = New GALDALOR.Instruments.LED.LED()
        Me.CommStatusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.LocatorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me.RedLED, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GreenLED, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ViewMenu, Me.ToolsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(878, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator1, Me.TraceToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        '
        'TraceToolStripMenuItem
        '
        Me.TraceToolStripMenuItem.Name = "TraceToolStripMenuItem"
        Me.TraceToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.TraceToolStripMenuItem.Text = "Trace..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(143, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem, Me.ToolStripSeparator9, Me.AnalyticsToolStripMenuItem, Me.CarsToolStripMenuItem, Me.DriversToolStripMenuItem, Me.LeaderboardToolStripMenuItem, Me.LocatorsToolStripMenuItem, Me.PaceEditToolStripMenuItem, Me.RaceManagerToolStripMenuItem, Me.ThrottlesToolStripMenuItem, Me.TimerToolStripMenuItem, Me.TracksToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(44, 20)
        Me.ViewMenu.Text = "&View"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ToolBarToolStripMenuItem.Text = "&Toolbar"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.StatusBarToolStripMenuItem.Text = "&Status Bar"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(149, 6)
        '
        'AnalyticsToolStripMenuItem
        '
        Me.AnalyticsToolStripMenuItem.Name = "AnalyticsToolStripMenuItem"
        Me.AnalyticsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AnalyticsToolStripMenuItem.Text = "Analytics"
        '
        'CarsToolStripMenuItem
        '
        Me.CarsToolStripMenuItem.Name = "CarsToolStripMenuItem"
        Me.CarsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CarsToolStripMenuItem.Text = "Cars"
        '
        'DriversToolStripMenuItem
        '
        Me.DriversToolStripMenuItem.Name = "DriversToolStripMenuItem"
        Me.DriversToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DriversToolStripMenuItem.Text = "Drivers"
        '
        'LeaderboardToolStripMenuItem
        '
        Me.LeaderboardToolStripMenuItem.Name = "LeaderboardToolStripMenuItem"
        Me.LeaderboardToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LeaderboardToolStripMenuItem.Text = "Leaderboard"
        '
        'PaceEditToolStripMenuItem
        '
        Me.PaceEditToolStripMenuItem.Name = "PaceEditToolStripMenuItem"
        Me.PaceEditToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PaceEditToolStripMenuItem.Text = "Pace Editor"
        '
        'RaceManagerToolStripMenuItem
        '
        Me.RaceManagerToolStripMenuItem.Name = "RaceManagerToolStripMenuItem"
        Me.RaceManagerToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RaceManagerToolStripMenuItem.Text = "Race Manager"
        '
        'ThrottlesToolStripMenuItem
        '
        Me.ThrottlesToolStripMenuItem.Name = "ThrottlesToolStripMenuItem"
        Me.ThrottlesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ThrottlesToolStripMenuItem.Text = "Throttles"
        '
        'TimerToolStripMenuItem
        '
        Me.TimerToolStripMenuItem.Name = "TimerToolStripMenuItem"
        Me.TimerToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TimerToolStripMenuItem.Text = "Timer"
        '
        'TracksToolStripMenuItem
        '
        Me.TracksToolStripMenuItem.Name = "TracksToolStripMenuItem"
        Me.TracksToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TracksToolStripMenuItem.Text = "Tracks"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripSeparator11, Me.SystemLogToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(48, 20)
        Me.ToolsMenu.Text = "&Tools"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(138, 6)
        '
        'SystemLogToolStripMenuItem
        '
        Me.SystemLogToolStripMenuItem.Name = "SystemLogToolStripMenuItem"
        Me.SystemLogToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SystemLogToolStripMenuItem.Text = "System log..."
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndexToolStripMenuItem, Me.VALRELIOWebsiteToolStripMenuItem, Me.UpdateToolStripMenuItem, Me.ToolStripSeparator8, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'VALRELIOWebsiteToolStripMenuItem
        '
        Me.VALRELIOWebsiteToolStripMenuItem.Image = My.Resources.Resources.WebIcon
        Me.VALRELIOWebsiteToolStripMenuItem.Name = "VALRELIOWebsiteToolStripMenuItem"
        Me.VALRELIOWebsiteToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.VALRELIOWebsiteToolStripMenuItem.Text = "VALRELIO Website ..."
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.UpdateToolStripMenuItem.Text = "Check for updates ..."
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(179, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.AboutToolStripMenuItem.Text = "&About ..."
        '
        'ToolStrip
        '
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSFPortList, Me.ToolStripDropDownButton2, Me.ToolStripConnectButton, Me.ToolStripSeparator5, Me.ToolStripLabel2, Me.ToolStripPLPortList, Me.ToolStripDropDownButton1, Me.ToolStripSeparator2, Me.ToolStripBurnFuelButton, Me.ToolStripCarPerformanceButton, Me.ToolStripRunPaceCarsButton, Me.ToolStripSeparator4, Me.ToolStripRecordButton, Me.ToolStripStopButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(878, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(89, 22)
        Me.ToolStripLabel1.Text = "Powerbase Port"
        '
        'ToolStripSFPortList
        '
        Me.ToolStripSFPortList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripSFPortList.Name = "ToolStripSFPortList"
        Me.ToolStripSFPortList.Size = New System.Drawing.Size(110, 25)
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PBProToolStripMenuItem, Me.C7042ToolStripMenuItem, Me.ToolStripSeparator7, Me.AnalogToolStripMenuItem, Me.DigitalToolStripMenuItem, Me.ToolStripSeparator10, Me.AUXTransmitToolStripMenuItem})
        Me.ToolStripDropDownButton2.Image = My.Resources.Resources.FlagIcon
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton2.Text = "Select main powerbase type"
        '
        'PBProToolStripMenuItem
        '
        Me.PBProToolStripMenuItem.Name = "PBProToolStripMenuItem"
        Me.PBProToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.PBProToolStripMenuItem.Text = "PB Pro"
        '
        'C7042ToolStripMenuItem
        '
        Me.C7042ToolStripMenuItem.Name = "C7042ToolStripMenuItem"
        Me.C7042ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.C7042ToolStripMenuItem.Text = "C7042"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(144, 6)
        '
        'AnalogToolStripMenuItem
        '
        Me.AnalogToolStripMenuItem.Name = "AnalogToolStripMenuItem"
        Me.AnalogToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.AnalogToolStripMenuItem.Text = "Analog"
        '
        'DigitalToolStripMenuItem
        '
        Me.DigitalToolStripMenuItem.Name = "DigitalToolStripMenuItem"
        Me.DigitalToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.DigitalToolStripMenuItem.Text = "Digital"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(144, 6)
        '
        'AUXTransmitToolStripMenuItem
        '
        Me.AUXTransmitToolStripMenuItem.Name = "AUXTransmitToolStripMenuItem"
        Me.AUXTransmitToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.AUXTransmitToolStripMenuItem.Text = "AUX Transmit"
        '
        'ToolStripConnectButton
        '
        Me.ToolStripConnectButton.CheckOnClick = True
        Me.ToolStripConnectButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripConnectButton.Image = My.Resources.Resources.ConnectIcon
        Me.ToolStripConnectButton.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripConnectButton.Name = "ToolStripConnectButton"
        Me.ToolStripConnectButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripConnectButton.Text = "ToolStripButton1"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(74, 22)
        Me.ToolStripLabel2.Text = "Pit Lane Port"
        '
        'ToolStripPLPortList
        '
        Me.ToolStripPLPortList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripPLPortList.Name = "ToolStripPLPortList"
        Me.ToolStripPLPortList.Size = New System.Drawing.Size(110, 25)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PitProToolStripMenuItem, Me.C7030ToolStripMenuItem, Me.ToolStripSeparator6, Me.NoPitBeforeSFToolStripMenuItem, Me.NoPitUsingSFToolStripMenuItem, Me.NoPitAfterSFToolStripMenuItem, Me.PitEntryBeforeSFToolStripMenuItem, Me.PitEntryUsingSFToolStripMenuItem, Me.PitEntryAfterSFToolStripMenuItem, Me.PitEntryExitBeforeSFToolStripMenuItem, Me.PitEntryExitAfterSFToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = My.Resources.Resources.FlagIcon
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.ToolTipText = "Select pit lane type"
        '
        'PitProToolStripMenuItem
        '
        Me.PitProToolStripMenuItem.Name = "PitProToolStripMenuItem"
        Me.PitProToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PitProToolStripMenuItem.Text = "Pit-Pro"
        '
        'C7030ToolStripMenuItem
        '
        Me.C7030ToolStripMenuItem.Name = "C7030ToolStripMenuItem"
        Me.C7030ToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.C7030ToolStripMenuItem.Text = "C7030"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(238, 6)
        '
        'NoPitBeforeSFToolStripMenuItem
        '
        Me.NoPitBeforeSFToolStripMenuItem.Name = "NoPitBeforeSFToolStripMenuItem"
        Me.NoPitBeforeSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.NoPitBeforeSFToolStripMenuItem.Text = "No Pit Sensors : Exit Before Start"
        '
        'NoPitUsingSFToolStripMenuItem
        '
        Me.NoPitUsingSFToolStripMenuItem.Name = "NoPitUsingSFToolStripMenuItem"
        Me.NoPitUsingSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.NoPitUsingSFToolStripMenuItem.Text = "No Pit Sensors : Exit Using Start"
        '
        'NoPitAfterSFToolStripMenuItem
        '
        Me.NoPitAfterSFToolStripMenuItem.Name = "NoPitAfterSFToolStripMenuItem"
        Me.NoPitAfterSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.NoPitAfterSFToolStripMenuItem.Text = "No Pit Sensors : Exit After Start"
        '
        'PitEntryBeforeSFToolStripMenuItem
        '
        Me.PitEntryBeforeSFToolStripMenuItem.Name = "PitEntryBeforeSFToolStripMenuItem"
        Me.PitEntryBeforeSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PitEntryBeforeSFToolStripMenuItem.Text = "Pit Entry Only : Exit Before Start"
        '
        'PitEntryUsingSFToolStripMenuItem
        '
        Me.PitEntryUsingSFToolStripMenuItem.Name = "PitEntryUsingSFToolStripMenuItem"
        Me.PitEntryUsingSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PitEntryUsingSFToolStripMenuItem.Text = "Pit Entry Only : Exit Using Start"
        '
        'PitEntryAfterSFToolStripMenuItem
        '
        Me.PitEntryAfterSFToolStripMenuItem.Name = "PitEntryAfterSFToolStripMenuItem"
        Me.PitEntryAfterSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PitEntryAfterSFToolStripMenuItem.Text = "Pit Entry Only : Exit After Start"
        '
        'PitEntryExitBeforeSFToolStripMenuItem
        '
        Me.PitEntryExitBeforeSFToolStripMenuItem.Name = "PitEntryExitBeforeSFToolStripMenuItem"
        Me.PitEntryExitBeforeSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PitEntryExitBeforeSFToolStripMenuItem.Text = "Pit Entry + Exit : Exit Before Start"
        '
        'PitEntryExitAfterSFToolStripMenuItem
        '
        Me.PitEntryExitAfterSFToolStripMenuItem.Name = "PitEntryExitAfterSFToolStripMenuItem"
        Me.PitEntryExitAfterSFToolStripMenuItem.Size = New System.Drawing.Size(241, 22)
        Me.PitEntryExitAfterSFToolStripMenuItem.Text = "Pit Entry + Exit : Exit After Start"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripBurnFuelButton
        '
        Me.ToolStripBurnFuelButton.CheckOnClick = True
        Me.ToolStripBurnFuelButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripBurnFuelButton.Image = My.Resources.Resources.Fuel
        Me.ToolStripBurnFuelButton.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripBurnFuelButton.Name = "ToolStripBurnFuelButton"
        Me.ToolStripBurnFuelButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripBurnFuelButton.Text = "Cars burn fuel"
        '
        'ToolStripCarPerformanceButton
        '
        Me.ToolStripCarPerformanceButton.CheckOnClick = True
        Me.ToolStripCarPerformanceButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripCarPerformanceButton.Image = My.Resources.Resources.PerformanceIcon
        Me.ToolStripCarPerformanceButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripCarPerformanceButton.Name = "ToolStripCarPerformanceButton"
        Me.ToolStripCarPerformanceButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripCarPerformanceButton.Text = "Fuel load affects a car's performance"
        '
        'ToolStripRunPaceCarsButton
        '
        Me.ToolStripRunPaceCarsButton.CheckOnClick = True
        Me.ToolStripRunPaceCarsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripRunPaceCarsButton.Image = My.Resources.Resources.RunPaceCars
        Me.ToolStripRunPaceCarsButton.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripRunPaceCarsButton.Name = "ToolStripRunPaceCarsButton"
        Me.ToolStripRunPaceCarsButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripRunPaceCarsButton.Text = "Run pace cars in free practice"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripRecordButton
        '
        Me.ToolStripRecordButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripRecordButton.Image = My.Resources.Resources.RecordStartIcon
        Me.ToolStripRecordButton.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripRecordButton.Name = "ToolStripRecordButton"
        Me.ToolStripRecordButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripRecordButton.Text = "Record pace car data"
        '
        'ToolStripStopButton
        '
        Me.ToolStripStopButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripStopButton.Image = My.Resources.Resources.RecordStopIcon
        Me.ToolStripStopButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripStopButton.Name = "ToolStripStopButton"
        Me.ToolStripStopButton.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripStopButton.Text = "Stop recording pace car data"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripDBLabel, Me.ToolStripStatusLabel2, Me.ToolStripCurrentLabel, Me.ToolStripStatusLabel3, Me.ToolStripPowerLabel, Me.ToolStripStatusLabel4, Me.ToolStripCPULabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 490)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(878, 24)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "Database Name"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(58, 19)
        Me.ToolStripStatusLabel1.Text = "Database:"
        '
        'ToolStripDBLabel
        '
        Me.ToolStripDBLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripDBLabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripDBLabel.Name = "ToolStripDBLabel"
        Me.ToolStripDBLabel.Size = New System.Drawing.Size(58, 19)
        Me.ToolStripDBLabel.Text = "DBName"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(35, 19)
        Me.ToolStripStatusLabel2.Text = "Serial"
        '
        'ToolStripCurrentLabel
        '
        Me.ToolStripCurrentLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripCurrentLabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripCurrentLabel.Name = "ToolStripCurrentLabel"
        Me.ToolStripCurrentLabel.Size = New System.Drawing.Size(51, 19)
        Me.ToolStripCurrentLabel.Text = "Current"
        Me.ToolStripCurrentLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(40, 19)
        Me.ToolStripStatusLabel3.Text = "Power"
        '
        'ToolStripPowerLabel
        '
        Me.ToolStripPowerLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripPowerLabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripPowerLabel.Name = "ToolStripPowerLabel"
        Me.ToolStripPowerLabel.Size = New System.Drawing.Size(76, 19)
        Me.ToolStripPowerLabel.Text = "Track Power"
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(30, 19)
        Me.ToolStripStatusLabel4.Text = "CPU"
        '
        'ToolStripCPULabel
        '
        Me.ToolStripCPULabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripCPULabel.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.ToolStripCPULabel.Name = "ToolStripCPULabel"
        Me.ToolStripCPULabel.Size = New System.Drawing.Size(69, 19)
        Me.ToolStripCPULabel.Text = "CPU Usage"
        '
        'DockPanel
        '
        Me.DockPanel.ActiveAutoHideContent = Nothing
        Me.DockPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockPanel.DockBackColor = System.Drawing.SystemColors.Control
        Me.DockPanel.Location = New System.Drawing.Point(0, 49)
        Me.DockPanel.Name = "DockPanel"
        Me.DockPanel.Size = New System.Drawing.Size(878, 441)
        DockPanelGradient1.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient1.StartColor = System.Drawing.SystemColors.ControlLight
        AutoHideStripSkin1.DockStripGradient = DockPanelGradient1
        TabGradient1.EndColor = System.Drawing.SystemColors.Control
        TabGradient1.StartColor = System.Drawing.SystemColors.Control
        TabGradient1.TextColor = System.Drawing.SystemColors.ControlDarkDark
        AutoHideStripSkin1.TabGradient = TabGradient1
        DockPanelSkin1.AutoHideStripSkin = AutoHideStripSkin1
        TabGradient2.EndColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.StartColor = System.Drawing.SystemColors.ControlLightLight
        TabGradient2.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.ActiveTabGradient = TabGradient2
        DockPanelGradient2.EndColor = System.Drawing.SystemColors.Control
        DockPanelGradient2.StartColor = System.Drawing.SystemColors.Control
        DockPaneStripGradient1.DockStripGradient = DockPanelGradient2
        TabGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        TabGradient3.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripGradient1.InactiveTabGradient = TabGradient3
        DockPaneStripSkin1.DocumentGradient = DockPaneStripGradient1
        TabGradient4.EndColor = System.Drawing.SystemColors.ActiveCaption
        TabGradient4.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient4.StartColor = System.Drawing.SystemColors.GradientActiveCaption
        TabGradient4.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        DockPaneStripToolWindowGradient1.ActiveCaptionGradient = TabGradient4
        TabGradient5.EndColor = System.Drawing.SystemColors.Control
        TabGradient5.StartColor = System.Drawing.SystemColors.Control
        TabGradient5.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.ActiveTabGradient = TabGradient5
        DockPanelGradient3.EndColor = System.Drawing.SystemColors.ControlLight
        DockPanelGradient3.StartColor = System.Drawing.SystemColors.ControlLight
        DockPaneStripToolWindowGradient1.DockStripGradient = DockPanelGradient3
        TabGradient6.EndColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        TabGradient6.StartColor = System.Drawing.SystemColors.GradientInactiveCaption
        TabGradient6.TextColor = System.Drawing.SystemColors.ControlText
        DockPaneStripToolWindowGradient1.InactiveCaptionGradient = TabGradient6
        TabGradient7.EndColor = System.Drawing.Color.Transparent
        TabGradient7.StartColor = System.Drawing.Color.Transparent
        TabGradient7.TextColor = System.Drawing.SystemColors.ControlDarkDark
        DockPaneStripToolWindowGradient1.InactiveTabGradient = TabGradient7
        DockPaneStripSkin1.ToolWindowGradient = DockPaneStripToolWindowGradient1
        DockPanelSkin1.DockPaneStripSkin = DockPaneStripSkin1
        Me.DockPanel.Skin = DockPanelSkin1
        Me.DockPanel.TabIndex = 9
        '
        'RedLED
        '
        Me.RedLED.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RedLED.Images = Me.ImageCollection1
        Me.RedLED.Location = New System.Drawing.Point(844, 496)
        Me.RedLED.Name = "RedLED"
        Me.RedLED.Size = New System.Drawing.Size(14, 14)
        Me.RedLED.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.RedLED.TabIndex = 12
        Me.RedLED.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Circle)
        Me.RedLED.LEDs.UpdateItem(0, "Style1")
        '
        'ImageCollection1
        '
        Me.ImageCollection1.DataStream = CType(resources.GetObject("ImageCollection1.DataStream"), GALDALOR.Instruments.Common.XMLDataType)
        '
        'GreenLED
        '
        Me.GreenLED.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GreenLED.Images = Me.ImageCollection1
        Me.GreenLED.Location = New System.Drawing.Point(825, 496)
        Me.GreenLED.Name = "GreenLED"
        Me.GreenLED.Size = New System.Drawing.Size(14, 14)
        Me.GreenLED.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.GreenLED.TabIndex = 13
        Me.GreenLED.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), GALDALOR.Instruments.Common.LEDShapeStyle.Circle)
        Me.GreenLED.LEDs.UpdateItem(0, "Style1")
        '
        'LocatorsToolStripMenuItem
        '
        Me.LocatorsToolStripMenuItem.Name = "LocatorsToolStripMenuItem"
        Me.LocatorsToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.LocatorsToolStripMenuItem.Text = "Locators"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(878, 514)
        Me.Controls.Add(Me.RedLED)
        Me.Controls.Add(Me.DockPanel)
        Me.Controls.Add(Me.GreenLED)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMain"
        Me.Text = "Scalextric Sport Digital Console"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me.RedLED, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GreenLED, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripDBLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DockPanel As WeifenLuo.WinFormsUI.Docking.DockPanel
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CarsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DriversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LeaderboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RaceManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSFPortList As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripPLPortList As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PitEntryBeforeSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PitEntryAfterSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PitEntryExitBeforeSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PitEntryExitAfterSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoPitBeforeSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoPitAfterSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedLED As GALDALOR.Instruments.LED.LED
    Friend WithEvents ImageCollection1 As GALDALOR.Instruments.Common.ImageCollection
    Friend WithEvents GreenLED As GALDALOR.Instruments.LED.LED
    Friend WithEvents CommStatusTimer As System.Windows.Forms.Timer
    Friend WithEvents PaceEditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VALRELIOWebsiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TraceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripCurrentLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripPowerLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TracksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripCPULabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents PBProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C7042ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripRecordButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripStopButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripRunPaceCarsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripBurnFuelButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ThrottlesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PitProToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents C7030ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PitEntryUsingSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoPitUsingSFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AnalogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DigitalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AUXTransmitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripConnectButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripCarPerformanceButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AnalyticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SystemLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocatorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
