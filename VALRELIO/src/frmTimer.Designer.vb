<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTimer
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TimerLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Amber1 = New GALDALOR.Instruments.LED.LED()
        Me.RaceTimer = New GALDALOR.Instruments.NumericLed.LEDCountdownClock()
        Me.Amber2 = New GALDALOR.Instruments.LED.LED()
        CType(Me.Amber1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Amber2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TimerLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TimerLayoutPanel
        '
        Me.TimerLayoutPanel.BackColor = System.Drawing.Color.Black
        Me.TimerLayoutPanel.ColumnCount = 3
        Me.TimerLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TimerLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TimerLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 80.0!))
        Me.TimerLayoutPanel.Controls.Add(Me.Amber1, 0, 0)
        Me.TimerLayoutPanel.Controls.Add(Me.RaceTimer, 1, 0)
        Me.TimerLayoutPanel.Controls.Add(Me.Amber2, 2, 0)
        Me.TimerLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TimerLayoutPanel.Name = "TimerLayoutPanel"
        Me.TimerLayoutPanel.RowCount = 1
        Me.TimerLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'Amber1
        '
        Me.Amber1.BackColor = System.Drawing.Color.Black
        Me.Amber1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Amber1.Name = "Amber1"
        Me.Amber1.Styles.Create("Style3", "[none]", "[none]", System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Amber1.LEDs.UpdateItem(0, "Style3")
        '
        'RaceTimer
        '
        Me.RaceTimer.BackColor = System.Drawing.Color.Black
        Me.RaceTimer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RaceTimer.Name = "RaceTimer"
        Me.RaceTimer.SegmentWidth = 8
        '
        'Amber2
        '
        Me.Amber2.BackColor = System.Drawing.Color.Black
        Me.Amber2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Amber2.Name = "Amber2"
        Me.Amber2.Styles.Create("Style3", "[none]", "[none]", System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Amber2.LEDs.UpdateItem(0, "Style3")
        '
        'frmTimer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 90)
        Me.Controls.Add(Me.TimerLayoutPanel)
        Me.Name = "frmTimer"
        Me.Text = "Timer"
        CType(Me.Amber1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Amber2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TimerLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TimerLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Amber1 As GALDALOR.Instruments.LED.LED
    Friend WithEvents RaceTimer As GALDALOR.Instruments.NumericLed.LEDCountdownClock
    Friend WithEvents Amber2 As GALDALOR.Instruments.LED.LED
End Class
