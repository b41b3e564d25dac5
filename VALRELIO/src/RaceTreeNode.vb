''' <summary>
''' A tree node for a series, event or race row, carrying the race's mode, duration, date, track and
''' run state along with its row ID, with a Tag that marks the node kind.
''' </summary>
Public Class RaceTreeNode : Inherits ARMSoft.FlexibleTreeView.NodeWithImage
    Public Enum NodeTypes
        SeriesType
        EventType
        RaceType
    End Enum
    Public NodeType As NodeTypes
    Public RowID As Integer
    Public RaceMode As Race.TypeValues
    Public RaceDuration As Integer
    Public RaceHasRun As Boolean
    Public RaceIsActive As Boolean
    Public RaceDate As Date
    Public RaceTrack As Integer

    Public Sub New(ByVal nodetype As NodeTypes, ByVal rowid As Integer, ByVal text As String, Optional ByVal racemode As Integer = 0, Optional ByVal raceduration As Integer = 0, _
        Optional ByVal racehasrun As Boolean = False, Optional ByVal raceisactive As Boolean = False, Optional ByVal racedate As Date = #12:00:00 AM#, Optional ByVal racetrack As Integer = 0)
        Me.NodeType = nodetype
        Me.RowID = rowid
        Me.Text = text
        ' The integer mode is stored as a Race.TypeValues value.
        Me.RaceMode = racemode
        Me.RaceDuration = raceduration
        Me.RaceHasRun = racehasrun
        Me.RaceIsActive = raceisactive
        Me.RaceDate = racedate
        Me.RaceTrack = racetrack
        ' The Tag joins a kind letter to the row ID, so race row 12 gets "R12" and series row 12
        ' gets "S12", keeping tags of different kinds apart.
        Select Case NodeType
            Case NodeTypes.SeriesType
                Me.Tag = "S" & rowid
            Case NodeTypes.EventType
                Me.Tag = "E" & RowID
            Case NodeTypes.RaceType
                Me.Tag = "R" & RowID
        End Select
    End Sub
End Class
