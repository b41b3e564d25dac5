<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThrottles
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
        Me.ThrottleLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.ThrottleControl1 = New VALRELIO.ThrottleControl()
        Me.ThrottleControl2 = New VALRELIO.ThrottleControl()
        Me.ThrottleControl3 = New VALRELIO.ThrottleControl()
        Me.ThrottleControl4 = New VALRELIO.ThrottleControl()
        Me.ThrottleControl5 = New VALRELIO.ThrottleControl()
        Me.ThrottleControl6 = New VALRELIO.ThrottleControl()
        Me.ThrottleLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ThrottleLayoutPanel
        '
        Me.ThrottleLayoutPanel.ColumnCount = 6
        Me.ThrottleLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ThrottleLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ThrottleLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ThrottleLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ThrottleLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ThrottleLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.ThrottleLayoutPanel.Controls.Add(Me.ThrottleControl1, 0, 0)
        Me.ThrottleLayoutPanel.Controls.Add(Me.ThrottleControl2, 1, 0)
        Me.ThrottleLayoutPanel.Controls.Add(Me.ThrottleControl3, 2, 0)
        Me.ThrottleLayoutPanel.Controls.Add(Me.ThrottleControl4, 3, 0)
        Me.ThrottleLayoutPanel.Controls.Add(Me.ThrottleControl5, 4, 0)
        Me.ThrottleLayoutPanel.Controls.Add(Me.ThrottleControl6, 5, 0)
        Me.ThrottleLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.ThrottleLayoutPanel.Name = "ThrottleLayoutPanel"
        Me.ThrottleLayoutPanel.RowCount = 1
        Me.ThrottleLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.ThrottleLayoutPanel.Size = New System.Drawing.Size(1130, 323)
        Me.ThrottleLayoutPanel.TabIndex = 0
        '
        'ThrottleControl1
        '
        Me.ThrottleControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleControl1.Location = New System.Drawing.Point(3, 3)
        Me.ThrottleControl1.Name = "ThrottleControl1"
        Me.ThrottleControl1.Size = New System.Drawing.Size(182, 317)
        Me.ThrottleControl1.TabIndex = 0
        Me.ThrottleControl1.Tag = "1"
        '
        'ThrottleControl2
        '
        Me.ThrottleControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleControl2.Location = New System.Drawing.Point(191, 3)
        Me.ThrottleControl2.Name = "ThrottleControl2"
        Me.ThrottleControl2.Size = New System.Drawing.Size(182, 317)
        Me.ThrottleControl2.TabIndex = 1
        Me.ThrottleControl2.Tag = "2"
        '
        'ThrottleControl3
        '
        Me.ThrottleControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleControl3.Location = New System.Drawing.Point(379, 3)
        Me.ThrottleControl3.Name = "ThrottleControl3"
        Me.ThrottleControl3.Size = New System.Drawing.Size(182, 317)
        Me.ThrottleControl3.TabIndex = 2
        Me.ThrottleControl3.Tag = "3"
        '
        'ThrottleControl4
        '
        Me.ThrottleControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleControl4.Location = New System.Drawing.Point(567, 3)
        Me.ThrottleControl4.Name = "ThrottleControl4"
        Me.ThrottleControl4.Size = New System.Drawing.Size(182, 317)
        Me.ThrottleControl4.TabIndex = 3
        Me.ThrottleControl4.Tag = "4"
        '
        'ThrottleControl5
        '
        Me.ThrottleControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleControl5.Location = New System.Drawing.Point(755, 3)
        Me.ThrottleControl5.Name = "ThrottleControl5"
        Me.ThrottleControl5.Size = New System.Drawing.Size(182, 317)
        Me.ThrottleControl5.TabIndex = 4
        Me.ThrottleControl5.Tag = "5"
        '
        'ThrottleControl6
        '
        Me.ThrottleControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThrottleControl6.Location = New System.Drawing.Point(943, 3)
        Me.ThrottleControl6.Name = "ThrottleControl6"
        Me.ThrottleControl6.Size = New System.Drawing.Size(184, 317)
        Me.ThrottleControl6.TabIndex = 5
        Me.ThrottleControl6.Tag = "6"
        '
        'frmThrottles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 323)
        Me.Controls.Add(Me.ThrottleLayoutPanel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmThrottles"
        Me.Text = "Throttles"
        Me.ThrottleLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ThrottleLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ThrottleControl1 As VALRELIO.ThrottleControl
    Friend WithEvents ThrottleControl2 As VALRELIO.ThrottleControl
    Friend WithEvents ThrottleControl3 As VALRELIO.ThrottleControl
    Friend WithEvents ThrottleControl4 As VALRELIO.ThrottleControl
    Friend WithEvents ThrottleControl5 As VALRELIO.ThrottleControl
    Friend WithEvents ThrottleControl6 As VALRELIO.ThrottleControl
End Class
