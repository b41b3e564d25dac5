<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocators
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocators))
        Me.LocatorList = New System.Windows.Forms.ListBox()
        Me.LocatorName = New System.Windows.Forms.TextBox()
        Me.SplitContainerV = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LocatorID = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LocatorType = New System.Windows.Forms.ComboBox()
        Me.Caption1 = New GALDALOR.Instruments.Common.Caption()
        Me.AngularScale1 = New GALDALOR.Instruments.AGauge.AngularScale()
        Me.Annular1 = New GALDALOR.Instruments.Common.Annular()
        Me.Annular2 = New GALDALOR.Instruments.Common.Annular()
        Me.Needle1 = New GALDALOR.Instruments.AGauge.Needle()
        Me.AngularTick1 = New GALDALOR.Instruments.Common.AngularTick()
        Me.AngularTick2 = New GALDALOR.Instruments.Common.AngularTick()
        Me.AngularTick3 = New GALDALOR.Instruments.Common.AngularTick()
        Me.ToolStripContainer = New System.Windows.Forms.ToolStripContainer()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AddButton = New System.Windows.Forms.ToolStripButton()
        Me.DuplicateButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteButton = New System.Windows.Forms.ToolStripButton()
        Me.LocatorSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.SplitContainerV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerV.Panel1.SuspendLayout()
        Me.SplitContainerV.Panel2.SuspendLayout()
        Me.SplitContainerV.SuspendLayout()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.LocatorID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripContainer.ContentPanel.SuspendLayout()
        Me.ToolStripContainer.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        CType(Me.LocatorSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LocatorList
        '
        Me.LocatorList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocatorList.FormattingEnabled = True
        Me.LocatorList.Location = New System.Drawing.Point(0, 0)
        Me.LocatorList.Name = "LocatorList"
        Me.LocatorList.Size = New System.Drawing.Size(100, 479)
        Me.LocatorList.TabIndex = 0
        '
        'LocatorName
        '
        Me.LocatorName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocatorName.Location = New System.Drawing.Point(123, 3)
        Me.LocatorName.Name = "LocatorName"
        Me.LocatorName.Size = New System.Drawing.Size(311, 20)
        Me.LocatorName.TabIndex = 1
        '
        'SplitContainerV
        '
        Me.SplitContainerV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerV.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerV.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerV.Name = "SplitContainerV"
        '
        'SplitContainerV.Panel1
        '
        Me.SplitContainerV.Panel1.Controls.Add(Me.LocatorList)
        '
        'SplitContainerV.Panel2
        '
        Me.SplitContainerV.Panel2.Controls.Add(Me.TableLayoutPanel)
        Me.SplitContainerV.Size = New System.Drawing.Size(541, 479)
        Me.SplitContainerV.SplitterDistance = 100
        Me.SplitContainerV.TabIndex = 7
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.ColumnCount = 2
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LocatorName, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.LocatorID, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Label7, 0, 2)
        Me.TableLayoutPanel.Controls.Add(Me.LocatorType, 1, 2)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 4
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(437, 479)
        Me.TableLayoutPanel.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(114, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Name"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Locator ID"
        '
        'LocatorID
        '
        Me.LocatorID.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LocatorID.Location = New System.Drawing.Point(123, 29)
        Me.LocatorID.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.LocatorID.Name = "LocatorID"
        Me.LocatorID.Size = New System.Drawing.Size(311, 20)
        Me.LocatorID.TabIndex = 11
        Me.LocatorID.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Locator Type"
        '
        'LocatorType
        '
        Me.LocatorType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocatorType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocatorType.FormattingEnabled = True
        Me.LocatorType.Location = New System.Drawing.Point(123, 55)
        Me.LocatorType.Name = "LocatorType"
        Me.LocatorType.Size = New System.Drawing.Size(311, 21)
        Me.LocatorType.TabIndex = 21
        '
        'Caption1
        '
        Me.Caption1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Caption1.MultilineSpacing = 0.0!
        Me.Caption1.Position.X = 0.0!
        Me.Caption1.Position.Y = 0.0!
        Me.Caption1.Text = "RPM"
        '
        'AngularScale1
        '
        Me.AngularScale1.Annulars.Add(Me.Annular1)
        Me.AngularScale1.Annulars.Add(Me.Annular2)
        Me.AngularScale1.MaxValue = 63.0R
        Me.AngularScale1.Needles.Add(Me.Needle1)
        Me.AngularScale1.Position.X = 0.0!
        Me.AngularScale1.Position.Y = -0.6!
        Me.AngularScale1.StartAngle = 260.0!
        Me.AngularScale1.StopAngle = 100.0!
        Me.AngularScale1.Ticks.Add(Me.AngularTick1)
        Me.AngularScale1.Ticks.Add(Me.AngularTick2)
        Me.AngularScale1.Ticks.Add(Me.AngularTick3)
        '
        'Annular1
        '
        Me.Annular1.InnerRadius = 1.45!
        Me.Annular1.OuterRadius = 1.5!
        Me.Annular1.StopValue = 63.0R
        '
        'Annular2
        '
        Me.Annular2.BackColor = System.Drawing.Color.Red
        Me.Annular2.InnerRadius = 1.3!
        Me.Annular2.OuterRadius = 1.5!
        Me.Annular2.StartValue = 50.0R
        Me.Annular2.StopValue = 63.0R
        '
        'Needle1
        '
        Me.Needle1.LargeStep = 1.0R
        Me.Needle1.MouseControl = True
        Me.Needle1.SnapIncrement = 1.0R
        Me.Needle1.Length = 1.4!
        '
        'AngularTick1
        '
        Me.AngularTick1.Delta = 1.0!
        Me.AngularTick1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick1.LabelColor = System.Drawing.Color.Black
        Me.AngularTick1.LabelVisible = False
        Me.AngularTick1.InnerRadius = 1.4!
        Me.AngularTick1.OuterRadius = 1.5!
        Me.AngularTick1.Width = 0.1!
        Me.AngularTick1.StopValue = 63.0R
        Me.AngularTick1.LabelRadius = 1.0!
        '
        'AngularTick2
        '
        Me.AngularTick2.Delta = 10.0!
        Me.AngularTick2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick2.LabelColor = System.Drawing.Color.Black
        Me.AngularTick2.InnerRadius = 1.25!
        Me.AngularTick2.OuterRadius = 1.5!
        Me.AngularTick2.Width = 0.1!
        Me.AngularTick2.StopValue = 63.0R
        Me.AngularTick2.LabelRadius = 1.7!
        '
        'AngularTick3
        '
        Me.AngularTick3.Delta = 10.0!
        Me.AngularTick3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.AngularTick3.LabelColor = System.Drawing.Color.Black
        Me.AngularTick3.LabelVisible = False
        Me.AngularTick3.InnerRadius = 1.35!
        Me.AngularTick3.OuterRadius = 1.5!
        Me.AngularTick3.Width = 0.1!
        Me.AngularTick3.StartValue = 5.0R
        Me.AngularTick3.StopValue = 55.0R
        Me.AngularTick3.LabelRadius = 1.0!
        '
        'ToolStripContainer
        '
        Me.ToolStripContainer.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer.ContentPanel
        '
        Me.ToolStripContainer.ContentPanel.AutoScroll = True
        Me.ToolStripContainer.ContentPanel.Controls.Add(Me.SplitContainerV)
        Me.ToolStripContainer.ContentPanel.Size = New System.Drawing.Size(541, 479)
        Me.ToolStripContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer.LeftToolStripPanelVisible = False
        Me.ToolStripContainer.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer.Name = "ToolStripContainer"
        Me.ToolStripContainer.RightToolStripPanelVisible = False
        Me.ToolStripContainer.Size = New System.Drawing.Size(541, 504)
        Me.ToolStripContainer.TabIndex = 8
        Me.ToolStripContainer.Text = "ToolStripContainer1"
        '
        'ToolStripContainer.TopToolStripPanel
        '
        Me.ToolStripContainer.TopToolStripPanel.Controls.Add(Me.ToolStrip)
        '
        'ToolStrip
        '
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddButton, Me.DuplicateButton, Me.DeleteButton})
        Me.ToolStrip.Location = New System.Drawing.Point(3, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(72, 25)
        Me.ToolStrip.TabIndex = 0
        '
        'AddButton
        '
        Me.AddButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddButton.Image = My.Resources.Resources.AddIcon
        Me.AddButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(23, 22)
        Me.AddButton.Text = "Add New"
        '
        'DuplicateButton
        '
        Me.DuplicateButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DuplicateButton.Image = My.Resources.Resources.CopyIcon
        Me.DuplicateButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DuplicateButton.Name = "DuplicateButton"
        Me.DuplicateButton.Size = New System.Drawing.Size(23, 22)
        Me.DuplicateButton.Text = "Duplicate"
        '
        'DeleteButton
        '
        Me.DeleteButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteButton.Image = My.Resources.Resources.DeleteIcon
        Me.DeleteButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(23, 22)
        Me.DeleteButton.Text = "Delete"
        '
        'frmLocators
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 504)
        Me.Controls.Add(Me.ToolStripContainer)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLocators"
        Me.Text = "Locators"
        Me.SplitContainerV.Panel1.ResumeLayout(False)
        Me.SplitContainerV.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerV.ResumeLayout(False)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        CType(Me.LocatorID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripContainer.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer.ResumeLayout(False)
        Me.ToolStripContainer.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        CType(Me.LocatorSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LocatorList As System.Windows.Forms.ListBox
    Friend WithEvents LocatorName As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainerV As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LocatorSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AngularScale1 As GALDALOR.Instruments.AGauge.AngularScale
    Friend WithEvents Needle1 As GALDALOR.Instruments.AGauge.Needle
    Friend WithEvents AngularTick1 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents Annular1 As GALDALOR.Instruments.Common.Annular
    Friend WithEvents Annular2 As GALDALOR.Instruments.Common.Annular
    Friend WithEvents AngularTick2 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents AngularTick3 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents Caption1 As GALDALOR.Instruments.Common.Caption
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LocatorID As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LocatorType As System.Windows.Forms.ComboBox
End Class
