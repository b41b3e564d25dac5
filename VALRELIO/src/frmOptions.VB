Option Strict Off
Option Explicit On

Imports InTheHand.Net.Sockets
Imports InTheHand.Net
Imports InTheHand.Net.Ports
Imports System.IO.Ports

Imports ZedGraph

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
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

    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents LightsTab As System.Windows.Forms.TabPage
    Friend WithEvents LightInterface As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Red2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Red3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Red4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Red5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Green As System.Windows.Forms.NumericUpDown
    Friend WithEvents Amber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Red1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents SoundsTab As System.Windows.Forms.TabPage
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents SoundQlyFinish As System.Windows.Forms.ComboBox
    Friend WithEvents SoundRaceExit As System.Windows.Forms.ComboBox
    Friend WithEvents SoundPitGo As System.Windows.Forms.ComboBox
    Friend WithEvents SoundPitStop As System.Windows.Forms.ComboBox
    Friend WithEvents SoundPitlane As System.Windows.Forms.ComboBox
    Friend WithEvents SoundFantastic As System.Windows.Forms.ComboBox
    Friend WithEvents SoundLap As System.Windows.Forms.ComboBox
    Friend WithEvents SoundLeading As System.Windows.Forms.ComboBox
    Friend WithEvents SoundWinner As System.Windows.Forms.ComboBox
    Friend WithEvents SoundGo As System.Windows.Forms.ComboBox
    Friend WithEvents RaceOptionsTab As System.Windows.Forms.TabPage
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents LastLap1 As System.Windows.Forms.RadioButton
    Friend WithEvents LastLap0 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents PowerStart1 As System.Windows.Forms.RadioButton
    Friend WithEvents PowerStart0 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents PowerEnd1 As System.Windows.Forms.RadioButton
    Friend WithEvents PowerEnd0 As System.Windows.Forms.RadioButton
    Friend WithEvents PowerEnd2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents TrackCall1 As System.Windows.Forms.RadioButton
    Friend WithEvents TrackCall0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents DisplayTab As System.Windows.Forms.TabPage
    Friend WithEvents ColourLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Colour6 As System.Windows.Forms.ComboBox
    Friend WithEvents Colour5 As System.Windows.Forms.ComboBox
    Friend WithEvents Colour4 As System.Windows.Forms.ComboBox
    Friend WithEvents Colour3 As System.Windows.Forms.ComboBox
    Friend WithEvents Colour2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Colour1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DriverColoursButton As System.Windows.Forms.RadioButton
    Friend WithEvents CarColoursButton As System.Windows.Forms.RadioButton
    Friend WithEvents SystemColoursButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents RefuelTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents RefuelRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents ATCEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents AutoTrackCallTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents DisplayCarName As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayDriverImage As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayDriverName As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayCarImage As System.Windows.Forms.RadioButton
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents EmptyIgnore As System.Windows.Forms.RadioButton
    Friend WithEvents EmptyDisable As System.Windows.Forms.RadioButton
    Friend WithEvents EmptySlow As System.Windows.Forms.RadioButton
    Friend WithEvents OtherTab As System.Windows.Forms.TabPage
    Friend WithEvents Label11 As System.Windows.Forms.Label

    Public ChangesMade As Boolean
    Dim OldFuel0, OldFuel25, OldFuel50, OldFuel75, OldFuelPitlane As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
