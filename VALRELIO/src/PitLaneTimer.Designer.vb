<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PitLaneTimer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.StaticTimeDisplay = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.DisplayTimer = New System.Windows.Forms.Timer(Me.components)
        Me.MoveTimeDisplay = New GALDALOR.Instruments.NumericLed.NumericLed()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StaticTimeDisplay
        '
        Me.StaticTimeDisplay.BackPicture = Nothing
        Me.StaticTimeDisplay.Digits = 3
        Me.StaticTimeDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StaticTimeDisplay.FixedDecimal = True
        Me.StaticTimeDisplay.Location = New System.Drawing.Point(295, 3)
        Me.StaticTimeDisplay.Name = "StaticTimeDisplay"
        Me.StaticTimeDisplay.Size = New System.Drawing.Size(287, 250)
        Me.StaticTimeDisplay.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.StaticTimeDisplay.Text = "NumericLed1"
        '
        'DisplayTimer
        '
        '
        'MoveTimeDisplay
        '
        Me.MoveTimeDisplay.BackPicture = Nothing
        Me.MoveTimeDisplay.Digits = 3
        Me.MoveTimeDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MoveTimeDisplay.FixedDecimal = True
        Me.MoveTimeDisplay.Location = New System.Drawing.Point(3, 3)
        Me.MoveTimeDisplay.Name = "MoveTimeDisplay"
        Me.MoveTimeDisplay.Size = New System.Drawing.Size(286, 250)
        Me.MoveTimeDisplay.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
        Me.MoveTimeDisplay.Text = "NumericLed1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.MoveTimeDisplay, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.StaticTimeDisplay, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(585, 256)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'PitLaneTimer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "PitLaneTimer"
        Me.Size = New System.Drawing.Size(585, 256)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StaticTimeDisplay As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents DisplayTimer As System.Windows.Forms.Timer
    Friend WithEvents MoveTimeDisplay As GALDALOR.Instruments.NumericLed.NumericLed
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
