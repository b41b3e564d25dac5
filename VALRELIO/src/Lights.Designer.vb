<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Lights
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Lights))
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.Red1 = New GALDALOR.Instruments.LED.LED()
        Me.Red3 = New GALDALOR.Instruments.LED.LED()
        Me.Red2 = New GALDALOR.Instruments.LED.LED()
        Me.Red5 = New GALDALOR.Instruments.LED.LED()
        Me.Red4 = New GALDALOR.Instruments.LED.LED()
        Me.Green1 = New GALDALOR.Instruments.LED.LED()
        Me.Amber1 = New GALDALOR.Instruments.LED.LED()
        Me.Green2 = New GALDALOR.Instruments.LED.LED()
        Me.Amber2 = New GALDALOR.Instruments.LED.LED()
        Me.Green3 = New GALDALOR.Instruments.LED.LED()
        Me.ImageCollection1 = New GALDALOR.Instruments.Common.ImageCollection()
        Me.TrackCallTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.Red1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Red4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Green1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Amber1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Green2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Amber2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Green3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.Color.Black
        Me.TableLayoutPanel.ColumnCount = 5
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel.Controls.Add(Me.Red1, 0, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Red3, 2, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Red2, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Red5, 4, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Red4, 3, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Green1, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Amber1, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Green2, 2, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Amber2, 3, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Green3, 4, 0)
        Me.TableLayoutPanel.ForeColor = System.Drawing.Color.Black
        Me.TableLayoutPanel.Location = New System.Drawing.Point(33, 16)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 2
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(532, 224)
        Me.TableLayoutPanel.TabIndex = 2
        '
        'Red1
        '
        Me.Red1.BackColor = System.Drawing.Color.Black
        Me.Red1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Red1.Location = New System.Drawing.Point(3, 115)
        Me.Red1.Name = "Red1"
        Me.Red1.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Red1.Size = New System.Drawing.Size(100, 106)
        Me.Red1.TabIndex = 15
        Me.Red1.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Red1.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.DarkGreen, CType(1, Byte))
        Me.Red1.LEDs.UpdateItem(0, "Style1")
        '
        'Red3
        '
        Me.Red3.BackColor = System.Drawing.Color.Black
        Me.Red3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Red3.Location = New System.Drawing.Point(215, 115)
        Me.Red3.Name = "Red3"
        Me.Red3.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Red3.Size = New System.Drawing.Size(100, 106)
        Me.Red3.TabIndex = 14
        Me.Red3.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Red3.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.DarkGreen, CType(1, Byte))
        Me.Red3.LEDs.UpdateItem(0, "Style1")
        '
        'Red2
        '
        Me.Red2.BackColor = System.Drawing.Color.Black
        Me.Red2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Red2.Location = New System.Drawing.Point(109, 115)
        Me.Red2.Name = "Red2"
        Me.Red2.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Red2.Size = New System.Drawing.Size(100, 106)
        Me.Red2.TabIndex = 13
        Me.Red2.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Red2.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.DarkGreen, CType(1, Byte))
        Me.Red2.LEDs.UpdateItem(0, "Style1")
        '
        'Red5
        '
        Me.Red5.BackColor = System.Drawing.Color.Black
        Me.Red5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Red5.Location = New System.Drawing.Point(427, 115)
        Me.Red5.Name = "Red5"
        Me.Red5.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Red5.Size = New System.Drawing.Size(102, 106)
        Me.Red5.TabIndex = 12
        Me.Red5.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Red5.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.DarkGreen, CType(1, Byte))
        Me.Red5.LEDs.UpdateItem(0, "Style1")
        '
        'Red4
        '
        Me.Red4.BackColor = System.Drawing.Color.Black
        Me.Red4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Red4.Location = New System.Drawing.Point(321, 115)
        Me.Red4.Name = "Red4"
        Me.Red4.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Red4.Size = New System.Drawing.Size(100, 106)
        Me.Red4.TabIndex = 11
        Me.Red4.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Red4.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.Lime, System.Drawing.Color.DarkGreen, CType(1, Byte))
        Me.Red4.LEDs.UpdateItem(0, "Style1")
        '
        'Green1
        '
        Me.Green1.BackColor = System.Drawing.Color.Black
        Me.Green1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Green1.Location = New System.Drawing.Point(3, 3)
        Me.Green1.Name = "Green1"
        Me.Green1.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Green1.Size = New System.Drawing.Size(100, 106)
        Me.Green1.TabIndex = 1
        Me.Green1.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, CType(1, Byte))
        Me.Green1.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Green1.LEDs.UpdateItem(0, "Style2")
        '
        'Amber1
        '
        Me.Amber1.BackColor = System.Drawing.Color.Black
        Me.Amber1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Amber1.Location = New System.Drawing.Point(109, 3)
        Me.Amber1.Name = "Amber1"
        Me.Amber1.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Amber1.Size = New System.Drawing.Size(100, 106)
        Me.Amber1.TabIndex = 7
        Me.Amber1.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, CType(1, Byte))
        Me.Amber1.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Amber1.Styles.Create("Style3", "[none]", "[none]", System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Amber1.LEDs.UpdateItem(0, "Style3")
        '
        'Green2
        '
        Me.Green2.BackColor = System.Drawing.Color.Black
        Me.Green2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Green2.Location = New System.Drawing.Point(215, 3)
        Me.Green2.Name = "Green2"
        Me.Green2.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Green2.Size = New System.Drawing.Size(100, 106)
        Me.Green2.TabIndex = 8
        Me.Green2.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, CType(1, Byte))
        Me.Green2.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Green2.LEDs.UpdateItem(0, "Style2")
        '
        'Amber2
        '
        Me.Amber2.BackColor = System.Drawing.Color.Black
        Me.Amber2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Amber2.Location = New System.Drawing.Point(321, 3)
        Me.Amber2.Name = "Amber2"
        Me.Amber2.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Amber2.Size = New System.Drawing.Size(100, 106)
        Me.Amber2.TabIndex = 9
        Me.Amber2.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, CType(1, Byte))
        Me.Amber2.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Amber2.Styles.Create("Style3", "[none]", "[none]", System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(16, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Amber2.LEDs.UpdateItem(0, "Style3")
        '
        'Green3
        '
        Me.Green3.BackColor = System.Drawing.Color.Black
        Me.Green3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Green3.Location = New System.Drawing.Point(427, 3)
        Me.Green3.Name = "Green3"
        Me.Green3.Orientation = GALDALOR.Instruments.Common.DisplayOrientation.Vertical
        Me.Green3.Size = New System.Drawing.Size(102, 106)
        Me.Green3.TabIndex = 10
        Me.Green3.Styles.Create("Style1", "[none]", "[none]", System.Drawing.Color.Red, System.Drawing.Color.DarkRed, CType(1, Byte))
        Me.Green3.Styles.Create("Style2", "[none]", "[none]", System.Drawing.Color.LimeGreen, System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer)), CType(1, Byte))
        Me.Green3.LEDs.UpdateItem(0, "Style2")
        '
        'ImageCollection1
        '
        Me.ImageCollection1.DataStream = CType(resources.GetObject("ImageCollection1.DataStream"), GALDALOR.Instruments.Common.XMLDataType)
        '
        'Lights
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "Lights"
        Me.Size = New System.Drawing.Size(603, 258)
        Me.TableLayoutPanel.ResumeLayout(False)
        CType(Me.Red1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Red4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Green1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Amber1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Green2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Amber2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Green3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Red1 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Red3 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Red2 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Red5 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Red4 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Green1 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Amber1 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Green2 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Amber2 As GALDALOR.Instruments.LED.LED
    Friend WithEvents Green3 As GALDALOR.Instruments.LED.LED
    Friend WithEvents ImageCollection1 As GALDALOR.Instruments.Common.ImageCollection
    Friend WithEvents TrackCallTimer As System.Windows.Forms.Timer

End Class
