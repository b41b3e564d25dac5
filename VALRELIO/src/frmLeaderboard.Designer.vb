<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLeaderboard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLeaderboard))
        Me.CarInstruments1 = New VALRELIO.CarInstruments()
        Me.CarInstruments2 = New VALRELIO.CarInstruments()
        Me.CarInstruments3 = New VALRELIO.CarInstruments()
        Me.CarInstruments4 = New VALRELIO.CarInstruments()
        Me.CarInstruments5 = New VALRELIO.CarInstruments()
        Me.CarInstruments6 = New VALRELIO.CarInstruments()
        Me.ImageCollection1 = New GALDALOR.Instruments.Common.ImageCollection()
        Me.Lights = New VALRELIO.Lights()
        Me.TickerDisplay = New VALRELIO.Ticker()
        Me.SuspendLayout()
        '
        'CarInstruments1
        '
        Me.CarInstruments1.BackColor = System.Drawing.Color.Black
        Me.CarInstruments1.Location = New System.Drawing.Point(12, 13)
        Me.CarInstruments1.Name = "CarInstruments1"
        Me.CarInstruments1.Pitlane = False
        Me.CarInstruments1.Size = New System.Drawing.Size(341, 44)
        Me.CarInstruments1.TabIndex = 0
        '
        'CarInstruments2
        '
        Me.CarInstruments2.BackColor = System.Drawing.Color.Black
        Me.CarInstruments2.Location = New System.Drawing.Point(12, 49)
        Me.CarInstruments2.Name = "CarInstruments2"
        Me.CarInstruments2.Pitlane = False
        Me.CarInstruments2.Size = New System.Drawing.Size(341, 45)
        Me.CarInstruments2.TabIndex = 1
        '
        'CarInstruments3
        '
        Me.CarInstruments3.BackColor = System.Drawing.Color.Black
        Me.CarInstruments3.Location = New System.Drawing.Point(12, 90)
        Me.CarInstruments3.Name = "CarInstruments3"
        Me.CarInstruments3.Pitlane = False
        Me.CarInstruments3.Size = New System.Drawing.Size(341, 44)
        Me.CarInstruments3.TabIndex = 2
        '
        'CarInstruments4
        '
        Me.CarInstruments4.BackColor = System.Drawing.Color.Black
        Me.CarInstruments4.Location = New System.Drawing.Point(12, 140)
        Me.CarInstruments4.Name = "CarInstruments4"
        Me.CarInstruments4.Pitlane = False
        Me.CarInstruments4.Size = New System.Drawing.Size(341, 43)
        Me.CarInstruments4.TabIndex = 3
        '
        'CarInstruments5
        '
        Me.CarInstruments5.BackColor = System.Drawing.Color.Black
        Me.CarInstruments5.Location = New System.Drawing.Point(12, 189)
        Me.CarInstruments5.Name = "CarInstruments5"
        Me.CarInstruments5.Pitlane = False
        Me.CarInstruments5.Size = New System.Drawing.Size(341, 45)
        Me.CarInstruments5.TabIndex = 4
        '
        'CarInstruments6
        '
        Me.CarInstruments6.BackColor = System.Drawing.Color.Black
        Me.CarInstruments6.Location = New System.Drawing.Point(12, 240)
        Me.CarInstruments6.Name = "CarInstruments6"
        Me.CarInstruments6.Pitlane = False
        Me.CarInstruments6.Size = New System.Drawing.Size(341, 43)
        Me.CarInstruments6.TabIndex = 5
        '
        'ImageCollection1
        '
        Me.ImageCollection1.DataStream = CType(resources.GetObject("ImageCollection1.DataStream"), GALDALOR.Instruments.Common.XMLDataType)
        '
        'Lights
        '
        Me.Lights.BackColor = System.Drawing.Color.Black
        Me.Lights.ForeColor = System.Drawing.Color.Black
        Me.Lights.Location = New System.Drawing.Point(381, 49)
        Me.Lights.Name = "Lights"
        Me.Lights.Size = New System.Drawing.Size(250, 153)
        Me.Lights.TabIndex = 1
        '
        'TickerDisplay
        '
        Me.TickerDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TickerDisplay.Location = New System.Drawing.Point(12, 504)
        Me.TickerDisplay.Name = "TickerDisplay"
        Me.TickerDisplay.Size = New System.Drawing.Size(926, 20)
        Me.TickerDisplay.TabIndex = 6
        '
        'frmLeaderboard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(950, 536)
        Me.ControlBox = False
        Me.Controls.Add(Me.TickerDisplay)
        Me.Controls.Add(Me.CarInstruments1)
        Me.Controls.Add(Me.Lights)
        Me.Controls.Add(Me.CarInstruments2)
        Me.Controls.Add(Me.CarInstruments3)
        Me.Controls.Add(Me.CarInstruments4)
        Me.Controls.Add(Me.CarInstruments6)
        Me.Controls.Add(Me.CarInstruments5)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLeaderboard"
        Me.Text = "Leaderboard"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageCollection1 As GALDALOR.Instruments.Common.ImageCollection
    Friend WithEvents Lights As VALRELIO.Lights
    Friend WithEvents CarInstruments1 As VALRELIO.CarInstruments
    Friend WithEvents CarInstruments2 As VALRELIO.CarInstruments
    Friend WithEvents CarInstruments3 As VALRELIO.CarInstruments
    Friend WithEvents CarInstruments4 As VALRELIO.CarInstruments
    Friend WithEvents CarInstruments5 As VALRELIO.CarInstruments
    Friend WithEvents CarInstruments6 As VALRELIO.CarInstruments
    Friend WithEvents TickerDisplay As VALRELIO.Ticker
End Class
