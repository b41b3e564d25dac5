' Declares the controls of a dockable window from the WeifenLuo docking library: a list box, text
' boxes, a picture box, numeric inputs, a track bar, a gauge, knobs, radio buttons, a ZedGraph
' chart, file and colour dialogs and a tool strip. Each control field is declared WithEvents, so
' handlers with Handles clauses on these fields attach on assignment and detach when the field is
' reassigned. The fields are Friend, so any code in the same assembly can reach them. Dispose
' first releases the components container when called from Dispose rather than from finalization,
' then always calls the base Dispose. Two private fields keep a dock state and a splitter flag per
' form instance.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base class still disposes the window even if disposing
        ' the container throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' must not be touched. components stays Nothing unless something assigns it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the window handle and the child controls. Skipping it would
            ' leak those resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CarList As System.Windows.Forms.ListBox
    Friend WithEvents CarDescription As System.Windows.Forms.TextBox
    Friend WithEvents CarNotes As System.Windows.Forms.TextBox
    Friend WithEvents CarPicture As System.Windows.Forms.PictureBox
    Friend WithEvents CarColourButton As System.Windows.Forms.Button
    Friend WithEvents CarFuelTankSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents CarFuelBurnRate As System.Windows.Forms.TrackBar
    Friend WithEvents SplitContainerV As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' A BindingSource wraps a list and tracks a current position. Controls bound to it read and
    ''' write the item at that position.
    ''' </summary>
    Friend WithEvents CarSource As System.Windows.Forms.BindingSource
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' A dialog shows nothing until ShowDialog is called on it. The same instance can be reused,
    ''' and it keeps its settings between calls.
    ''' </summary>
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColourDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolStripContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DuplicateButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteButton As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The gauge's scale, needle, ticks, rings and caption are declared as separate WithEvents
    ''' fields below, so each part can be reached on its own.
    ''' </summary>
    Friend WithEvents CarSafetySpeed As GALDALOR.Instruments.AGauge.AGauge
    Friend WithEvents AngularScale1 As GALDALOR.Instruments.AGauge.AngularScale
    Friend WithEvents Needle1 As GALDALOR.Instruments.AGauge.Needle
    Friend WithEvents AngularTick1 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents Annular1 As GALDALOR.Instruments.Common.Annular
    Friend WithEvents Annular2 As GALDALOR.Instruments.Common.Annular
    Friend WithEvents AngularTick2 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents AngularTick3 As GALDALOR.Instruments.Common.AngularTick
    Friend WithEvents Caption1 As GALDALOR.Instruments.Common.Caption
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CarFullTankSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents KnobMid As LBSoft.IndustrialCtrls.Knobs.LBKnob
    Friend WithEvents KnobSlope As LBSoft.IndustrialCtrls.Knobs.LBKnob
    Friend WithEvents KnobMax As LBSoft.IndustrialCtrls.Knobs.LBKnob
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonLinear As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonNonLinear As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownSlope As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownMid As System.Windows.Forms.NumericUpDown
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonStandard As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonInCarPro As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents CarLapSound As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CarLapSoundReset As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ThrottleGraph As ZedGraph.ZedGraphControl
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label24 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes this field private to the form. Until it is assigned it holds the
    ''' enum's zero value.
    ''' </summary>
    Dim pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState
    ''' <summary>
    ''' It starts as False for each new form and changes only where it is assigned.
    ''' </summary>
    Dim pSplitterMoving As Boolean

End Class
