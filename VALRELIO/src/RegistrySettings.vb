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

    ''' <summary>
    ''' Stored by position, so DriveThrough is saved as 0 and StopAndGo as 1 for Penalty1Action
    ''' through Penalty3Action.
    ''' </summary>
    Enum PenaltyActionTypes
        DriveThrough
        StopAndGo
    End Enum

    ''' <summary>
    ''' None is stored as 0, NoLaps as 1 and Disqualified as 2, and Load uses None when
    ''' Penalty3Effect has no stored value.
    ''' </summary>
    Enum Penalty3EffectTypes
        None
        NoLaps
        Disqualified
    End Enum

    ''' <summary>
    ''' Has the same member names as PowerEndTypes but in reverse order, so a stored 0 means Normal
    ''' here and Disable there.
    ''' </summary>
    Enum EmptyBehaviourTypes
        Normal
        Slow
        Disable
    End Enum

    ''' <summary>
    ''' Members are numbered 0 to 3 in the order shown, and Load uses DriverName, at 0, as the
    ''' default.
    ''' </summary>
    Enum DisplayLabelType
        DriverName
        DriverImage
        CarName
        CarImage
    End Enum

    ''' <summary>
    ''' System is 0, Driver is 1 and Car is 2, and Load uses System as the default.
    ''' </summary>
    Enum DisplayColourTypes
        System
        Driver
        Car
    End Enum

    ''' <summary>
    ''' Load gives the literal text "NONE" to each port field that has no stored value, so on a
    ''' first run code reading these fields gets that text rather than Nothing or an empty string.
    ''' </summary>
    Public SFPort As String
    Public PLPort As String
    ''' <summary>
    ''' These fields hold enums declared on Powerbase and PitBase and are stored as integers like
    ''' the local enums, so the member order of those types also decides what saved values mean.
    ''' </summary>
    Public PBType As Powerbase.PowerbaseType
    Public PitBaseType As PitBase.PitBaseTypeValues
    Public PLType As PitBase.PitTypeValues

    ''' <summary>
    ''' Load's default for this field is an empty string, not Nothing.
    ''' </summary>
    Public DBFile As String

    ''' <summary>
    ''' On a first run these are 10 and True.
    ''' </summary>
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
    ''' <summary>
    ''' Load builds WindowSize from WindowWidth and WindowHeight, which default to 1024 by 768. It
    ''' builds WindowLocation from WindowLeft and WindowTop, which default to 0, 0.
    ''' </summary>
    Public WindowSize As Size
    ''' <summary>
    ''' This is a plain Integer rather than an enum, stored as a DWORD with a default of 0.
    ''' </summary>
    Public WindowState As Integer
    Public WindowLocation As Point
    ''' <summary>
    ''' Each splitter position is an Integer stored as a DWORD. RaceMgrV defaults to 300, RaceMgrH
    ''' to 250 and the other four to 150.
    ''' </summary>
    Public WindowSplitRaceMgrV As Integer
    Public WindowSplitRaceMgrH As Integer
    Public WindowSplitCarV As Integer
    Public WindowSplitDriverV As Integer
    Public WindowSplitTrackV As Integer
    Public WindowSplitLocatorV As Integer

    Public DisplayTickerTape As Boolean

    ''' <summary>
    ''' Load gives every sound field, SoundAlarm included, the text "Default" when nothing is
    ''' stored.
    ''' </summary>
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


    ''' <summary>
    ''' The default for LightIF is "None", which is spelled differently from the "NONE" that
    ''' LightPort and the other port fields get.
    ''' </summary>
    Public LightIF As String
    Public LightPort As String
    ''' <summary>
    ''' Red1 to Red5, Green and Amber default to 1 through 7 in that order, so no two of them start
    ''' with the same value.
    ''' </summary>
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
    ''' <summary>
    ''' AutoTrackCallTime, RefuelTime, RefuelRate and TrackCallDelay each default to 1 in Load.
    ''' </summary>
    Public AutoTrackCallEnabled As Boolean
    Public AutoTrackCallTime As Decimal

    Public RefuelTime As Decimal
    ''' <summary>
    ''' The default is Normal, which is stored as 0.
    ''' </summary>
    Public DisableOnEmpty As EmptyBehaviourTypes
    Public RefuelRate As Decimal

    Public PowerStart As Boolean
    ''' <summary>
    ''' The default is Normal, which is stored as 2 because PowerEndTypes lists Disable and Slow
    ''' first.
    ''' </summary>
    Public PowerEnd As PowerEndTypes

    Public LastLap As Boolean
    Public TrackCallStop As Boolean
    Public TrackCallRefuel As Boolean

    Public PenaltyFalseStart As Boolean
    Public PenaltyTrackCall As Boolean
    Public PenaltyPitSpeeding As Boolean
    Public PenaltyTrackCallOvertaking As Boolean
    Public PenaltyMarshall As Boolean

    ''' <summary>
    ''' Each penalty action defaults to DriveThrough, and each stored Time and EndAmt defaults to 0.
    ''' The penalty Booleans, together with PenaltyAllowRefuel, default to False.
    ''' </summary>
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

    ''' <summary>
    ''' The constructor runs Load, so every new instance starts from stored values or defaults. Load
    ''' also leaves the registry key in place, and Save depends on that key existing.
    ''' </summary>
    Sub New()
        Load()
    End Sub

    ''' <summary>
    ''' Reads back what Save writes. A value that is missing, as on a first run, takes its default.
    ''' </summary>
    Sub Load()
        Dim key As RegistryKey
        ' CreateSubKey opens the key if it exists and creates it otherwise, so Load works on a
        ' first run with nothing stored, and the key it returns is writable.
        key = My.Computer.Registry.CurrentUser.CreateSubKey("Software\VALRELIO")

        With key
            ' GetValue returns an Object and returns the second argument only when the value name
            ' is absent. String fields take the result through implicit conversion.
            Me.SFPort = .GetValue("SFPort", "NONE")
            ' Enum fields are assigned from the Integer that CInt produces. The default is passed
            ' as an Integer too, so it has the same form as the DWORD that Save writes.
            Me.PBType = CInt(.GetValue("PBType", CInt(Powerbase.PowerbaseType.C7042)))
            Me.PLPort = .GetValue("PLPort", "NONE")
            Me.PitBaseType = CInt(.GetValue("PitBaseType", CInt(PitBase.PitBaseTypeValues.PitPro)))
            Me.PLType = CInt(.GetValue("PLType", CInt(PitBase.PitTypeValues.PitEntryExitBeforeSF)))
            Me.DBFile = .GetValue("DBFile", "")
            Me.WirelessTimeout = CInt(.GetValue("WirelessTimeout", 10))
            ' CBool accepts both the Boolean default and the "True" or "False" text that Save
            ' stores, so a first-run default and a saved value convert the same way.
            Me.WirelessReconnect = CBool(.GetValue("WirelessReconnect", True))
            Me.ScorpiusPort = .GetValue("ScorpiusPort", "NONE")
            Me.ScorpiusChannel = CInt(.GetValue("ScorpiusChannel", 1))
            Me.ScorpiusLocatorPort = .GetValue("ScorpiusLocatorPort", "NONE")
            Me.LapTowerPort = .GetValue("LapTowerPort", "NONE")
            Me.AuxTransmit = CBool(.GetValue("AuxTransmit", False))
            Me.DisplayLabel = CInt(.GetValue("DisplayLabel", CInt(DisplayLabelType.DriverName)))
            Me.DisplayColour = CInt(.GetValue("DisplayColour", CInt(DisplayColourTypes.System)))
            ' Colours go through LoadColour instead of a plain GetValue because the stored text
            ' has to be turned back into a Color.
            Me.SystemColour1 = LoadColour(key, "SystemColour1", Color.Red)
            Me.SystemColour2 = LoadColour(key, "SystemColour2", Color.LawnGreen)
            Me.SystemColour3 = LoadColour(key, "SystemColour3", Color.DeepSkyBlue)
            Me.SystemColour4 = LoadColour(key, "SystemColour4", Color.Orange)
            Me.SystemColour5 = LoadColour(key, "SystemColour5", Color.White)
            Me.SystemColour6 = LoadColour(key, "SystemColour6", Color.Yellow)
            Me.ShowStatusBar = CBool(.GetValue("ShowStatusBar", True))
            ' If a stored value has the wrong kind, such as text that is not a number, CInt throws
            ' and Load stops before it reaches Close.
            Me.WindowSize = New Size(CInt(.GetValue("WindowWidth", 1024)), CInt(.GetValue("WindowHeight", 768)))
            Me.WindowState = CInt(.GetValue("WindowState", 0))
            Me.WindowLocation = New Point(CInt(.GetValue("WindowLeft", 0)), CInt(.GetValue("WindowTop", 0)))
            Me.DisplayTickerTape = CBool(.GetValue("DisplayTickerTape", True))
            Me.WindowSplitRaceMgrV = CInt(.GetValue("WindowSplitRaceMgrV", 300))
            Me.WindowSplitRaceMgrH = CInt(.GetValue("WindowSplitRaceMgrH", 250))
            Me.WindowSplitCarV = CInt(.GetValue("WindowSplitCarV", 150))
            Me.WindowSplitDriverV = CInt(.GetValue("WindowSplitDriverV", 150))
            Me.WindowSplitTrackV = CInt(.GetValue("WindowSplitTrackV", 150))
            Me.WindowSplitLocatorV = CInt(.GetValue("WindowSplitLocatorV", 150))
            Me.SoundGo = .GetValue("SoundGo", "Default")
            Me.SoundWinner = .GetValue("SoundWinner", "Default")
            Me.SoundLeading = .GetValue("SoundLeading", "Default")
            Me.SoundLap = .GetValue("SoundLap", "Default")
            Me.SoundFantastic = .GetValue("SoundFantastic", "Default")
            Me.SoundPitlane = .GetValue("SoundPitlane", "Default")
            Me.SoundPitGo = .GetValue("SoundPitGo", "Default")
            Me.SoundPitStop = .GetValue("SoundPitStop", "Default")
            Me.SoundRaceExit = .GetValue("SoundRaceExit", "Default")
            Me.SoundQlyFinish = .GetValue("SoundQlyFinish", "Default")
            Me.SoundAlarm = .GetValue("SoundAlarm", "Default")
            Me.LightIF = .GetValue("LightIF", "None")
            Me.LightPort = .GetValue("LightPort", "NONE")
            Me.Red1 = CInt(.GetValue("Red1", 1))
            Me.Red2 = CInt(.GetValue("Red2", 2))
            Me.Red3 = CInt(.GetValue("Red3", 3))
            Me.Red4 = CInt(.GetValue("Red4", 4))
            Me.Red5 = CInt(.GetValue("Red5", 5))
            Me.Green = CInt(.GetValue("Green", 6))
            Me.Amber = CInt(.GetValue("Amber", 7))
            ' CDec parses the text that Save wrote, and on a first run the default 1D gives
            ' exactly 1.
            Me.TrackCallDelay = CDec(.GetValue("TrackCallDelay", 1D))
            Me.AutoTrackCallEnabled = CBool(.GetValue("AutoTrackCallEnabled", False))
            Me.AutoTrackCallTime = CDec(.GetValue("AutoTrackCallTime", 1D))
            Me.RefuelTime = CDec(.GetValue("RefuelTime", 1D))
            Me.DisableOnEmpty = CInt(.GetValue("DisableOnEmpty", CInt(EmptyBehaviourTypes.Normal)))
            Me.RefuelRate = CDec(.GetValue("RefuelRate", 1D))
            Me.PowerStart = CBool(.GetValue("PowerStart", True))
            Me.PowerEnd = CInt(.GetValue("PowerEnd", CInt(PowerEndTypes.Normal)))
            Me.LastLap = CBool(.GetValue("LastLap", False))
            Me.TrackCallStop = CBool(.GetValue("TrackCallStop", True))
            Me.TrackCallRefuel = CBool(.GetValue("TrackCallRefuel", False))
            Me.PenaltyFalseStart = CBool(.GetValue("PenaltyFalseStart", False))
            Me.PenaltyTrackCall = CBool(.GetValue("PenaltyTrackCall", False))
            Me.PenaltyPitSpeeding = CBool(.GetValue("PenaltyPitSpeeding", False))
            Me.PenaltyTrackCallOvertaking = CBool(.GetValue("PenaltyTrackCallOvertaking", False))
            Me.PenaltyMarshall = CBool(.GetValue("PenaltyMarshall", False))
            Me.Penalty1Action = CInt(.GetValue("Penalty1Action", CInt(PenaltyActionTypes.DriveThrough)))
            Me.Penalty1Time = CDec(.GetValue("Penalty1Time", 0D))
            Me.Penalty2Action = CInt(.GetValue("Penalty2Action", CInt(PenaltyActionTypes.DriveThrough)))
            Me.Penalty2Time = CDec(.GetValue("Penalty2Time", 0D))
            Me.Penalty3Action = CInt(.GetValue("Penalty3Action", CInt(PenaltyActionTypes.DriveThrough)))
            Me.Penalty3Time = CDec(.GetValue("Penalty3Time", 0D))
            Me.Penalty3Effect = CInt(.GetValue("Penalty3Effect", CInt(Penalty3EffectTypes.None)))
            Me.Penalty3Slow = CBool(.GetValue("Penalty3Slow", False))
            Me.Penalty1EndAmt = CDec(.GetValue("Penalty1EndAmt", 0D))
            Me.Penalty2EndAmt = CDec(.GetValue("Penalty2EndAmt", 0D))
            Me.Penalty3EndAmt = CDec(.GetValue("Penalty3EndAmt", 0D))
            Me.PenaltyAllowRefuel = CBool(.GetValue("PenaltyAllowRefuel", False))
            Me.TestPaceCars = CBool(.GetValue("TestPaceCars", False))
            Me.BurnFuel = CBool(.GetValue("BurnFuel", False))
            Me.CarPerformance = CBool(.GetValue("CarPerformance", False))
            ' Close releases the key handle, and the fields keep the values already copied into
            ' them.
            .Close()
        End With
    End Sub

    ''' <summary>
    ''' Save writes Color.Name: a known colour's name, or hex ARGB for any other colour.
    ''' </summary>
    Private Function LoadColour(ByVal key As RegistryKey, ByVal name As String, ByVal fallback As Color) As Color
        ' The default is the fallback's own Name, so on a first run s is, for example, "Red",
        ' which takes the known-colour path below.
        Dim s As String = key.GetValue(name, fallback.Name)
        ' FromName does not fail on an unknown name; it returns a colour whose IsKnownColor is
        ' False. The next line uses that flag to tell a colour name from hex text.
        Dim c As Color = Color.FromName(s)
        If c.IsKnownColor Then Return c
        Dim argb As Integer
        ' Hex parsing accepts all eight digits, so "ff123456" parses to a negative Integer whose
        ' top byte is FF. FromArgb then splits it into alpha 255, red 0x12, green 0x34 and blue
        ' 0x56. Passing Nothing as the provider means the current culture's format info is used.
        If Integer.TryParse(s, Globalization.NumberStyles.HexNumber, Nothing, argb) Then Return Color.FromArgb(argb)
        ' Text that is neither a known colour name nor valid hex, such as a hand-edited value,
        ' returns the fallback instead of throwing.
        Return fallback
    End Function

    ''' <summary>
    ''' Writes every field back under the names Load reads, replacing what is there. OpenSubKey
    ''' returns Nothing when the key is missing, so Save relies on Load having created the key, as
    ''' the constructor does.
    ''' </summary>
    Sub Save()
        Dim key As RegistryKey
        ' The key is opened writable because SetValue fails on a read-only key.
        key = My.Computer.Registry.CurrentUser.OpenSubKey("Software\VALRELIO", True)

        With key
            ' Values are written one at a time, so if a SetValue throws partway through, the
            ' earlier values are already stored and the later ones keep their old contents.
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
            ' Name gives "Red" for Color.Red and hex text such as "ff123456" for a colour made by
            ' FromArgb, and these are the two forms LoadColour can read back.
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
            ' DisableOnEmpty and PowerEnd are both written as positions, so a stored 0 means
            ' Normal for DisableOnEmpty but Disable for PowerEnd.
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
            ' A new setting needs a SetValue here and a GetValue in Load under exactly the same
            ' name; otherwise it is either never read back or always gets its default.
            .SetValue("CarPerformance", Me.CarPerformance)
            ' Close releases the key handle once every value has been written.
            .Close()

        End With
    End Sub

End Class
