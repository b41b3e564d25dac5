Partial Class frmRaceManager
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

#Region "Windows Form Designer generated code"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TreeColumn1 As ARMSoft.FlexibleTreeView.TreeColumn = New ARMSoft.FlexibleTreeView.TreeColumn()
        Dim TreeColumn2 As ARMSoft.FlexibleTreeView.TreeColumn = New ARMSoft.FlexibleTreeView.TreeColumn()
        Dim TreeColumn3 As ARMSoft.FlexibleTreeView.TreeColumn = New ARMSoft.FlexibleTreeView.TreeColumn()
        Dim TreeColumn4 As ARMSoft.FlexibleTreeView.TreeColumn = New ARMSoft.FlexibleTreeView.TreeColumn()
        Dim TreeColumn5 As ARMSoft.FlexibleTreeView.TreeColumn = New ARMSoft.FlexibleTreeView.TreeColumn()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRaceManager))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainerV = New System.Windows.Forms.SplitContainer()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.RaceTree = New ARMSoft.FlexibleTreeView.FlexibleTreeView()
        Me.NodeImage = New ARMSoft.FlexibleTreeView.NodeImage()
        Me.NodeNameTextBox = New ARMSoft.FlexibleTreeView.NodeTextBox()
        Me.NodeModeComboBox = New ARMSoft.FlexibleTreeView.NodeComboBox()
        Me.NodeDurationNumeric = New ARMSoft.FlexibleTreeView.NodeNumeric()
        Me.NodeTrackComboBox = New ARMSoft.FlexibleTreeView.NodeComboBox()
        Me.NodeDateTextBox = New ARMSoft.FlexibleTreeView.NodeTextBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.RaceAddButton = New System.Windows.Forms.ToolStripButton()
        Me.RaceDuplicateButton = New System.Windows.Forms.ToolStripButton()
        Me.RaceDeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.RaceWizardButton = New System.Windows.Forms.ToolStripButton()
        Me.RaceReRunButton = New System.Windows.Forms.ToolStripButton()
        Me.RacePointsButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RacePracticeButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RaceStartButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.RacePauseButton = New System.Windows.Forms.ToolStripButton()
        Me.RaceStopButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripContainer2 = New System.Windows.Forms.ToolStripContainer()
        Me.SplitContainerH = New System.Windows.Forms.SplitContainer()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.PointsPage = New System.Windows.Forms.TabPage()
        Me.PointsGrid = New System.Windows.Forms.DataGridView()
        Me.DriverName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Points1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Points2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Points3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Points4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Points5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Points6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PointsLaps = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PointsTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SummaryPage = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Driver3 = New System.Windows.Forms.Label()
        Me.Driver2 = New System.Windows.Forms.Label()
        Me.Title1 = New System.Windows.Forms.Label()
        Me.Title2 = New System.Windows.Forms.Label()
        Me.Title3 = New System.Windows.Forms.Label()
        Me.Title4 = New System.Windows.Forms.Label()
        Me.Fuel1 = New System.Windows.Forms.NumericUpDown()
        Me.Fuel2 = New System.Windows.Forms.NumericUpDown()
        Me.Fuel3 = New System.Windows.Forms.NumericUpDown()
        Me.Fuel4 = New System.Windows.Forms.NumericUpDown()
        Me.Fuel5 = New System.Windows.Forms.NumericUpDown()
        Me.Fuel6 = New System.Windows.Forms.NumericUpDown()
        Me.Driver1 = New System.Windows.Forms.Label()
        Me.Driver4 = New System.Windows.Forms.Label()
        Me.Driver5 = New System.Windows.Forms.Label()
        Me.Driver6 = New System.Windows.Forms.Label()
        Me.Car1 = New System.Windows.Forms.Label()
        Me.Car2 = New System.Windows.Forms.Label()
        Me.Car3 = New System.Windows.Forms.Label()
        Me.Car4 = New System.Windows.Forms.Label()
        Me.Car5 = New System.Windows.Forms.Label()
        Me.Car6 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Delay1 = New System.Windows.Forms.NumericUpDown()
        Me.Delay2 = New System.Windows.Forms.NumericUpDown()
        Me.Delay3 = New System.Windows.Forms.NumericUpDown()
        Me.Delay4 = New System.Windows.Forms.NumericUpDown()
        Me.Delay5 = New System.Windows.Forms.NumericUpDown()
        Me.Delay6 = New System.Windows.Forms.NumericUpDown()
        Me.Title5 = New System.Windows.Forms.Label()
        Me.Title6 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.ID1 = New System.Windows.Forms.Button()
        Me.ID2 = New System.Windows.Forms.Button()
        Me.ID3 = New System.Windows.Forms.Button()
        Me.ID4 = New System.Windows.Forms.Button()
        Me.ID5 = New System.Windows.Forms.Button()
        Me.ID6 = New System.Windows.Forms.Button()
        Me.LapTimePage = New System.Windows.Forms.TabPage()
        Me.Graph1 = New ZedGraph.ZedGraphControl()
        Me.MaxMinPage = New System.Windows.Forms.TabPage()
        Me.Graph2 = New ZedGraph.ZedGraphControl()
        Me.DurationPage = New System.Windows.Forms.TabPage()
        Me.Graph3 = New ZedGraph.ZedGraphControl()
        Me.FuelUsagePage = New System.Windows.Forms.TabPage()
        Me.Graph4 = New ZedGraph.ZedGraphControl()
        Me.FuelLevelPage = New System.Windows.Forms.TabPage()
        Me.Graph5 = New ZedGraph.ZedGraphControl()
        Me.PenaltiesPage = New System.Windows.Forms.TabPage()
        Me.Graph6 = New ZedGraph.ZedGraphControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.ResultGrid = New System.Windows.Forms.DataGridView()
        Me.ShowRow = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Result = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Track = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ResultDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Position = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Driver = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Laps = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Controller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.PointLabels = New System.Windows.Forms.ToolStripButton()
        Me.RaceManagerMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RerunMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrackSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SplitContainerV.Panel1.SuspendLayout()
        Me.SplitContainerV.Panel2.SuspendLayout()
        Me.SplitContainerV.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStripContainer2.ContentPanel.SuspendLayout()
        Me.ToolStripContainer2.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer2.SuspendLayout()
        Me.SplitContainerH.Panel1.SuspendLayout()
        Me.SplitContainerH.Panel2.SuspendLayout()
        Me.SplitContainerH.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.PointsPage.SuspendLayout()
        CType(Me.PointsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SummaryPage.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.Fuel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fuel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fuel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fuel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fuel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Fuel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Delay1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Delay2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Delay3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Delay4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Delay5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Delay6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LapTimePage.SuspendLayout()
        Me.MaxMinPage.SuspendLayout()
        Me.DurationPage.SuspendLayout()
        Me.FuelUsagePage.SuspendLayout()
        Me.FuelLevelPage.SuspendLayout()
        Me.PenaltiesPage.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.RaceManagerMenu.SuspendLayout()
        CType(Me.TrackSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'SplitContainerV
        Me.SplitContainerV.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerV.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerV.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerV.Name = "SplitContainerV"
        'SplitContainerV.Panel1
        Me.SplitContainerV.Panel1.Controls.Add(Me.ToolStripContainer1)
        'SplitContainerV.Panel2
        Me.SplitContainerV.Panel2.Controls.Add(Me.ToolStripContainer2)
        Me.SplitContainerV.Size = New System.Drawing.Size(894, 614)
        Me.SplitContainerV.SplitterDistance = 330
        Me.SplitContainerV.TabIndex = 0
        'ToolStripContainer1
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        'ToolStripContainer1.ContentPanel
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.RaceTree)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(330, 589)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(330, 614)
        Me.ToolStripContainer1.TabIndex = 1
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        'ToolStripContainer1.TopToolStripPanel
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        'RaceTree
        Me.RaceTree.Background.Wallpaper.Align = System.Drawing.ContentAlignment.MiddleCenter
        Me.RaceTree.Background.Wallpaper.Layout = ARMSoft.FlexibleTreeView.eImageLayout.Stretch
        Me.RaceTree.Background.Watermark.Align = System.Drawing.ContentAlignment.MiddleCenter
        Me.RaceTree.Background.Watermark.Layout = ARMSoft.FlexibleTreeView.eImageLayout.Stretch
        Me.RaceTree.Border = CType((((ARMSoft.FlexibleTreeView.eBorder.Top Or ARMSoft.FlexibleTreeView.eBorder.Right) _
            Or ARMSoft.FlexibleTreeView.eBorder.Bottom) _
            Or ARMSoft.FlexibleTreeView.eBorder.Left), ARMSoft.FlexibleTreeView.eBorder)
        TreeColumn1.Id = 0
        TreeColumn1.ImageAlign = ARMSoft.FlexibleTreeView.eColumnImageAlign.Left
        TreeColumn1.Name = "RaceName"
        TreeColumn1.SortOrder = System.Windows.Forms.SortOrder.None
        TreeColumn1.Text = "Name"
        TreeColumn1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TreeColumn1.TextTrimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        TreeColumn1.Width = 150
        TreeColumn2.Id = 1
        TreeColumn2.ImageAlign = ARMSoft.FlexibleTreeView.eColumnImageAlign.Left
        TreeColumn2.Name = "RaceMode"
        TreeColumn2.SortOrder = System.Windows.Forms.SortOrder.None
        TreeColumn2.Text = "Mode"
        TreeColumn2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TreeColumn2.TextTrimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        TreeColumn2.Width = 60
        TreeColumn3.Id = 2
        TreeColumn3.ImageAlign = ARMSoft.FlexibleTreeView.eColumnImageAlign.Left
        TreeColumn3.Name = "RaceDuration"
        TreeColumn3.SortOrder = System.Windows.Forms.SortOrder.None
        TreeColumn3.Text = "Duration"
        TreeColumn3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TreeColumn3.TextTrimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        TreeColumn4.Id = 3
        TreeColumn4.ImageAlign = ARMSoft.FlexibleTreeView.eColumnImageAlign.Left
        TreeColumn4.Name = "RaceTrack"
        TreeColumn4.SortOrder = System.Windows.Forms.SortOrder.None
        TreeColumn4.Text = "Track"
        TreeColumn4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TreeColumn4.TextTrimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        TreeColumn4.Width = 70
        TreeColumn5.Id = 4
        TreeColumn5.ImageAlign = ARMSoft.FlexibleTreeView.eColumnImageAlign.Left
        TreeColumn5.Name = "RaceDate"
        TreeColumn5.SortOrder = System.Windows.Forms.SortOrder.None
        TreeColumn5.Text = "Date"
        TreeColumn5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TreeColumn5.TextTrimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        TreeColumn5.Width = 70
        Me.RaceTree.Columns.Add(TreeColumn1)
        Me.RaceTree.Columns.Add(TreeColumn2)
        Me.RaceTree.Columns.Add(TreeColumn3)
        Me.RaceTree.Columns.Add(TreeColumn4)
        Me.RaceTree.Columns.Add(TreeColumn5)
        Me.RaceTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RaceTree.DragDropOptions.AllowDrag = True
        Me.RaceTree.DragDropOptions.AllowDrop = True
        Me.RaceTree.DragDropOptions.AutoExpandMode = ARMSoft.FlexibleTreeView.eDragAutoExpandMode.Enabled
        Me.RaceTree.DragDropOptions.AutoMoveNodes = False
        Me.RaceTree.DragDropOptions.DragContentOpacity = 0.5R
        Me.RaceTree.Location = New System.Drawing.Point(0, 0)
        Me.RaceTree.Name = "RaceTree"
        Me.RaceTree.NodeControls.Add(Me.NodeImage)
        Me.RaceTree.NodeControls.Add(Me.NodeNameTextBox)
        Me.RaceTree.NodeControls.Add(Me.NodeModeComboBox)
        Me.RaceTree.NodeControls.Add(Me.NodeDurationNumeric)
        Me.RaceTree.NodeControls.Add(Me.NodeTrackComboBox)
        Me.RaceTree.NodeControls.Add(Me.NodeDateTextBox)
        Me.RaceTree.NodeIndent = 10
        Me.RaceTree.Options.Node.AutoCollapseMode = ARMSoft.FlexibleTreeView.eNodeExpansionMode.Enabled
        Me.RaceTree.Options.Node.AutoExpandMode = ARMSoft.FlexibleTreeView.eNodeExpansionMode.Enabled
        Me.RaceTree.Options.Node.LineStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.RaceTree.Options.NodeControl.NodeControlFilterMode = ARMSoft.FlexibleTreeView.eNodeControlFilterMode.None
        Me.RaceTree.Options.Selection.HighlightMode = ARMSoft.FlexibleTreeView.eNodeHighlightMode.RowSelection
        Me.RaceTree.Options.Selection.HoverStyle = ARMSoft.FlexibleTreeView.eHoverStyle.PartialRow
        Me.RaceTree.Options.Selection.SelectionMode = ARMSoft.FlexibleTreeView.eNodeSelectionMode.None
        Me.RaceTree.Size = New System.Drawing.Size(330, 589)
        Me.RaceTree.TabIndex = 0
        Me.RaceTree.Text = "FlexibleTreeView1"
        Me.RaceTree.Theme = ARMSoft.FlexibleTreeView.eVisualTheme.Office2003
        Me.RaceTree.Tooltips.Position = ARMSoft.FlexibleTreeView.eTooltipPosition.Normal
        Me.RaceTree.Tooltips.SourceOrder = ARMSoft.FlexibleTreeView.eTooltipSourceOrder.PreferColumnToolTipThenNodeToolTip
        'NodeImage
        Me.NodeImage.ColumnId = 0
        Me.NodeImage.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NodeImage.ExcludeFromSelection = True
        'NodeNameTextBox
        Me.NodeNameTextBox.ApplyChangesOnLostFocus = True
        Me.NodeNameTextBox.ColumnId = 0
        Me.NodeNameTextBox.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NodeNameTextBox.Editable = True
        Me.NodeNameTextBox.EditHotKey = System.Windows.Forms.Keys.None
        Me.NodeNameTextBox.EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeNameTextBox.TextWrapMode = ARMSoft.FlexibleTreeView.eTextWrapMode.None
        Me.NodeNameTextBox.Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        'NodeModeComboBox
        Me.NodeModeComboBox.ApplyChangesOnLostFocus = True
        Me.NodeModeComboBox.ColumnId = 1
        Me.NodeModeComboBox.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NodeModeComboBox.DataFieldName = "RaceMode"
        Me.NodeModeComboBox.Editable = True
        Me.NodeModeComboBox.EditHotKey = System.Windows.Forms.Keys.None
        Me.NodeModeComboBox.EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeModeComboBox.Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        'NodeDurationNumeric
        Me.NodeDurationNumeric.ApplyChangesOnLostFocus = True
        Me.NodeDurationNumeric.ColumnId = 2
        Me.NodeDurationNumeric.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NodeDurationNumeric.DataFieldName = "RaceDuration"
        Me.NodeDurationNumeric.DecimalPlaces = 0
        Me.NodeDurationNumeric.Editable = True
        Me.NodeDurationNumeric.EditHotKey = System.Windows.Forms.Keys.None
        Me.NodeDurationNumeric.EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeDurationNumeric.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NodeDurationNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NodeDurationNumeric.Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        'NodeTrackComboBox
        Me.NodeTrackComboBox.ApplyChangesOnLostFocus = True
        Me.NodeTrackComboBox.ColumnId = 3
        Me.NodeTrackComboBox.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NodeTrackComboBox.DataFieldName = "RaceTrack"
        Me.NodeTrackComboBox.Editable = True
        Me.NodeTrackComboBox.EditHotKey = System.Windows.Forms.Keys.None
        Me.NodeTrackComboBox.EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeTrackComboBox.Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        'NodeDateTextBox
        Me.NodeDateTextBox.ColumnId = 4
        Me.NodeDateTextBox.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NodeDateTextBox.DataFieldName = "RaceDate"
        Me.NodeDateTextBox.DisplayFormat.FormatText = ""
        Me.NodeDateTextBox.EditHotKey = System.Windows.Forms.Keys.None
        Me.NodeDateTextBox.EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeDateTextBox.TextWrapMode = ARMSoft.FlexibleTreeView.eTextWrapMode.None
        Me.NodeDateTextBox.Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        'ToolStrip1
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RaceAddButton, Me.RaceDuplicateButton, Me.RaceDeleteButton, Me.ToolStripSeparator4, Me.RaceWizardButton, Me.RaceReRunButton, Me.RacePointsButton, Me.ToolStripSeparator2, Me.RacePracticeButton, Me.ToolStripSeparator1, Me.RaceStartButton, Me.ToolStripSeparator3, Me.RacePauseButton, Me.RaceStopButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(257, 25)
        Me.ToolStrip1.TabIndex = 1
        'RaceAddButton
        Me.RaceAddButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceAddButton.Image = My.Resources.Resources.AddIcon
        Me.RaceAddButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceAddButton.Name = "RaceAddButton"
        Me.RaceAddButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceAddButton.Text = "Add"
        'RaceDuplicateButton
        Me.RaceDuplicateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceDuplicateButton.Image = My.Resources.Resources.CopyIcon
        Me.RaceDuplicateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceDuplicateButton.Name = "RaceDuplicateButton"
        Me.RaceDuplicateButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceDuplicateButton.Text = "Duplicate"
        'RaceDeleteButton
        Me.RaceDeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceDeleteButton.Image = My.Resources.Resources.DeleteIcon
        Me.RaceDeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceDeleteButton.Name = "RaceDeleteButton"
        Me.RaceDeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceDeleteButton.Text = "Delete"
        'ToolStripSeparator4
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        'RaceWizardButton
        Me.RaceWizardButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceWizardButton.Image = My.Resources.Resources.Wizard
        Me.RaceWizardButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceWizardButton.Name = "RaceWizardButton"
        Me.RaceWizardButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceWizardButton.Text = "Event wizard"
        'RaceReRunButton
        Me.RaceReRunButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceReRunButton.Image = My.Resources.Resources.ReRunIcon
        Me.RaceReRunButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceReRunButton.Name = "RaceReRunButton"
        Me.RaceReRunButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceReRunButton.Text = "Delete results"
        'RacePointsButton
        Me.RacePointsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RacePointsButton.Image = My.Resources.Resources.CalculatorIcon
        Me.RacePointsButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RacePointsButton.Name = "RacePointsButton"
        Me.RacePointsButton.Size = New System.Drawing.Size(23, 22)
        Me.RacePointsButton.Text = "Series points system"
        'ToolStripSeparator2
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        'RacePracticeButton
        Me.RacePracticeButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RacePracticeButton.Image = My.Resources.Resources.RefreshIcon
        Me.RacePracticeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RacePracticeButton.Name = "RacePracticeButton"
        Me.RacePracticeButton.Size = New System.Drawing.Size(23, 22)
        Me.RacePracticeButton.Text = "Free practice"
        Me.RacePracticeButton.ToolTipText = "Free practice"
        'ToolStripSeparator1
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        'RaceStartButton
        Me.RaceStartButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceStartButton.Image = My.Resources.Resources.StartIcon
        Me.RaceStartButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceStartButton.Name = "RaceStartButton"
        Me.RaceStartButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceStartButton.Text = "Start race"
        Me.RaceStartButton.ToolTipText = "Start race"
        'ToolStripSeparator3
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        'RacePauseButton
        Me.RacePauseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RacePauseButton.Image = My.Resources.Resources.PauseIcon
        Me.RacePauseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RacePauseButton.Name = "RacePauseButton"
        Me.RacePauseButton.Size = New System.Drawing.Size(23, 22)
        Me.RacePauseButton.Text = "Pause race"
        'RaceStopButton
        Me.RaceStopButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RaceStopButton.Image = My.Resources.Resources.StopIcon
        Me.RaceStopButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RaceStopButton.Name = "RaceStopButton"
        Me.RaceStopButton.Size = New System.Drawing.Size(23, 22)
        Me.RaceStopButton.Text = "Stop race"
        'ToolStripContainer2
        Me.ToolStripContainer2.BottomToolStripPanelVisible = False
        'ToolStripContainer2.ContentPanel
        Me.ToolStripContainer2.ContentPanel.Controls.Add(Me.SplitContainerH)
        Me.ToolStripContainer2.ContentPanel.Size = New System.Drawing.Size(560, 589)
        Me.ToolStripContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer2.LeftToolStripPanelVisible = False
        Me.ToolStripContainer2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer2.Name = "ToolStripContainer2"
        Me.ToolStripContainer2.RightToolStripPanelVisible = False
        Me.ToolStripContainer2.Size = New System.Drawing.Size(560, 614)
        Me.ToolStripContainer2.TabIndex = 1
        Me.ToolStripContainer2.Text = "ToolStripContainer2"
        'ToolStripContainer2.TopToolStripPanel
        Me.ToolStripContainer2.TopToolStripPanel.Controls.Add(Me.ToolStrip2)
        'SplitContainerH
        Me.SplitContainerH.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainerH.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerH.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerH.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerH.Name = "SplitContainerH"
        Me.SplitContainerH.Orientation = System.Windows.Forms.Orientation.Horizontal
        'SplitContainerH.Panel1
        Me.SplitContainerH.Panel1.Controls.Add(Me.TabControl)
        Me.SplitContainerH.Panel1.Controls.Add(Me.PictureBox)
        'SplitContainerH.Panel2
        Me.SplitContainerH.Panel2.Controls.Add(Me.ResultGrid)
        Me.SplitContainerH.Size = New System.Drawing.Size(560, 589)
        Me.SplitContainerH.SplitterDistance = 160
        Me.SplitContainerH.SplitterWidth = 10
        Me.SplitContainerH.TabIndex = 0
        'TabControl
        Me.TabControl.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl.Controls.Add(Me.PointsPage)
        Me.TabControl.Controls.Add(Me.SummaryPage)
        Me.TabControl.Controls.Add(Me.LapTimePage)
        Me.TabControl.Controls.Add(Me.MaxMinPage)
        Me.TabControl.Controls.Add(Me.DurationPage)
        Me.TabControl.Controls.Add(Me.FuelUsagePage)
        Me.TabControl.Controls.Add(Me.FuelLevelPage)
        Me.TabControl.Controls.Add(Me.PenaltiesPage)
        Me.TabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl.HotTrack = True
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Multiline = True
        Me.TabControl.Name = "TabControl"
        Me.TabControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(560, 160)
        Me.TabControl.TabIndex = 0
        'PointsPage
        Me.PointsPage.Controls.Add(Me.PointsGrid)
        Me.PointsPage.Location = New System.Drawing.Point(4, 4)
        Me.PointsPage.Name = "PointsPage"
        Me.PointsPage.Size = New System.Drawing.Size(552, 134)
        Me.PointsPage.TabIndex = 6
        Me.PointsPage.Text = "Points"
        Me.PointsPage.UseVisualStyleBackColor = True
        'PointsGrid
        Me.PointsGrid.AllowUserToAddRows = False
        Me.PointsGrid.AllowUserToDeleteRows = False
        Me.PointsGrid.AllowUserToResizeColumns = False
        Me.PointsGrid.AllowUserToResizeRows = False
        Me.PointsGrid.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PointsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.PointsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PointsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DriverName, Me.Points1, Me.Points2, Me.Points3, Me.Points4, Me.Points5, Me.Points6, Me.PointsLaps, Me.PointsTotal})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PointsGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.PointsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PointsGrid.Location = New System.Drawing.Point(0, 0)
        Me.PointsGrid.Name = "PointsGrid"
        Me.PointsGrid.ReadOnly = True
        Me.PointsGrid.RowHeadersVisible = False
        Me.PointsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PointsGrid.Size = New System.Drawing.Size(552, 134)
        Me.PointsGrid.TabIndex = 0
        'DriverName
        Me.DriverName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DriverName.HeaderText = "Name"
        Me.DriverName.Name = "DriverName"
        Me.DriverName.ReadOnly = True
        'Points1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Points1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Points1.HeaderText = "1st"
        Me.Points1.Name = "Points1"
        Me.Points1.ReadOnly = True
        Me.Points1.Width = 50
        'Points2
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Points2.DefaultCellStyle = DataGridViewCellStyle4
        Me.Points2.HeaderText = "2nd"
        Me.Points2.Name = "Points2"
        Me.Points2.ReadOnly = True
        Me.Points2.Width = 50
        'Points3
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Points3.DefaultCellStyle = DataGridViewCellStyle5
        Me.Points3.HeaderText = "3rd"
        Me.Points3.Name = "Points3"
        Me.Points3.ReadOnly = True
        Me.Points3.Width = 50
        'Points4
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Points4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Points4.HeaderText = "4th"
        Me.Points4.Name = "Points4"
        Me.Points4.ReadOnly = True
        Me.Points4.Width = 50
        'Points5
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Points5.DefaultCellStyle = DataGridViewCellStyle7
        Me.Points5.HeaderText = "5th"
        Me.Points5.Name = "Points5"
        Me.Points5.ReadOnly = True
        Me.Points5.Width = 50
        'Points6
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.Points6.DefaultCellStyle = DataGridViewCellStyle8
        Me.Points6.HeaderText = "6th"
        Me.Points6.Name = "Points6"
        Me.Points6.ReadOnly = True
        Me.Points6.Width = 50
        'PointsLaps
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.PointsLaps.DefaultCellStyle = DataGridViewCellStyle9
        Me.PointsLaps.HeaderText = "Laps"
        Me.PointsLaps.Name = "PointsLaps"
        Me.PointsLaps.ReadOnly = True
        Me.PointsLaps.Width = 50
        'PointsTotal
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        Me.PointsTotal.DefaultCellStyle = DataGridViewCellStyle10
        Me.PointsTotal.HeaderText = "Total"
        Me.PointsTotal.Name = "PointsTotal"
        Me.PointsTotal.ReadOnly = True
        Me.PointsTotal.Width = 50
        'SummaryPage
        Me.SummaryPage.BackColor = System.Drawing.Color.Transparent
        Me.SummaryPage.Controls.Add(Me.TableLayoutPanel)
        Me.SummaryPage.Location = New System.Drawing.Point(4, 4)
        Me.SummaryPage.Name = "SummaryPage"
        Me.SummaryPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SummaryPage.Size = New System.Drawing.Size(552, 134)
        Me.SummaryPage.TabIndex = 5
        Me.SummaryPage.Text = "Summary"
        'TableLayoutPanel
        Me.TableLayoutPanel.ColumnCount = 7
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.Controls.Add(Me.Driver3, 2, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Driver2, 2, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Title1, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Title2, 2, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Title3, 3, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Title4, 4, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Fuel1, 4, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Fuel2, 4, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Fuel3, 4, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Fuel4, 4, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Fuel5, 4, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Fuel6, 4, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Driver1, 2, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Driver4, 2, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Driver5, 2, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Driver6, 2, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Car1, 3, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Car2, 3, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Car3, 3, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Car4, 3, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Car5, 3, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Car6, 3, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Button3, 0, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Button2, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Button1, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Button4, 0, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Button5, 0, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Button6, 0, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Delay1, 5, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Delay2, 5, 2)
        Me.TableLayoutPanel.Controls.Add(Me.Delay3, 5, 3)
        Me.TableLayoutPanel.Controls.Add(Me.Delay4, 5, 4)
        Me.TableLayoutPanel.Controls.Add(Me.Delay5, 5, 5)
        Me.TableLayoutPanel.Controls.Add(Me.Delay6, 5, 6)
        Me.TableLayoutPanel.Controls.Add(Me.Title5, 5, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Title6, 6, 0)
        Me.TableLayoutPanel.Controls.Add(Me.NumericUpDown1, 6, 1)
        Me.TableLayoutPanel.Controls.Add(Me.NumericUpDown2, 6, 2)
        Me.TableLayoutPanel.Controls.Add(Me.NumericUpDown3, 6, 3)
        Me.TableLayoutPanel.Controls.Add(Me.NumericUpDown4, 6, 4)
        Me.TableLayoutPanel.Controls.Add(Me.NumericUpDown5, 6, 5)
        Me.TableLayoutPanel.Controls.Add(Me.NumericUpDown6, 6, 6)
        Me.TableLayoutPanel.Controls.Add(Me.ID1, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.ID2, 1, 2)
        Me.TableLayoutPanel.Controls.Add(Me.ID3, 1, 3)
        Me.TableLayoutPanel.Controls.Add(Me.ID4, 1, 4)
        Me.TableLayoutPanel.Controls.Add(Me.ID5, 1, 5)
        Me.TableLayoutPanel.Controls.Add(Me.ID6, 1, 6)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 7
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 15.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(546, 128)
        Me.TableLayoutPanel.TabIndex = 14
        'Driver3
        Me.Driver3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Driver3.AutoSize = True
        Me.Driver3.Location = New System.Drawing.Point(103, 50)
        Me.Driver3.Name = "Driver3"
        Me.Driver3.Size = New System.Drawing.Size(98, 19)
        Me.Driver3.TabIndex = 36
        Me.Driver3.Text = "Driver3"
        Me.Driver3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Driver2
        Me.Driver2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Driver2.AutoSize = True
        Me.Driver2.Location = New System.Drawing.Point(103, 31)
        Me.Driver2.Name = "Driver2"
        Me.Driver2.Size = New System.Drawing.Size(98, 19)
        Me.Driver2.TabIndex = 33
        Me.Driver2.Text = "Driver2"
        Me.Driver2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Title1
        Me.Title1.AutoSize = True
        Me.Title1.BackColor = System.Drawing.Color.Transparent
        Me.Title1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title1.Location = New System.Drawing.Point(25, 0)
        Me.Title1.Name = "Title1"
        Me.Title1.Size = New System.Drawing.Size(72, 12)
        Me.Title1.TabIndex = 16
        Me.Title1.Text = "ID"
        Me.Title1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Title2
        Me.Title2.AutoSize = True
        Me.Title2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Title2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title2.Location = New System.Drawing.Point(103, 0)
        Me.Title2.Name = "Title2"
        Me.Title2.Size = New System.Drawing.Size(98, 12)
        Me.Title2.TabIndex = 12
        Me.Title2.Text = "Driver"
        Me.Title2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Title3
        Me.Title3.AutoSize = True
        Me.Title3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Title3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title3.Location = New System.Drawing.Point(207, 0)
        Me.Title3.Name = "Title3"
        Me.Title3.Size = New System.Drawing.Size(98, 12)
        Me.Title3.TabIndex = 13
        Me.Title3.Text = "Car"
        Me.Title3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Title4
        Me.Title4.AutoSize = True
        Me.Title4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Title4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title4.Location = New System.Drawing.Point(311, 0)
        Me.Title4.Name = "Title4"
        Me.Title4.Size = New System.Drawing.Size(72, 12)
        Me.Title4.TabIndex = 15
        Me.Title4.Text = "Fuel (%)"
        Me.Title4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Fuel1
        Me.Fuel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fuel1.Location = New System.Drawing.Point(311, 15)
        Me.Fuel1.Name = "Fuel1"
        Me.Fuel1.Size = New System.Drawing.Size(72, 20)
        Me.Fuel1.TabIndex = 23
        Me.Fuel1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Fuel2
        Me.Fuel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fuel2.Location = New System.Drawing.Point(311, 34)
        Me.Fuel2.Name = "Fuel2"
        Me.Fuel2.Size = New System.Drawing.Size(72, 20)
        Me.Fuel2.TabIndex = 24
        Me.Fuel2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Fuel3
        Me.Fuel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fuel3.Location = New System.Drawing.Point(311, 53)
        Me.Fuel3.Name = "Fuel3"
        Me.Fuel3.Size = New System.Drawing.Size(72, 20)
        Me.Fuel3.TabIndex = 25
        Me.Fuel3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Fuel4
        Me.Fuel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fuel4.Location = New System.Drawing.Point(311, 72)
        Me.Fuel4.Name = "Fuel4"
        Me.Fuel4.Size = New System.Drawing.Size(72, 20)
        Me.Fuel4.TabIndex = 26
        Me.Fuel4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Fuel5
        Me.Fuel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fuel5.Location = New System.Drawing.Point(311, 91)
        Me.Fuel5.Name = "Fuel5"
        Me.Fuel5.Size = New System.Drawing.Size(72, 20)
        Me.Fuel5.TabIndex = 27
        Me.Fuel5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Fuel6
        Me.Fuel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Fuel6.Location = New System.Drawing.Point(311, 110)
        Me.Fuel6.Name = "Fuel6"
        Me.Fuel6.Size = New System.Drawing.Size(72, 20)
        Me.Fuel6.TabIndex = 28
        Me.Fuel6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Driver1
        Me.Driver1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Driver1.AutoSize = True
        Me.Driver1.Location = New System.Drawing.Point(103, 12)
        Me.Driver1.Name = "Driver1"
        Me.Driver1.Size = New System.Drawing.Size(98, 19)
        Me.Driver1.TabIndex = 29
        Me.Driver1.Text = "Driver1"
        Me.Driver1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Driver4
        Me.Driver4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Driver4.AutoSize = True
        Me.Driver4.Location = New System.Drawing.Point(103, 69)
        Me.Driver4.Name = "Driver4"
        Me.Driver4.Size = New System.Drawing.Size(98, 19)
        Me.Driver4.TabIndex = 37
        Me.Driver4.Text = "Driver4"
        Me.Driver4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Driver5
        Me.Driver5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Driver5.AutoSize = True
        Me.Driver5.Location = New System.Drawing.Point(103, 88)
        Me.Driver5.Name = "Driver5"
        Me.Driver5.Size = New System.Drawing.Size(98, 19)
        Me.Driver5.TabIndex = 34
        Me.Driver5.Text = "Driver5"
        Me.Driver5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Driver6
        Me.Driver6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Driver6.AutoSize = True
        Me.Driver6.Location = New System.Drawing.Point(103, 107)
        Me.Driver6.Name = "Driver6"
        Me.Driver6.Size = New System.Drawing.Size(98, 21)
        Me.Driver6.TabIndex = 31
        Me.Driver6.Text = "Driver6"
        Me.Driver6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Car1
        Me.Car1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Car1.AutoSize = True
        Me.Car1.Location = New System.Drawing.Point(207, 12)
        Me.Car1.Name = "Car1"
        Me.Car1.Size = New System.Drawing.Size(98, 19)
        Me.Car1.TabIndex = 32
        Me.Car1.Text = "Car1"
        Me.Car1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Car2
        Me.Car2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Car2.AutoSize = True
        Me.Car2.Location = New System.Drawing.Point(207, 31)
        Me.Car2.Name = "Car2"
        Me.Car2.Size = New System.Drawing.Size(98, 19)
        Me.Car2.TabIndex = 35
        Me.Car2.Text = "Car2"
        Me.Car2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Car3
        Me.Car3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Car3.AutoSize = True
        Me.Car3.Location = New System.Drawing.Point(207, 50)
        Me.Car3.Name = "Car3"
        Me.Car3.Size = New System.Drawing.Size(98, 19)
        Me.Car3.TabIndex = 38
        Me.Car3.Text = "Car3"
        Me.Car3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Car4
        Me.Car4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Car4.AutoSize = True
        Me.Car4.Location = New System.Drawing.Point(207, 69)
        Me.Car4.Name = "Car4"
        Me.Car4.Size = New System.Drawing.Size(98, 19)
        Me.Car4.TabIndex = 41
        Me.Car4.Text = "Car4"
        Me.Car4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Car5
        Me.Car5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Car5.AutoSize = True
        Me.Car5.Location = New System.Drawing.Point(207, 88)
        Me.Car5.Name = "Car5"
        Me.Car5.Size = New System.Drawing.Size(98, 19)
        Me.Car5.TabIndex = 40
        Me.Car5.Text = "Car5"
        Me.Car5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Car6
        Me.Car6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Car6.AutoSize = True
        Me.Car6.Location = New System.Drawing.Point(207, 107)
        Me.Car6.Name = "Car6"
        Me.Car6.Size = New System.Drawing.Size(98, 21)
        Me.Car6.TabIndex = 39
        Me.Car6.Text = "Car6"
        Me.Car6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Button3
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(3, 53)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(16, 13)
        Me.Button3.TabIndex = 44
        Me.Button3.UseVisualStyleBackColor = True
        'Button2
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.Location = New System.Drawing.Point(3, 34)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(16, 13)
        Me.Button2.TabIndex = 43
        Me.Button2.UseVisualStyleBackColor = True
        'Button1
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(3, 15)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(16, 13)
        Me.Button1.TabIndex = 42
        Me.Button1.UseVisualStyleBackColor = True
        'Button4
        Me.Button4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button4.Image = CType(resources.GetObject("Button4.Image"), System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(3, 72)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(16, 13)
        Me.Button4.TabIndex = 45
        Me.Button4.UseVisualStyleBackColor = True
        'Button5
        Me.Button5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(3, 91)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(16, 13)
        Me.Button5.TabIndex = 46
        Me.Button5.UseVisualStyleBackColor = True
        'Button6
        Me.Button6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(3, 110)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(16, 15)
        Me.Button6.TabIndex = 47
        Me.Button6.UseVisualStyleBackColor = True
        'Delay1
        Me.Delay1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delay1.DecimalPlaces = 1
        Me.Delay1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Delay1.Location = New System.Drawing.Point(389, 15)
        Me.Delay1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Delay1.Name = "Delay1"
        Me.Delay1.Size = New System.Drawing.Size(72, 20)
        Me.Delay1.TabIndex = 48
        Me.Delay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Delay2
        Me.Delay2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delay2.DecimalPlaces = 1
        Me.Delay2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Delay2.Location = New System.Drawing.Point(389, 34)
        Me.Delay2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Delay2.Name = "Delay2"
        Me.Delay2.Size = New System.Drawing.Size(72, 20)
        Me.Delay2.TabIndex = 49
        Me.Delay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Delay3
        Me.Delay3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delay3.DecimalPlaces = 1
        Me.Delay3.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Delay3.Location = New System.Drawing.Point(389, 53)
        Me.Delay3.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Delay3.Name = "Delay3"
        Me.Delay3.Size = New System.Drawing.Size(72, 20)
        Me.Delay3.TabIndex = 50
        Me.Delay3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Delay4
        Me.Delay4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delay4.DecimalPlaces = 1
        Me.Delay4.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Delay4.Location = New System.Drawing.Point(389, 72)
        Me.Delay4.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Delay4.Name = "Delay4"
        Me.Delay4.Size = New System.Drawing.Size(72, 20)
        Me.Delay4.TabIndex = 51
        Me.Delay4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Delay5
        Me.Delay5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delay5.DecimalPlaces = 1
        Me.Delay5.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Delay5.Location = New System.Drawing.Point(389, 91)
        Me.Delay5.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Delay5.Name = "Delay5"
        Me.Delay5.Size = New System.Drawing.Size(72, 20)
        Me.Delay5.TabIndex = 52
        Me.Delay5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Delay6
        Me.Delay6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Delay6.DecimalPlaces = 1
        Me.Delay6.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.Delay6.Location = New System.Drawing.Point(389, 110)
        Me.Delay6.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.Delay6.Name = "Delay6"
        Me.Delay6.Size = New System.Drawing.Size(72, 20)
        Me.Delay6.TabIndex = 53
        Me.Delay6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'Title5
        Me.Title5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Title5.AutoSize = True
        Me.Title5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title5.Location = New System.Drawing.Point(389, 0)
        Me.Title5.Name = "Title5"
        Me.Title5.Size = New System.Drawing.Size(72, 12)
        Me.Title5.TabIndex = 54
        Me.Title5.Text = "Delay (s)"
        Me.Title5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'Title6
        Me.Title6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Title6.AutoSize = True
        Me.Title6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Title6.Location = New System.Drawing.Point(467, 0)
        Me.Title6.Name = "Title6"
        Me.Title6.Size = New System.Drawing.Size(76, 12)
        Me.Title6.TabIndex = 55
        Me.Title6.Text = "Grid (#)"
        Me.Title6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'NumericUpDown1
        Me.NumericUpDown1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown1.Location = New System.Drawing.Point(467, 15)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDown1.TabIndex = 56
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'NumericUpDown2
        Me.NumericUpDown2.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown2.Location = New System.Drawing.Point(467, 34)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDown2.TabIndex = 57
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'NumericUpDown3
        Me.NumericUpDown3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown3.Location = New System.Drawing.Point(467, 53)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDown3.TabIndex = 58
        Me.NumericUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'NumericUpDown4
        Me.NumericUpDown4.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown4.Location = New System.Drawing.Point(467, 72)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown4.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDown4.TabIndex = 59
        Me.NumericUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'NumericUpDown5
        Me.NumericUpDown5.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown5.Location = New System.Drawing.Point(467, 91)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown5.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDown5.TabIndex = 60
        Me.NumericUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown5.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'NumericUpDown6
        Me.NumericUpDown6.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown6.Location = New System.Drawing.Point(467, 110)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown6.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.Size = New System.Drawing.Size(76, 20)
        Me.NumericUpDown6.TabIndex = 61
        Me.NumericUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown6.Value = New Decimal(New Integer() {1, 0, 0, 0})
        'ID1
        Me.ID1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ID1.Location = New System.Drawing.Point(25, 15)
        Me.ID1.Name = "ID1"
        Me.ID1.Size = New System.Drawing.Size(72, 13)
        Me.ID1.TabIndex = 62
        Me.ID1.Text = "1"
        Me.ID1.UseVisualStyleBackColor = True
        'ID2
        Me.ID2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ID2.Location = New System.Drawing.Point(25, 34)
        Me.ID2.Name = "ID2"
        Me.ID2.Size = New System.Drawing.Size(72, 13)
        Me.ID2.TabIndex = 63
        Me.ID2.Text = "2"
        Me.ID2.UseVisualStyleBackColor = True
        'ID3
        Me.ID3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ID3.Location = New System.Drawing.Point(25, 53)
        Me.ID3.Name = "ID3"
        Me.ID3.Size = New System.Drawing.Size(72, 13)
        Me.ID3.TabIndex = 64
        Me.ID3.Text = "3"
        Me.ID3.UseVisualStyleBackColor = True
        'ID4
        Me.ID4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ID4.Location = New System.Drawing.Point(25, 72)
        Me.ID4.Name = "ID4"
        Me.ID4.Size = New System.Drawing.Size(72, 13)
        Me.ID4.TabIndex = 65
        Me.ID4.Text = "4"
        Me.ID4.UseVisualStyleBackColor = True
        'ID5
        Me.ID5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ID5.Location = New System.Drawing.Point(25, 91)
        Me.ID5.Name = "ID5"
        Me.ID5.Size = New System.Drawing.Size(72, 13)
        Me.ID5.TabIndex = 66
        Me.ID5.Text = "5"
        Me.ID5.UseVisualStyleBackColor = True
        'ID6
        Me.ID6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ID6.Location = New System.Drawing.Point(25, 110)
        Me.ID6.Name = "ID6"
        Me.ID6.Size = New System.Drawing.Size(72, 15)
        Me.ID6.TabIndex = 67
        Me.ID6.Text = "6"
        Me.ID6.UseVisualStyleBackColor = True
        'LapTimePage
        Me.LapTimePage.Controls.Add(Me.Graph1)
        Me.LapTimePage.Location = New System.Drawing.Point(4, 4)
        Me.LapTimePage.Name = "LapTimePage"
        Me.LapTimePage.Padding = New System.Windows.Forms.Padding(3)
        Me.LapTimePage.Size = New System.Drawing.Size(552, 140)
        Me.LapTimePage.TabIndex = 0
        Me.LapTimePage.Text = "Lap Times"
        Me.LapTimePage.UseVisualStyleBackColor = True
        'Graph1
        Me.Graph1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph1.Location = New System.Drawing.Point(3, 3)
        Me.Graph1.Name = "Graph1"
        Me.Graph1.ScrollGrace = 0.0R
        Me.Graph1.ScrollMaxX = 0.0R
        Me.Graph1.ScrollMaxY = 0.0R
        Me.Graph1.ScrollMaxY2 = 0.0R
        Me.Graph1.ScrollMinX = 0.0R
        Me.Graph1.ScrollMinY = 0.0R
        Me.Graph1.ScrollMinY2 = 0.0R
        Me.Graph1.Size = New System.Drawing.Size(546, 134)
        Me.Graph1.TabIndex = 0
        'MaxMinPage
        Me.MaxMinPage.Controls.Add(Me.Graph2)
        Me.MaxMinPage.Location = New System.Drawing.Point(4, 4)
        Me.MaxMinPage.Name = "MaxMinPage"
        Me.MaxMinPage.Padding = New System.Windows.Forms.Padding(3)
        Me.MaxMinPage.Size = New System.Drawing.Size(552, 140)
        Me.MaxMinPage.TabIndex = 1
        Me.MaxMinPage.Text = "Max/Ave/Min Lap Times"
        Me.MaxMinPage.UseVisualStyleBackColor = True
        'Graph2
        Me.Graph2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph2.Location = New System.Drawing.Point(3, 3)
        Me.Graph2.Name = "Graph2"
        Me.Graph2.ScrollGrace = 0.0R
        Me.Graph2.ScrollMaxX = 0.0R
        Me.Graph2.ScrollMaxY = 0.0R
        Me.Graph2.ScrollMaxY2 = 0.0R
        Me.Graph2.ScrollMinX = 0.0R
        Me.Graph2.ScrollMinY = 0.0R
        Me.Graph2.ScrollMinY2 = 0.0R
        Me.Graph2.Size = New System.Drawing.Size(546, 134)
        Me.Graph2.TabIndex = 0
        'DurationPage
        Me.DurationPage.Controls.Add(Me.Graph3)
        Me.DurationPage.Location = New System.Drawing.Point(4, 4)
        Me.DurationPage.Name = "DurationPage"
        Me.DurationPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DurationPage.Size = New System.Drawing.Size(552, 140)
        Me.DurationPage.TabIndex = 2
        Me.DurationPage.Text = "Race Duration"
        Me.DurationPage.UseVisualStyleBackColor = True
        'Graph3
        Me.Graph3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph3.Location = New System.Drawing.Point(3, 3)
        Me.Graph3.Name = "Graph3"
        Me.Graph3.ScrollGrace = 0.0R
        Me.Graph3.ScrollMaxX = 0.0R
        Me.Graph3.ScrollMaxY = 0.0R
        Me.Graph3.ScrollMaxY2 = 0.0R
        Me.Graph3.ScrollMinX = 0.0R
        Me.Graph3.ScrollMinY = 0.0R
        Me.Graph3.ScrollMinY2 = 0.0R
        Me.Graph3.Size = New System.Drawing.Size(546, 134)
        Me.Graph3.TabIndex = 0
        'FuelUsagePage
        Me.FuelUsagePage.Controls.Add(Me.Graph4)
        Me.FuelUsagePage.Location = New System.Drawing.Point(4, 4)
        Me.FuelUsagePage.Name = "FuelUsagePage"
        Me.FuelUsagePage.Padding = New System.Windows.Forms.Padding(3)
        Me.FuelUsagePage.Size = New System.Drawing.Size(552, 140)
        Me.FuelUsagePage.TabIndex = 3
        Me.FuelUsagePage.Text = "Fuel Usage"
        Me.FuelUsagePage.UseVisualStyleBackColor = True
        'Graph4
        Me.Graph4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph4.Location = New System.Drawing.Point(3, 3)
        Me.Graph4.Name = "Graph4"
        Me.Graph4.ScrollGrace = 0.0R
        Me.Graph4.ScrollMaxX = 0.0R
        Me.Graph4.ScrollMaxY = 0.0R
        Me.Graph4.ScrollMaxY2 = 0.0R
        Me.Graph4.ScrollMinX = 0.0R
        Me.Graph4.ScrollMinY = 0.0R
        Me.Graph4.ScrollMinY2 = 0.0R
        Me.Graph4.Size = New System.Drawing.Size(546, 134)
        Me.Graph4.TabIndex = 0
        'FuelLevelPage
        Me.FuelLevelPage.Controls.Add(Me.Graph5)
        Me.FuelLevelPage.Location = New System.Drawing.Point(4, 4)
        Me.FuelLevelPage.Name = "FuelLevelPage"
        Me.FuelLevelPage.Padding = New System.Windows.Forms.Padding(3)
        Me.FuelLevelPage.Size = New System.Drawing.Size(552, 140)
        Me.FuelLevelPage.TabIndex = 4
        Me.FuelLevelPage.Text = "Fuel Level"
        Me.FuelLevelPage.UseVisualStyleBackColor = True
        'Graph5
        Me.Graph5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph5.Location = New System.Drawing.Point(3, 3)
        Me.Graph5.Name = "Graph5"
        Me.Graph5.ScrollGrace = 0.0R
        Me.Graph5.ScrollMaxX = 0.0R
        Me.Graph5.ScrollMaxY = 0.0R
        Me.Graph5.ScrollMaxY2 = 0.0R
        Me.Graph5.ScrollMinX = 0.0R
        Me.Graph5.ScrollMinY = 0.0R
        Me.Graph5.ScrollMinY2 = 0.0R
        Me.Graph5.Size = New System.Drawing.Size(546, 134)
        Me.Graph5.TabIndex = 1
        'PenaltiesPage
        Me.PenaltiesPage.Controls.Add(Me.Graph6)
        Me.PenaltiesPage.Location = New System.Drawing.Point(4, 4)
        Me.PenaltiesPage.Name = "PenaltiesPage"
        Me.PenaltiesPage.Padding = New System.Windows.Forms.Padding(3)
        Me.PenaltiesPage.Size = New System.Drawing.Size(552, 140)
        Me.PenaltiesPage.TabIndex = 7
        Me.PenaltiesPage.Text = "Penalties"
        Me.PenaltiesPage.UseVisualStyleBackColor = True
        'Graph6
        Me.Graph6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph6.Location = New System.Drawing.Point(3, 3)
        Me.Graph6.Name = "Graph6"
        Me.Graph6.ScrollGrace = 0.0R
        Me.Graph6.ScrollMaxX = 0.0R
        Me.Graph6.ScrollMaxY = 0.0R
        Me.Graph6.ScrollMaxY2 = 0.0R
        Me.Graph6.ScrollMinX = 0.0R
        Me.Graph6.ScrollMinY = 0.0R
        Me.Graph6.ScrollMinY2 = 0.0R
        Me.Graph6.Size = New System.Drawing.Size(546, 134)
        Me.Graph6.TabIndex = 2
        'PictureBox
        Me.PictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox.Image = My.Resources.Resources.FlagsImage
        Me.PictureBox.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.Size = New System.Drawing.Size(560, 160)
        Me.PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox.TabIndex = 1
        Me.PictureBox.TabStop = False
        'ResultGrid
        Me.ResultGrid.AllowUserToAddRows = False
        Me.ResultGrid.AllowUserToDeleteRows = False
        Me.ResultGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.ResultGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ResultGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ShowRow, Me.Result, Me.Track, Me.ResultDate, Me.Position, Me.Driver, Me.Car, Me.Laps, Me.Controller})
        Me.ResultGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultGrid.MultiSelect = False
        Me.ResultGrid.Name = "ResultGrid"
        Me.ResultGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ResultGrid.Size = New System.Drawing.Size(560, 419)
        Me.ResultGrid.TabIndex = 0
        'ShowRow
        Me.ShowRow.HeaderText = "Show"
        Me.ShowRow.Name = "ShowRow"
        'Result
        Me.Result.HeaderText = "Result"
        Me.Result.Name = "Result"
        'Track
        Me.Track.HeaderText = "Track"
        Me.Track.Name = "Track"
        'ResultDate
        DataGridViewCellStyle11.Format = "g"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.ResultDate.DefaultCellStyle = DataGridViewCellStyle11
        Me.ResultDate.HeaderText = "Date"
        Me.ResultDate.Name = "ResultDate"
        'Position
        Me.Position.HeaderText = "Position"
        Me.Position.Name = "Position"
        'Driver
        Me.Driver.HeaderText = "Driver"
        Me.Driver.Name = "Driver"
        'Car
        Me.Car.HeaderText = "Car"
        Me.Car.Name = "Car"
        'Laps
        Me.Laps.HeaderText = "Laps"
        Me.Laps.Name = "Laps"
        'Controller
        Me.Controller.HeaderText = "Controller"
        Me.Controller.Name = "Controller"
        'ToolStrip2
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PointLabels})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(26, 25)
        Me.ToolStrip2.TabIndex = 0
        'PointLabels
        Me.PointLabels.CheckOnClick = True
        Me.PointLabels.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PointLabels.Image = My.Resources.Resources.LabelIcon
        Me.PointLabels.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PointLabels.Name = "PointLabels"
        Me.PointLabels.Size = New System.Drawing.Size(23, 22)
        Me.PointLabels.Text = "Show Graph Labels"
        'RaceManagerMenu
        Me.RaceManagerMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddMenuItem, Me.DuplicateMenuItem, Me.DeleteMenuItem, Me.RerunMenuItem})
        Me.RaceManagerMenu.Name = "RaceManagerMenu"
        Me.RaceManagerMenu.Size = New System.Drawing.Size(154, 92)
        'AddMenuItem
        Me.AddMenuItem.Name = "AddMenuItem"
        Me.AddMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.AddMenuItem.Text = "Add"
        'DuplicateMenuItem
        Me.DuplicateMenuItem.Name = "DuplicateMenuItem"
        Me.DuplicateMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DuplicateMenuItem.Text = "Duplicate"
        'DeleteMenuItem
        Me.DeleteMenuItem.Name = "DeleteMenuItem"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.DeleteMenuItem.Text = "Delete..."
        'RerunMenuItem
        Me.RerunMenuItem.Name = "RerunMenuItem"
        Me.RerunMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.RerunMenuItem.Text = "Delete results..."
        'frmRaceManager
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 614)
        Me.Controls.Add(Me.SplitContainerV)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(100, 100)
        Me.Name = "frmRaceManager"
        Me.Text = "Race Manager"
        Me.SplitContainerV.Panel1.ResumeLayout(False)
        Me.SplitContainerV.Panel2.ResumeLayout(False)
        Me.SplitContainerV.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStripContainer2.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer2.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer2.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer2.ResumeLayout(False)
        Me.ToolStripContainer2.PerformLayout()
        Me.SplitContainerH.Panel1.ResumeLayout(False)
        Me.SplitContainerH.Panel2.ResumeLayout(False)
        Me.SplitContainerH.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.PointsPage.ResumeLayout(False)
        CType(Me.PointsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SummaryPage.ResumeLayout(False)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        CType(Me.Fuel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fuel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fuel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fuel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fuel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Fuel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Delay1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Delay2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Delay3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Delay4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Delay5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Delay6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LapTimePage.ResumeLayout(False)
        Me.MaxMinPage.ResumeLayout(False)
        Me.DurationPage.ResumeLayout(False)
        Me.FuelUsagePage.ResumeLayout(False)
        Me.FuelLevelPage.ResumeLayout(False)
        Me.PenaltiesPage.ResumeLayout(False)
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.RaceManagerMenu.ResumeLayout(False)
        CType(Me.TrackSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents SplitContainerV As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents NodeImage As ARMSoft.FlexibleTreeView.NodeImage
    Friend WithEvents NodeNameTextBox As ARMSoft.FlexibleTreeView.NodeTextBox
    Friend WithEvents NodeModeComboBox As ARMSoft.FlexibleTreeView.NodeComboBox
    Friend WithEvents NodeDurationNumeric As ARMSoft.FlexibleTreeView.NodeNumeric
    Friend WithEvents NodeTrackComboBox As ARMSoft.FlexibleTreeView.NodeComboBox
    Friend WithEvents NodeDateTextBox As ARMSoft.FlexibleTreeView.NodeTextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents RaceAddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RaceDuplicateButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RaceDeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RaceWizardButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RaceReRunButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RacePointsButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RacePracticeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RaceStartButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RacePauseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RaceStopButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripContainer2 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents SplitContainerH As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents PointsPage As System.Windows.Forms.TabPage
    Friend WithEvents PointsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DriverName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Points1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Points2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Points3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Points4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Points5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Points6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PointsLaps As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PointsTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SummaryPage As System.Windows.Forms.TabPage
    Friend WithEvents Driver3 As System.Windows.Forms.Label
    Friend WithEvents Driver2 As System.Windows.Forms.Label
    Friend WithEvents Title1 As System.Windows.Forms.Label
    Friend WithEvents Title2 As System.Windows.Forms.Label
    Friend WithEvents Title3 As System.Windows.Forms.Label
    Friend WithEvents Title4 As System.Windows.Forms.Label
    Friend WithEvents Fuel1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Fuel2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Fuel3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Fuel4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Fuel5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Fuel6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Driver1 As System.Windows.Forms.Label
    Friend WithEvents Driver4 As System.Windows.Forms.Label
    Friend WithEvents Driver5 As System.Windows.Forms.Label
    Friend WithEvents Driver6 As System.Windows.Forms.Label
    Friend WithEvents Car1 As System.Windows.Forms.Label
    Friend WithEvents Car2 As System.Windows.Forms.Label
    Friend WithEvents Car3 As System.Windows.Forms.Label
    Friend WithEvents Car4 As System.Windows.Forms.Label
    Friend WithEvents Car5 As System.Windows.Forms.Label
    Friend WithEvents Car6 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Delay1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Delay2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Delay3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Delay4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Delay5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Delay6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Title5 As System.Windows.Forms.Label
    Friend WithEvents Title6 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LapTimePage As System.Windows.Forms.TabPage
    Friend WithEvents MaxMinPage As System.Windows.Forms.TabPage
    Friend WithEvents DurationPage As System.Windows.Forms.TabPage
    Friend WithEvents FuelUsagePage As System.Windows.Forms.TabPage
    Friend WithEvents FuelLevelPage As System.Windows.Forms.TabPage
    Friend WithEvents PenaltiesPage As System.Windows.Forms.TabPage
    Friend WithEvents Graph6 As ZedGraph.ZedGraphControl
    Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ShowRow As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Track As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ResultDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Position As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Driver As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Laps As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Controller As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents RaceManagerMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DuplicateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RerunMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrackSource As System.Windows.Forms.BindingSource

End Class
