Imports Microsoft.Win32

''' <summary>
''' Holds the race, penalty, lighting, sound and window settings. Save writes each value to
''' HKCU\Software\VALRELIO under a name matching its field, except the window size and location, which
''' are split into four values.
''' </summary>
Public Class RegistrySettings
    ''' <summary>
    ''' Enum values are saved as their integer position, so reordering or inserting members changes
    ''' what previously saved values mean.
    ''' </summary>
    Enum PowerEndTypes
        Disable
        Slow
        Normal
    End Enum

    Enum PenaltyActionTypes
        DriveThrough
        StopAndGo
    End Enum

    Enum Penalty3EffectTypes
        None
        NoLaps
        Disqualified
    End Enum

    Enum EmptyBehaviourTypes
        Normal
        Slow
        Disable
    End Enum

    Enum DisplayLabelType
        DriverName
        DriverImage
        CarName
        CarImage
    End Enum

    Enum DisplayColourTypes
        System
        Driver
        Car
    End Enum

    Public SFPort As String
    Public PLPort As String
    Public PBType As Powerbase.PowerbaseType
    Public PitBaseType As PitBase.PitBaseTypeValues
    Public PLType As PitBase.PitTypeValues

    Public DBFile As String

    Public WirelessTimeout As Integer
    Public WirelessReconnect As Boolean

    Public ScorpiusPort As String
    Public ScorpiusChannel As Integer
    Public ScorpiusLocatorPort As String
    Public LapTowerPort As String

    Public AuxTransmit As Boolean

    Public DisplayLabel As DisplayLabelType
    Public DisplayColour As DisplayColourTypes


    ''' <summary>
    ''' Saved by Color.Name, which is the colour's name for a known colour and a hex ARGB string
    ''' otherwise.
    ''' </summary>
    Public SystemColour1 As Color
    Public SystemColour2 As Color
    Public SystemColour3 As Color
    Public SystemColour4 As Color
    Public SystemColour5 As Color
    Public SystemColour6 As Color

    Public ShowStatusBar As Boolean
    Public WindowSize As Size
    Public WindowState As Integer
    Public WindowLocation As Point
    Public WindowSplitRaceMgrV As Integer
    Public WindowSplitRaceMgrH As Integer
    Public WindowSplitCarV As Integer
    Public WindowSplitDriverV As Integer
    Public WindowSplitTrackV As Integer
    Public WindowSplitLocatorV As Integer

    Public DisplayTickerTape As Boolean

    Public SoundGo As String
    Public SoundWinner As String
    Public SoundLeading As String
    Public SoundLap As String
    Public SoundFantastic As String
    Public SoundPitlane As String
    Public SoundPitGo As String
    Public SoundPitStop As String
    Public SoundRaceExit As String
    Public SoundQlyFinish As String

    Public SoundAlarm As String


    Public LightIF As String
    Public LightPort As String
    Public Red1 As Integer
    Public Red2 As Integer
    Public Red3 As Integer
    Public Red4 As Integer
    Public Red5 As Integer
    Public Green As Integer
    Public Amber As Integer

    ''' <summary>
    ''' SetValue stores Decimal and Boolean values as strings made by ToString, so whoever reads
    ''' them back must parse that text, and the decimal separator follows the current culture.
    ''' </summary>
    Public TrackCallDelay As Decimal
    Public AutoTrackCallEnabled As Boolean
    Public AutoTrackCallTime As Decimal

    Public RefuelTime As Decimal
    Public DisableOnEmpty As EmptyBehaviourTypes
    Public RefuelRate As Decimal

    Public PowerStart As Boolean
    Public PowerEnd As PowerEndTypes

    Public LastLap As Boolean
    Public TrackCallStop As Boolean
    Public TrackCallRefuel As Boolean

    Public PenaltyFalseStart As Boolean
    Public PenaltyTrackCall As Boolean
    Public PenaltyPitSpeeding As Boolean
    Public PenaltyTrackCallOvertaking As Boolean
    Public PenaltyMarshall As Boolean

    Public Penalty1Action As PenaltyActionTypes
    Public Penalty1Time As Decimal
    Public Penalty2Action As PenaltyActionTypes
    Public Penalty2Time As Decimal
    Public Penalty3Action As PenaltyActionTypes
    Public Panalty3Time As Decimal
    Public Penalty3Effect As Penalty3EffectTypes
    Public Penalty3Time As Decimal
    Public Penalty3Slow As Boolean
    Public Penalty1EndAmt As Decimal
    Public Penalty2EndAmt As Decimal
    Public Penalty3EndAmt As Decimal
    Public PenaltyAllowRefuel As Boolean

    Public TestPaceCars As Boolean

    Public BurnFuel As Boolean
    Public CarPerformance As Boolean

    Sub New()

    End Sub

    Sub Save()
        Dim key As RegistryKey
        ' The key is opened writable because SetValue fails on a read-only key.
        key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\VALRELIO", True)

        With key
            .SetValue("SFPort", Me.SFPort)
            ' CInt makes the enum a DWORD holding its position rather than its name.
            .SetValue("PBType", CInt(Me.PBType))
            .SetValue("PLPort", Me.PLPort)
            .SetValue("PitBaseType", CInt(Me.PitBaseType))
            .SetValue("PLType", CInt(Me.PLType))
            .SetValue("DBFile", Me.DBFile)
            ' Integer fields become DWORD values, while String fields become string values.
            .SetValue("WirelessTimeout", Me.WirelessTimeout)
            .SetValue("WirelessReconnect", Me.WirelessReconnect)
            .SetValue("ScorpiusPort", Me.ScorpiusPort)
            .SetValue("ScorpiusChannel", Me.ScorpiusChannel)
            .SetValue("ScorpiusLocatorPort", Me.ScorpiusLocatorPort)
            .SetValue("LapTowerPort", Me.LapTowerPort)
            .SetValue("AuxTransmit", Me.AuxTransmit)
            .SetValue("DisplayLabel", CInt(Me.DisplayLabel))
            .SetValue("DisplayColour", CInt(Me.DisplayColour))
            .SetValue("SystemColour1", Me.SystemColour1.Name)
            .SetValue("SystemColour2", Me.SystemColour2.Name)
            .SetValue("SystemColour3", Me.SystemColour3.Name)
            .SetValue("SystemColour4", Me.SystemColour4.Name)
            .SetValue("SystemColour5", Me.SystemColour5.Name)
            .SetValue("SystemColour6", Me.SystemColour6.Name)
            .SetValue("ShowStatusBar", Me.ShowStatusBar)
            ' WindowSize is stored as two separate values, WindowWidth and WindowHeight.
            .SetValue("WindowWidth", Me.WindowSize.Width)
            .SetValue("WindowHeight", Me.WindowSize.Height)
            .SetValue("WindowState", Me.WindowState)
            ' WindowLocation is stored as WindowLeft and WindowTop.
            .SetValue("WindowLeft", Me.WindowLocation.X)
            .SetValue("WindowTop", Me.WindowLocation.Y)
            .SetValue("DisplayTickerTape", Me.DisplayTickerTape)
            .SetValue("WindowSplitRaceMgrV", Me.WindowSplitRaceMgrV)
            .SetValue("WindowSplitRaceMgrH", Me.WindowSplitRaceMgrH)
            .SetValue("WindowSplitCarV", Me.WindowSplitCarV)
            .SetValue("WindowSplitDriverV", Me.WindowSplitDriverV)
            .SetValue("WindowSplitTrackV", Me.WindowSplitTrackV)
            .SetValue("WindowSplitLocatorV", Me.WindowSplitLocatorV)
            .SetValue("SoundGo", Me.SoundGo)
            .SetValue("SoundWinner", Me.SoundWinner)
            .SetValue("SoundLeading", Me.SoundLeading)
            .SetValue("SoundLap", Me.SoundLap)
            .SetValue("SoundFantastic", Me.SoundFantastic)
            .SetValue("SoundPitlane", Me.SoundPitlane)
            .SetValue("SoundPitGo", Me.SoundPitGo)
            .SetValue("SoundPitStop", Me.SoundPitStop)
            .SetValue("SoundRaceExit", Me.SoundRaceExit)
            .SetValue("SoundQlyFinish", Me.SoundQlyFinish)
            .SetValue("SoundAlarm", Me.SoundAlarm)
            .SetValue("LightIF", Me.LightIF)
            .SetValue("LightPort", Me.LightPort)
            .SetValue("Red1", Me.Red1)
            .SetValue("Red2", Me.Red2)
            .SetValue("Red3", Me.Red3)
            .SetValue("Red4", Me.Red4)
            .SetValue("Red5", Me.Red5)
            .SetValue("Green", Me.Green)
            .SetValue("Amber", Me.Amber)
            .SetValue("TrackCallDelay", Me.TrackCallDelay)
            .SetValue("AutoTrackCallEnabled", Me.AutoTrackCallEnabled)
            .SetValue("AutoTrackCallTime", Me.AutoTrackCallTime)
            .SetValue("RefuelTime", Me.RefuelTime)
            .SetValue("DisableOnEmpty", CInt(Me.DisableOnEmpty))
            .SetValue("RefuelRate", Me.RefuelRate)
            .SetValue("PowerStart", Me.PowerStart)
            .SetValue("PowerEnd", CInt(Me.PowerEnd))
            .SetValue("LastLap", Me.LastLap)
            .SetValue("TrackCallStop", Me.TrackCallStop)
            .SetValue("TrackCallRefuel", Me.TrackCallRefuel)
            .SetValue("PenaltyFalseStart", Me.PenaltyFalseStart)
            .SetValue("PenaltyTrackCall", Me.PenaltyTrackCall)
            .SetValue("PenaltyPitSpeeding", Me.PenaltyPitSpeeding)
            .SetValue("PenaltyTrackCallOvertaking", Me.PenaltyTrackCallOvertaking)
            .SetValue("PenaltyMarshall", Me.PenaltyMarshall)
            .SetValue("Penalty1Action", CInt(Me.Penalty1Action))
            .SetValue("Penalty1Time", Me.Penalty1Time)
            .SetValue("Penalty2Action", CInt(Me.Penalty2Action))
            .SetValue("Penalty2Time", Me.Penalty2Time)
            .SetValue("Penalty3Action", CInt(Me.Penalty3Action))
            .SetValue("Penalty3Time", Me.Penalty3Time)
            .SetValue("Penalty3Effect", CInt(Me.Penalty3Effect))
            .SetValue("Penalty3Slow", Me.Penalty3Slow)
            .SetValue("Penalty1EndAmt", Me.Penalty1EndAmt)
            .SetValue("Penalty2EndAmt", Me.Penalty2EndAmt)
            .SetValue("Penalty3EndAmt", Me.Penalty3EndAmt)
            .SetValue("PenaltyAllowRefuel", Me.PenaltyAllowRefuel)
            .SetValue("TestPaceCars", Me.TestPaceCars)
            .SetValue("BurnFuel", Me.BurnFuel)
            .SetValue("CarPerformance", Me.CarPerformance)
            ' Close releases the key handle once every value has been written.
            .Close()

        End With
    End Sub

End Class
