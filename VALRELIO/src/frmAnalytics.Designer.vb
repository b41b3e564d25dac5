<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnalytics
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
        Dim DataGridLocalization1 As VIBlend.WinForms.DataGridView.DataGridLocalization = New VIBlend.WinForms.DataGridView.DataGridLocalization
        Dim PivotDesignPanelLocalization1 As VIBlend.WinForms.DataGridView.PivotDesignPanelLocalization = New VIBlend.WinForms.DataGridView.PivotDesignPanelLocalization
        Me.Grid1 = New VIBlend.WinForms.DataGridView.vDataGridView
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.PivotDesign1 = New VIBlend.WinForms.DataGridView.vDataGridViewPivotDesign
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ReportToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PivotToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ReportToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.RefreshToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer
        Me.TableLayoutPanel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Grid1
        '
        Me.Grid1.AllowAnimations = True
        Me.Grid1.AllowCellMerge = True
        Me.Grid1.AllowClipDrawing = True
        Me.Grid1.AllowContextMenuColumnChooser = True
        Me.Grid1.AllowContextMenuFiltering = True
        Me.Grid1.AllowContextMenuGrouping = True
        Me.Grid1.AllowContextMenuSorting = True
        Me.Grid1.AllowCopyPaste = True
        Me.Grid1.AllowDefaultContextMenu = True
        Me.Grid1.AllowDragDropIndication = False
        Me.Grid1.AllowHeaderItemHighlightOnCellSelection = True
        Me.Grid1.AutoUpdateOnListChanged = False
        Me.Grid1.BackColor = System.Drawing.Color.FromArgb(CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(171, Byte), Integer))
        Me.Grid1.BindingProgressEnabled = False
        Me.Grid1.BindingProgressSampleRate = 20000
        Me.Grid1.BorderColor = System.Drawing.Color.Empty
        Me.Grid1.CellsArea.AllowCellMerge = True
        Me.Grid1.CellsArea.ConditionalFormattingEnabled = False
        Me.Grid1.ColumnsHierarchy.AllowDragDrop = False
        Me.Grid1.ColumnsHierarchy.AllowResize = True
        Me.Grid1.ColumnsHierarchy.AutoStretchColumns = False
        Me.Grid1.ColumnsHierarchy.Fixed = False
        Me.Grid1.ColumnsHierarchy.ShowExpandCollapseButtons = True
        Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid1.EnableColumnChooser = True
        Me.Grid1.EnableResizeToolTip = True
        Me.Grid1.EnableToolTips = True
        Me.Grid1.FilterDisplayMode = VIBlend.WinForms.DataGridView.FilterDisplayMode.Checkboxes
        Me.Grid1.GridLinesDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.Grid1.GridLinesDisplayMode = VIBlend.WinForms.DataGridView.GridLinesDisplayMode.Both
        Me.Grid1.GroupingEnabled = False
        Me.Grid1.HorizontalScroll = 0
        Me.Grid1.HorizontalScrollBarLargeChange = 20
        Me.Grid1.HorizontalScrollBarSmallChange = 5
        Me.Grid1.ImageList = Nothing
        Me.Grid1.Localization = DataGridLocalization1
        Me.Grid1.Location = New System.Drawing.Point(3, 3)
        Me.Grid1.MultipleSelectionEnabled = True
        Me.Grid1.Name = "Grid1"
        Me.Grid1.PivotColumnsTotalsEnabled = False
        Me.Grid1.PivotColumnsTotalsMode = VIBlend.WinForms.DataGridView.PivotTotalsMode.LimitedGrid
        Me.Grid1.PivotRowsTotalsEnabled = False
        Me.Grid1.PivotRowsTotalsMode = VIBlend.WinForms.DataGridView.PivotTotalsMode.LimitedGrid
        Me.Grid1.RowsHierarchy.AllowDragDrop = False
        Me.Grid1.RowsHierarchy.AllowResize = True
        Me.Grid1.RowsHierarchy.CompactStyleRenderingEnabled = False
        Me.Grid1.RowsHierarchy.CompactStyleRenderingItemsIndent = 15
        Me.Grid1.RowsHierarchy.Fixed = False
        Me.Grid1.RowsHierarchy.ShowExpandCollapseButtons = True
        Me.Grid1.ScrollBarsEnabled = True
        Me.Grid1.SelectionBorderDashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.Grid1.SelectionBorderEnabled = True
        Me.Grid1.SelectionBorderWidth = 2
        Me.Grid1.SelectionMode = VIBlend.WinForms.DataGridView.vDataGridView.SELECTION_MODE.Cell
        Me.Grid1.ShowBorder = True
        Me.Grid1.Size = New System.Drawing.Size(445, 565)
        Me.Grid1.TabIndex = 0
        Me.Grid1.Text = "VDataGridView1"
        Me.Grid1.ToolTipDuration = 5000
        Me.Grid1.ToolTipShowDelay = 1500
        Me.Grid1.VerticalScroll = 0
        Me.Grid1.VerticalScrollBarLargeChange = 20
        Me.Grid1.VerticalScrollBarSmallChange = 5
        Me.Grid1.VIBlendTheme = VIBlend.Utilities.VIBLEND_THEME.ACCESS
        Me.Grid1.VirtualModeCellDefault = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Grid1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PivotDesign1, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(651, 571)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'PivotDesign1
        '
        Me.PivotDesign1.AreasOrientation = System.Windows.Forms.Orientation.Vertical
        Me.PivotDesign1.DataGridView = Me.Grid1
        Me.PivotDesign1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PivotDesign1.Localization = PivotDesignPanelLocalization1
        Me.PivotDesign1.Location = New System.Drawing.Point(454, 3)
        Me.PivotDesign1.Name = "PivotDesign1"
        Me.PivotDesign1.Size = New System.Drawing.Size(194, 565)
        Me.PivotDesign1.TabIndex = 3
        Me.PivotDesign1.VIBlendTheme = VIBlend.Utilities.VIBLEND_THEME.ACCESS
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportToolStripButton, Me.PivotToolStripButton, Me.ReportToolStripComboBox, Me.ToolStripSeparator1, Me.RefreshToolStripButton, Me.SaveToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(283, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ReportToolStripButton
        '
        Me.ReportToolStripButton.CheckOnClick = True
        Me.ReportToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReportToolStripButton.Image = My.Resources.Resources.ReportIcon
        Me.ReportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReportToolStripButton.Name = "ReportToolStripButton"
        Me.ReportToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ReportToolStripButton.ToolTipText = "Report Format"
        '
        'PivotToolStripButton
        '
        Me.PivotToolStripButton.CheckOnClick = True
        Me.PivotToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PivotToolStripButton.Image = My.Resources.Resources.PivotIcon
        Me.PivotToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PivotToolStripButton.Name = "PivotToolStripButton"
        Me.PivotToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PivotToolStripButton.ToolTipText = "Pivot Format"
        '
        'ReportToolStripComboBox
        '
        Me.ReportToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReportToolStripComboBox.DropDownWidth = 180
        Me.ReportToolStripComboBox.Name = "ReportToolStripComboBox"
        Me.ReportToolStripComboBox.Size = New System.Drawing.Size(180, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'RefreshToolStripButton
        '
        Me.RefreshToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RefreshToolStripButton.Image = My.Resources.Resources.RefreshIcon
        Me.RefreshToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RefreshToolStripButton.Name = "RefreshToolStripButton"
        Me.RefreshToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.RefreshToolStripButton.Text = "Refresh"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Image = My.Resources.Resources.SaveIcon
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.ToolTipText = "Save"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.AutoScroll = True
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(651, 571)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(651, 596)
        Me.ToolStripContainer1.TabIndex = 3
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.ToolStrip1)
        '
        'frmAnalytics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 596)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmAnalytics"
        Me.Text = "Race Analytics"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Grid1 As VIBlend.WinForms.DataGridView.vDataGridView
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PivotDesign1 As VIBlend.WinForms.DataGridView.vDataGridViewPivotDesign
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ReportToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PivotToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RefreshToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ReportToolStripComboBox As System.Windows.Forms.ToolStripComboBox
End Class
