<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPaceEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaceEdit))
        Me.ThrottleChart = New ZedGraph.ZedGraphControl
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GraphTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ClearDataBtn = New System.Windows.Forms.Button
        Me.RefreshChartBtn = New System.Windows.Forms.Button
        Me.NormaliseBtn = New System.Windows.Forms.Button
        Me.SaveBtn = New System.Windows.Forms.Button
        Me.ClearOverrideBtn = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.AnimateCheckBox = New System.Windows.Forms.CheckBox
        Me.UsageTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'ThrottleChart
        '
        Me.ThrottleChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ThrottleChart.Location = New System.Drawing.Point(12, 12)
        Me.ThrottleChart.Name = "ThrottleChart"
        Me.ThrottleChart.ScrollGrace = 0
        Me.ThrottleChart.ScrollMaxX = 0
        Me.ThrottleChart.ScrollMaxY = 0
        Me.ThrottleChart.ScrollMaxY2 = 0
        Me.ThrottleChart.ScrollMinX = 0
        Me.ThrottleChart.ScrollMinY = 0
        Me.ThrottleChart.ScrollMinY2 = 0
        Me.ThrottleChart.Size = New System.Drawing.Size(460, 281)
        Me.ThrottleChart.TabIndex = 0
        '
        'ClearDataBtn
        '
        Me.ClearDataBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearDataBtn.Location = New System.Drawing.Point(105, 318)
        Me.ClearDataBtn.Name = "ClearDataBtn"
        Me.ClearDataBtn.Size = New System.Drawing.Size(87, 32)
        Me.ClearDataBtn.TabIndex = 1
        Me.ClearDataBtn.Text = "Clear Data"
        Me.ClearDataBtn.UseVisualStyleBackColor = True
        '
        'RefreshChartBtn
        '
        Me.RefreshChartBtn.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RefreshChartBtn.Location = New System.Drawing.Point(198, 318)
        Me.RefreshChartBtn.Name = "RefreshChartBtn"
        Me.RefreshChartBtn.Size = New System.Drawing.Size(87, 32)
        Me.RefreshChartBtn.TabIndex = 2
        Me.RefreshChartBtn.Text = "Refresh Chart"
        Me.RefreshChartBtn.UseVisualStyleBackColor = True
        '
        'NormaliseBtn
        '
        Me.NormaliseBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NormaliseBtn.Location = New System.Drawing.Point(12, 318)
        Me.NormaliseBtn.Name = "NormaliseBtn"
        Me.NormaliseBtn.Size = New System.Drawing.Size(87, 32)
        Me.NormaliseBtn.TabIndex = 4
        Me.NormaliseBtn.Text = "Normalise"
        Me.NormaliseBtn.UseVisualStyleBackColor = True
        '
        'SaveBtn
        '
        Me.SaveBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveBtn.Location = New System.Drawing.Point(292, 318)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(87, 32)
        Me.SaveBtn.TabIndex = 5
        Me.SaveBtn.Text = "Save"
        Me.SaveBtn.UseVisualStyleBackColor = True
        '
        'ClearOverrideBtn
        '
        Me.ClearOverrideBtn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClearOverrideBtn.Location = New System.Drawing.Point(385, 318)
        Me.ClearOverrideBtn.Name = "ClearOverrideBtn"
        Me.ClearOverrideBtn.Size = New System.Drawing.Size(87, 32)
        Me.ClearOverrideBtn.TabIndex = 6
        Me.ClearOverrideBtn.Text = "Clear Data"
        Me.ClearOverrideBtn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 301)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Recorded Data"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(292, 301)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Manual Override Data"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'AnimateCheckBox
        '
        Me.AnimateCheckBox.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.AnimateCheckBox.AutoSize = True
        Me.AnimateCheckBox.Location = New System.Drawing.Point(211, 299)
        Me.AnimateCheckBox.Name = "AnimateCheckBox"
        Me.AnimateCheckBox.Size = New System.Drawing.Size(64, 17)
        Me.AnimateCheckBox.TabIndex = 9
        Me.AnimateCheckBox.Text = "Animate"
        Me.AnimateCheckBox.UseVisualStyleBackColor = True
        '
        'UsageTextBox
        '
        Me.UsageTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsageTextBox.BackColor = System.Drawing.Color.White
        Me.UsageTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.UsageTextBox.Location = New System.Drawing.Point(315, 51)
        Me.UsageTextBox.Multiline = True
        Me.UsageTextBox.Name = "UsageTextBox"
        Me.UsageTextBox.ReadOnly = True
        Me.UsageTextBox.Size = New System.Drawing.Size(133, 57)
        Me.UsageTextBox.TabIndex = 10
        Me.UsageTextBox.Text = "Pull the two guides away from the Y axis to change ranges of values. Right click" & _
            " to toggle lane change."
        Me.UsageTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmPaceEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 362)
        Me.Controls.Add(Me.UsageTextBox)
        Me.Controls.Add(Me.AnimateCheckBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ClearOverrideBtn)
        Me.Controls.Add(Me.SaveBtn)
        Me.Controls.Add(Me.NormaliseBtn)
        Me.Controls.Add(Me.RefreshChartBtn)
        Me.Controls.Add(Me.ClearDataBtn)
        Me.Controls.Add(Me.ThrottleChart)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "frmPaceEdit"
        Me.Text = "Pace Car Editor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ThrottleChart As ZedGraph.ZedGraphControl
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GraphTimer As System.Windows.Forms.Timer
    Friend WithEvents ClearDataBtn As System.Windows.Forms.Button
    Friend WithEvents RefreshChartBtn As System.Windows.Forms.Button
    Friend WithEvents NormaliseBtn As System.Windows.Forms.Button
    Friend WithEvents SaveBtn As System.Windows.Forms.Button
    Friend WithEvents ClearOverrideBtn As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents AnimateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UsageTextBox As System.Windows.Forms.TextBox
End Class
