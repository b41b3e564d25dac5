<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventWizard))
        Me.NodeImage1 = New ARMSoft.FlexibleTreeView.NodeImage()
        Me.NodeTextBox1 = New ARMSoft.FlexibleTreeView.NodeTextBox()
        Me.NodeTextBox2 = New ARMSoft.FlexibleTreeView.NodeTextBox()
        Me.NodeComboBox1 = New ARMSoft.FlexibleTreeView.NodeComboBox()
        Me.NodeNumeric1 = New ARMSoft.FlexibleTreeView.NodeNumeric()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SerialPort = New System.IO.Ports.SerialPort(Me.components)
        Me.CarListBox = New System.Windows.Forms.CheckedListBox()
        Me.DriverListBox = New System.Windows.Forms.CheckedListBox()
        Me.RaceGrid = New System.Windows.Forms.DataGridView()
        Me.RaceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car1Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car2Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car3Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car4Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car5Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Car6Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CreateButton = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FavouriteCar = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RaceMarshalls = New System.Windows.Forms.NumericUpDown()
        Me.EuroRotateCheckBox = New System.Windows.Forms.CheckBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TrackListBox = New System.Windows.Forms.ComboBox()
        Me.DurationUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TypeListBox = New System.Windows.Forms.ComboBox()
        CType(Me.RaceGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.RaceMarshalls, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DurationUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NodeImage1
        '
        CType(Me.NodeImage1, ARMSoft.FlexibleTreeView.NodeControl).ColumnId = 0
        CType(Me.NodeImage1, ARMSoft.FlexibleTreeView.NodeControl).ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.NodeImage1, ARMSoft.FlexibleTreeView.NodeControl).ExcludeFromSelection = True
        '
        'NodeTextBox1
        '
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.EditableControl).ApplyChangesOnLostFocus = True
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.NodeControl).ColumnId = 0
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.TextControl).ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.EditableControl).Editable = True
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.EditableControl).EditHotKey = System.Windows.Forms.Keys.None
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.EditableControl).EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeTextBox1.TextWrapMode = ARMSoft.FlexibleTreeView.eTextWrapMode.None
        CType(Me.NodeTextBox1, ARMSoft.FlexibleTreeView.TextControl).Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        '
        'NodeTextBox2
        '
        CType(Me.NodeTextBox2, ARMSoft.FlexibleTreeView.NodeControl).ColumnId = 2
        CType(Me.NodeTextBox2, ARMSoft.FlexibleTreeView.TextControl).ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.NodeTextBox2, ARMSoft.FlexibleTreeView.BindableControl).DataFieldName = "RunDate"
        CType(Me.NodeTextBox2, ARMSoft.FlexibleTreeView.EditableControl).EditHotKey = System.Windows.Forms.Keys.None
        CType(Me.NodeTextBox2, ARMSoft.FlexibleTreeView.EditableControl).EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        Me.NodeTextBox2.TextWrapMode = ARMSoft.FlexibleTreeView.eTextWrapMode.None
        CType(Me.NodeTextBox2, ARMSoft.FlexibleTreeView.TextControl).Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        '
        'NodeComboBox1
        '
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.EditableControl).ApplyChangesOnLostFocus = True
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.NodeControl).ColumnId = 3
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.TextControl).ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.BindableControl).DataFieldName = "Type"
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.EditableControl).Editable = True
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.EditableControl).EditHotKey = System.Windows.Forms.Keys.None
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.EditableControl).EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.NodeControl).FillFreeSpace = True
        CType(Me.NodeComboBox1, ARMSoft.FlexibleTreeView.TextControl).Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        '
        'NodeNumeric1
        '
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.EditableControl).ApplyChangesOnLostFocus = True
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.NodeControl).ColumnId = 4
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.TextControl).ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.BindableControl).DataFieldName = "Duration"
        Me.NodeNumeric1.DecimalPlaces = 0
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.EditableControl).Editable = True
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.EditableControl).EditHotKey = System.Windows.Forms.Keys.None
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.EditableControl).EditStartMode = ARMSoft.FlexibleTreeView.eEditStartMode.Manual
        CType(Me.NodeNumeric1, ARMSoft.FlexibleTreeView.TextControl).Trimming = ARMSoft.FlexibleTreeView.eStringTrimming.EllipsisCharacter
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = "OpenFileDialog1"
        '
        'CarListBox
        '
        Me.CarListBox.CheckOnClick = True
        Me.CarListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CarListBox.FormattingEnabled = True
        Me.CarListBox.IntegralHeight = False
        Me.CarListBox.Location = New System.Drawing.Point(3, 0)
        Me.CarListBox.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.CarListBox.Name = "CarListBox"
        Me.CarListBox.Size = New System.Drawing.Size(144, 147)
        Me.CarListBox.Sorted = True
        Me.CarListBox.TabIndex = 0
        '
        'DriverListBox
        '
        Me.DriverListBox.CheckOnClick = True
        Me.DriverListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DriverListBox.FormattingEnabled = True
        Me.DriverListBox.IntegralHeight = False
        Me.DriverListBox.Location = New System.Drawing.Point(3, 153)
        Me.DriverListBox.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.DriverListBox.Name = "DriverListBox"
        Me.DriverListBox.Size = New System.Drawing.Size(144, 147)
        Me.DriverListBox.Sorted = True
        Me.DriverListBox.TabIndex = 1
        '
        'RaceGrid
        '
        Me.RaceGrid.AllowUserToAddRows = False
        Me.RaceGrid.AllowUserToDeleteRows = False
        Me.RaceGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RaceGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.RaceColumn, Me.Car1Column, Me.Car2Column, Me.Car3Column, Me.Car4Column, Me.Car5Column, Me.Car6Column})
        Me.RaceGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RaceGrid.Location = New System.Drawing.Point(0, 0)
        Me.RaceGrid.Name = "RaceGrid"
        Me.RaceGrid.ReadOnly = True
        Me.RaceGrid.RowHeadersVisible = False
        Me.RaceGrid.Size = New System.Drawing.Size(515, 300)
        Me.RaceGrid.TabIndex = 2
        '
        'RaceColumn
        '
        Me.RaceColumn.HeaderText = "Race"
        Me.RaceColumn.Name = "RaceColumn"
        Me.RaceColumn.ReadOnly = True
        Me.RaceColumn.Width = 60
        '
        'Car1Column
        '
        Me.Car1Column.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Car1Column.HeaderText = "Car1"
        Me.Car1Column.Name = "Car1Column"
        Me.Car1Column.ReadOnly = True
        '
        'Car2Column
        '
        Me.Car2Column.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Car2Column.HeaderText = "Car2"
        Me.Car2Column.Name = "Car2Column"
        Me.Car2Column.ReadOnly = True
        '
        'Car3Column
        '
        Me.Car3Column.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Car3Column.HeaderText = "Car3"
        Me.Car3Column.Name = "Car3Column"
        Me.Car3Column.ReadOnly = True
        '
        'Car4Column
        '
        Me.Car4Column.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Car4Column.HeaderText = "Car4"
        Me.Car4Column.Name = "Car4Column"
        Me.Car4Column.ReadOnly = True
        '
        'Car5Column
        '
        Me.Car5Column.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Car5Column.HeaderText = "Car5"
        Me.Car5Column.Name = "Car5Column"
        Me.Car5Column.ReadOnly = True
        '
        'Car6Column
        '
        Me.Car6Column.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Car6Column.HeaderText = "Car6"
        Me.Car6Column.Name = "Car6Column"
        Me.Car6Column.ReadOnly = True
        '
        'CreateButton
        '
        Me.CreateButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CreateButton.Location = New System.Drawing.Point(532, 53)
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.Size = New System.Drawing.Size(64, 38)
        Me.CreateButton.TabIndex = 3
        Me.CreateButton.Text = "Create"
        Me.CreateButton.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.RaceGrid)
        Me.SplitContainer1.Size = New System.Drawing.Size(669, 300)
        Me.SplitContainer1.SplitterDistance = 150
        Me.SplitContainer1.TabIndex = 4
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.CarListBox, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DriverListBox, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(150, 300)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.SplitContainer1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(675, 406)
        Me.TableLayoutPanel2.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FavouriteCar)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.RaceMarshalls)
        Me.Panel1.Controls.Add(Me.EuroRotateCheckBox)
        Me.Panel1.Controls.Add(Me.CancelButton)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TrackListBox)
        Me.Panel1.Controls.Add(Me.DurationUpDown)
        Me.Panel1.Controls.Add(Me.TypeListBox)
        Me.Panel1.Controls.Add(Me.CreateButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 309)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(669, 94)
        Me.Panel1.TabIndex = 5
        '
        'FavouriteCar
        '
        Me.FavouriteCar.AutoSize = True
        Me.FavouriteCar.Location = New System.Drawing.Point(193, 37)
        Me.FavouriteCar.Name = "FavouriteCar"
        Me.FavouriteCar.Size = New System.Drawing.Size(107, 17)
        Me.FavouriteCar.TabIndex = 14
        Me.FavouriteCar.Text = "Use favourite car"
        Me.FavouriteCar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(311, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Race marshalls"
        '
        'RaceMarshalls
        '
        Me.RaceMarshalls.Location = New System.Drawing.Point(396, 10)
        Me.RaceMarshalls.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RaceMarshalls.Name = "RaceMarshalls"
        Me.RaceMarshalls.Size = New System.Drawing.Size(80, 20)
        Me.RaceMarshalls.TabIndex = 12
        '
        'EuroRotateCheckBox
        '
        Me.EuroRotateCheckBox.AutoSize = True
        Me.EuroRotateCheckBox.Location = New System.Drawing.Point(193, 11)
        Me.EuroRotateCheckBox.Name = "EuroRotateCheckBox"
        Me.EuroRotateCheckBox.Size = New System.Drawing.Size(91, 17)
        Me.EuroRotateCheckBox.TabIndex = 11
        Me.EuroRotateCheckBox.Text = "Euro Rotation"
        Me.EuroRotateCheckBox.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.Location = New System.Drawing.Point(602, 53)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(64, 38)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.Text = "Cancel"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Track"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Duration"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Type"
        '
        'TrackListBox
        '
        Me.TrackListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TrackListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TrackListBox.FormattingEnabled = True
        Me.TrackListBox.Location = New System.Drawing.Point(67, 62)
        Me.TrackListBox.Name = "TrackListBox"
        Me.TrackListBox.Size = New System.Drawing.Size(80, 21)
        Me.TrackListBox.Sorted = True
        Me.TrackListBox.TabIndex = 6
        '
        'DurationUpDown
        '
        Me.DurationUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DurationUpDown.Location = New System.Drawing.Point(67, 36)
        Me.DurationUpDown.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.DurationUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.DurationUpDown.Name = "DurationUpDown"
        Me.DurationUpDown.Size = New System.Drawing.Size(80, 20)
        Me.DurationUpDown.TabIndex = 5
        Me.DurationUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TypeListBox
        '
        Me.TypeListBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TypeListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeListBox.FormattingEnabled = True
        Me.TypeListBox.Location = New System.Drawing.Point(67, 9)
        Me.TypeListBox.Name = "TypeListBox"
        Me.TypeListBox.Size = New System.Drawing.Size(80, 21)
        Me.TypeListBox.Sorted = True
        Me.TypeListBox.TabIndex = 4
        '
        'frmEventWizard
        '
        Me.AcceptButton = Me.CreateButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(675, 406)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(550, 400)
        Me.Name = "frmEventWizard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Event Wizard"
        CType(Me.RaceGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.RaceMarshalls, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DurationUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NodeTextBox1 As ARMSoft.FlexibleTreeView.NodeTextBox
    Friend WithEvents NodeTextBox2 As ARMSoft.FlexibleTreeView.NodeTextBox
    Friend WithEvents NodeImage1 As ARMSoft.FlexibleTreeView.NodeImage
    Friend WithEvents NodeComboBox1 As ARMSoft.FlexibleTreeView.NodeComboBox
    Friend WithEvents NodeNumeric1 As ARMSoft.FlexibleTreeView.NodeNumeric
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SerialPort As System.IO.Ports.SerialPort
    Friend WithEvents CarListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents DriverListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents RaceGrid As System.Windows.Forms.DataGridView
    Friend WithEvents CreateButton As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackListBox As System.Windows.Forms.ComboBox
    Friend WithEvents DurationUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents TypeListBox As System.Windows.Forms.ComboBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents RaceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Car1Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Car2Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Car3Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Car4Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Car5Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Car6Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EuroRotateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RaceMarshalls As System.Windows.Forms.NumericUpDown
    Friend WithEvents FavouriteCar As System.Windows.Forms.CheckBox
End Class
