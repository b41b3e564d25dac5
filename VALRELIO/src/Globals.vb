' Holds the program's shared objects as module-level globals and runs startup and shutdown. Main
' checks the registered user and key stored in the registry. Only when licensed does it build and
' wire the objects in CreateObjects, open the serial interfaces and database named in the
' settings, show the main form modally, then save settings and tear down in DisposeObjects.
' CreateObjects sets the event routing: Powerbase, Scorpius and pit data reach shared handlers,
' the throttle processor and the pacer, while race events drive the leaderboard and race manager
' forms. The remaining helpers resize images, map list selections to item IDs, translate colour
' names and scan the locator table.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles

Module Globals
    ''' <summary>
    ''' StartFinish to Sector take the values 0 to 3 and None is 10, so a slot that is never
    ''' assigned reads as StartFinish, not None.
    ''' </summary>
    Enum LocatorTypes
        StartFinish
        PitIn
        PitOut
        Sector
        None = 10
    End Enum
    ''' <summary>
    ''' Upper bound 32 gives 33 slots, indexes 0 to 32, and LocatorsContain scans every one of them.
    ''' </summary>
    Public MyLocators(32) As LocatorTypes
    Public MyPB As Powerbase
    Public MyPit As PitBase
    Public MyCars As CarCollection
    Public MyRace As Race
    Public MyPacers As PaceThrottle
    Public MyDB As Database
    Public MyThrottleProcessor As ThrottleProcessor
    Public MyScorpiusThrottleIF As ScorpiusIF
    Public MyScorpiusLocatorIF As ScorpiusIF
    Public MyBluetoothDiscovery As BluetoothDiscovery
    Public MyLapTower As LapTower
    Public ProgramLicensedUser As String
    Public ProgramLicensed As Boolean
    Public MySettings As RegistrySettings
    Public MyTraceFile As TraceFile
    Public All_Off As Boolean
    ''' <summary>
    ''' Startup order matters because CreateObjects creates MySettings, so no setting can be read
    ''' before it runs, and the save and dispose steps wait on the modal main form.
    ''' </summary>
    Sub Main()

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.DoEvents()
        VIBlend.Utilities.Licensing.LicenseContent = "YOUR-VIBLEND-LICENSE-KEY"

        ' Seeds the VB random generator from the system timer, so Rnd sequences differ between
        ' runs.
        Randomize()
        MyTraceFile = New TraceFile

        ' The key is created first because Registry.GetValue returns Nothing when the key itself
        ' is missing, but returns the supplied default "" when only the value is missing.
        My.Computer.Registry.CurrentUser.CreateSubKey("Software\VALRELIO")
        Dim RegisteredUser As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VALRELIO", "User", "")
        Dim LicenseKey As String = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VALRELIO", "License", "")
        If frmLicense.CheckKey(RegisteredUser, LicenseKey) Then
            ProgramLicensed = True
            ProgramLicensedUser = RegisteredUser
        Else
            ProgramLicensed = False
        End If

        ' ProgramLicensed is tested again after the dialog, so startup continues only if the
        ' dialog's code sets it to True; otherwise Main returns without creating any objects.
        If ProgramLicensed = False Then
            frmLicense.ShowDialog()
        End If
        If ProgramLicensed Then

            frmSplash.Show()
            CreateObjects()
            Call InitSound()

            ' The tree's theme follows whether visual styles are really in effect, not just
            ' requested by the call at the top of Main.
            If IsVisualStylesEnabled() Then
                frmRaceManager.RaceTree.Theme = ARMSoft.FlexibleTreeView.eVisualTheme.eXP
            Else
                frmRaceManager.RaceTree.Theme = ARMSoft.FlexibleTreeView.eVisualTheme.eWindows
            End If

            ' Registers a filter that sees the application's window messages before they are
            ' dispatched.
            Application.AddMessageFilter(New VALRELIO.MessageFilter)

            ' "NONE" in a port setting means that interface is not used; the throttle listener
            ' gets the configured channel, while the locator listener is always opened on channel
            ' 0.
            If MySettings.ScorpiusPort <> "NONE" Then
                MyScorpiusThrottleIF.Open(MySettings.ScorpiusPort, MySettings.ScorpiusChannel, ScorpiusIF.ListenerTypes.Throttle)
            End If

            If MySettings.ScorpiusLocatorPort <> "NONE" Then
                MyScorpiusLocatorIF.Open(MySettings.ScorpiusLocatorPort, 0, ScorpiusIF.ListenerTypes.Locator)
            End If

            If MySettings.LapTowerPort <> "NONE" Then
                MyLapTower.Open(MySettings.LapTowerPort)
            End If

            ' Locators are loaded only when the database opened; the status bar shows the file
            ' path or "None".
            MyDB.Open(MySettings.DBFile)
            If MyDB.IsOpen Then
                frmMain.ToolStripDBLabel.Text = MySettings.DBFile
                MyDB.LoadLocators()
            Else
                frmMain.ToolStripDBLabel.Text = "None"
            End If


            ' Blocks until the main form closes, so settings are saved and objects disposed only
            ' at exit.
            frmMain.ShowDialog()
            MySettings.Save()
            DisposeObjects()
        End If
    End Sub

    ''' <summary>
    ''' Settings come first because the Powerbase and pit base take their type and port from them,
    ''' and the race is wired before the cars because each car is given MyRace.
    ''' </summary>
    Public Sub CreateObjects()
        MySettings = New RegistrySettings
        MyPacers = New PaceThrottle
        MyDB = New Database
        MyDB.Pacers = MyPacers
        MyPB = New Powerbase
        MyPB.PBType = MySettings.PBType
        MyPB.PortName = MySettings.SFPort
        MyPit = New PitBase
        MyPit.PitBaseType = MySettings.PitBaseType
        MyPit.PortName = MySettings.PLPort
        MyPit.PitType = MySettings.PLType
        MyRace = New Race
        MyRace.PB = MyPB
        MyRace.Pit = MyPit
        MyRace.Pacers = MyPacers
        MyRace.RaceLights = frmLeaderboard.Lights
        MyRace.RaceLights.Pit = MyPit
        MyRace.RaceTimer = frmTimer.RaceTimer
        MyCars = New CarCollection
        Dim board As Object = frmLeaderboard
        ' Six cars, IDs 1 to 6, each bound to the leaderboard control named CarInstruments plus
        ' its ID; a missing control leaves Instruments as Nothing. Each car's throttle recordings
        ' go to the pacer.
        For id As Integer = 1 To 6
            Dim c As New Car(id)
            c.Race = MyRace
            c.PB = MyPB
            c.Pit = MyPit
            c.Instruments = GetControlFromName(board, "CarInstruments" & id)
            c.Defaults()
            AddHandler c.Throttle.RecordThrottle, AddressOf MyPacers.PBRecordThrottle
            MyCars.Add(c)
        Next
        ' The race and Powerbase receive the collection only after all six cars are in it.
        MyRace.Cars = MyCars
        MyPB.Cars = MyCars
        MyThrottleProcessor = New ThrottleProcessor
        MyScorpiusThrottleIF = New ScorpiusIF
        MyScorpiusLocatorIF = New ScorpiusIF
        MyLapTower = New LapTower
        MyBluetoothDiscovery = New BluetoothDiscovery

        ' The Powerbase and the Scorpius throttle interface feed the same ThrottleProcessor
        ' handlers, so throttle data takes one path whichever hardware is in use.
        AddHandler MyPB.PBDataReceived, AddressOf EventHandlers.PBDataReceived
        AddHandler MyPB.ThrottleDataReceived, AddressOf MyThrottleProcessor.ThrottleDataReceived
        AddHandler MyPB.ThrottleConnectedChanged, AddressOf MyThrottleProcessor.ThrottleConnectedChanged
        AddHandler MyPB.RecordLap, AddressOf MyPacers.PBRecordLap
        AddHandler MyScorpiusThrottleIF.ThrottleDataReceived, AddressOf MyThrottleProcessor.ThrottleDataReceived
        AddHandler MyScorpiusThrottleIF.ThrottleConnectedChanged, AddressOf MyThrottleProcessor.ThrottleConnectedChanged
        AddHandler MyScorpiusLocatorIF.LocatorDataReceived, AddressOf EventHandlers.LocatorDataReceived
        AddHandler MyPit.DataReceived, AddressOf EventHandlers.PitDataReceived
        AddHandler MyRace.RaceDataChanged, AddressOf frmLeaderboard.UpdateDisplay
        AddHandler MyRace.RaceStatusChanged, AddressOf frmRaceManager.RaceStatusChanged
        AddHandler MyRace.TrackCallStatusChanged, AddressOf frmRaceManager.UpdateRaceButtons
    End Sub

    ''' <summary>
    ''' Shuts down in a fixed order, with the trace file closed last; only Bluetooth throttles need
    ''' disabling.
    ''' </summary>
    Public Sub DisposeObjects()
        ' Close the Laptower if open
        If MyLapTower.IsOpen Then
            MyLapTower.Close()
        End If

        MyPacers.KillWorker()
        MyDB.Close()
        Dim Car As Car
        For Each Car In MyCars
            If Car.Throttle.IsBluetooth Then
                Car.Throttle.DisableBluetooth()
            End If
        Next
        If Not MyScorpiusThrottleIF Is Nothing Then
            MyScorpiusThrottleIF.Close()
        End If
        If Not MyScorpiusLocatorIF Is Nothing Then
            MyScorpiusLocatorIF.Close()
        End If
        MyThrottleProcessor.Close()
        MyTraceFile.Close()
    End Sub

    ''' <summary>
    ''' Names are compared trimmed and case-insensitively, so " carinstruments1" matches
    ''' "CarInstruments1". Only direct children of the container are searched, and any exception,
    ''' such as a container with no Controls member, yields Nothing, the same as no match.
    ''' </summary>
    Public Function GetControlFromName(ByRef containerObj As Object, ByVal name As String) As Control
        Try
            For Each ctl As Control In containerObj.Controls
                If ctl.Name.ToUpper.Trim = name.ToUpper.Trim Then
                    Return ctl
                End If
            Next ctl
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Layout filled by comctl32's DllGetVersion; cbSize must hold the structure's size before the
    ''' call.
    ''' </summary>
    Private Structure DLLVERSIONINFO
        Public cbSize As Int32
        Public dwMajorVersion As Int32
        Public dwMinorVersion As Int32
        Public dwBuildNumber As Int32
        Public dwPlatformID As Int32
    End Structure

    <System.Runtime.InteropServices.DllImport("comctl32.dll", EntryPoint:="DllGetVersion", _
        ExactSpelling:=True, CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Private Function DllGetVersion(ByRef version As DLLVERSIONINFO) As Int32
    End Function
    <System.Runtime.InteropServices.DllImport("uxtheme.dll", EntryPoint:="IsThemeActive", _
        ExactSpelling:=True, CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Private Function IsThemeActive() As Boolean
    End Function

    <System.Runtime.InteropServices.DllImport("uxtheme.dll", EntryPoint:="IsAppThemed", _
        ExactSpelling:=True, CharSet:=Runtime.InteropServices.CharSet.Ansi, SetLastError:=True)> _
    Private Function IsAppThemed() As Boolean
    End Function

    ''' <summary>
    ''' True only on Windows NT 5.1 or later with comctl32 major version 5 or above, themes active
    ''' and the application themed.
    ''' </summary>
    Private Function IsVisualStylesEnabled() As Boolean
        Dim os As System.OperatingSystem
        Dim dllinst As DLLVERSIONINFO
        Dim i As Integer

        os = Environment.OSVersion
        ' And binds tighter than Or, so this reads (Major = 5 And Minor >= 1) Or Major > 5:
        ' versions 5.1 and 6.0 pass, 5.0 does not.
        If os.Platform = PlatformID.Win32NT AndAlso (os.Version.Major = 5 And os.Version.Minor >= 1 Or os.Version.Major > 5) Then

            dllinst = New DLLVERSIONINFO
            ' Five Int32 fields give 20 bytes.
            dllinst.cbSize = Len(dllinst)
            i = DllGetVersion(dllinst)
            ' A zero return means the version fields were filled; any other result gives False.
            If i = 0 Then
                If Not (dllinst.dwMajorVersion < 5 OrElse Not IsThemeActive() OrElse Not IsAppThemed()) Then
                    Return True
                End If
            End If
            Return False
        End If
        Return False
    End Function

    ''' <summary>
    ''' With preserveAspectRatio the smaller scale factor is used, so the result fits inside size:
    ''' 400x200 into 100x100 gives factors 0.25 and 0.5, hence 100x50. Otherwise the image is
    ''' stretched to size exactly. The caller owns the new bitmap, and the source is not disposed.
    ''' </summary>
    Public Function ResizeImage(ByVal image As Bitmap, ByVal size As Size, _
                                Optional ByVal preserveAspectRatio As Boolean = True) As Bitmap
        Dim newWidth As Integer
        Dim newHeight As Integer

        If preserveAspectRatio Then
            Dim origWidth As Integer = image.Width
            Dim origHeight As Integer = image.Height
            Dim percentWidth As Single = CSng(size.Width) / CSng(origWidth)
            Dim percentHeight As Single = CSng(size.Height) / CSng(origHeight)
            Dim percent As Single = If(percentHeight < percentWidth, percentHeight, percentWidth)
            newWidth = CInt(origWidth * percent)
            newHeight = CInt(origHeight * percent)
        Else
            newWidth = size.Width
            newHeight = size.Height
        End If
        Dim newImage As New Bitmap(newWidth, newHeight)
        Using g As Graphics = Graphics.FromImage(newImage)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(image, 0, 0, newWidth, newHeight)
        End Using
        Return newImage
    End Function

    ''' <summary>
    ''' Late-bound: mylist needs Text, Items and SelectedIndex, and its items need an ID member.
    ''' Text is cleared first, the first item whose ID equals id is selected, and a negative id or
    ''' no match leaves the selection at -1.
    ''' </summary>
    Public Sub SetListID(ByVal mylist As Object, ByVal id As Integer)
        Dim idx As Integer
        mylist.Text = ""
        If id >= 0 Then
            For idx = 0 To mylist.Items.Count - 1
                If mylist.Items(idx).ID = id Then
                    mylist.SelectedIndex = idx
                    Exit Sub
                End If
            Next idx
        End If
        mylist.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Returns -1 when nothing is selected, the same value SetListID treats as no selection.
    ''' </summary>
    Public Function GetListID(ByVal mylist As Object) As Integer
        If mylist.SelectedIndex >= 0 Then
            Return mylist.SelectedItem.ID
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Mono's list box, bound to a sorted source, neither follows a re-sort nor repaints an edited
    ''' name by itself: after a move the refresh gives it the view's order and the moved row, still
    ''' current, is selected again.
    ''' </summary>
    Public Sub FollowListMove(ByVal source As BindingSource, ByVal list As ListBox, ByVal e As System.ComponentModel.ListChangedEventArgs)
        If e.ListChangedType = System.ComponentModel.ListChangedType.ItemMoved Then
            source.CurrencyManager.Refresh()
            list.SelectedIndex = source.Position
        End If
        ' The repaint runs on every change type, not only on moves.
        list.Invalidate()
    End Sub

    ''' <summary>
    ''' GetColourName and GetColour are inverses for the six supported colours, so DeepSkyBlue maps
    ''' to "Blue" and back to DeepSkyBlue. Any other colour gives "Red", and any other string gives
    ''' Red.
    ''' </summary>
    Public Function GetColourName(ByVal c As System.Drawing.Color) As String
        Select Case c.Name
            Case "LawnGreen"
                Return ("Green")
            Case "Red", "Orange", "White", "Yellow"
                Return (c.Name)
            Case "DeepSkyBlue"
                Return ("Blue")
            Case Else
                Return ("Red")
        End Select
    End Function

    Public Function GetColour(ByVal s As String) As System.Drawing.Color
        Select Case s
            Case "Green"
                Return (Color.FromName("LawnGreen"))
            Case "Red", "Orange", "White", "Yellow"
                Return (Color.FromName(s))
            Case "Blue"
                Return (Color.FromName("DeepSkyBlue"))
            Case Else
                Return (Color.Red)
        End Select
    End Function

    ''' <summary>
    ''' Returns True at the first of the 33 slots holding t, and False if none does.
    ''' </summary>
    Public Function LocatorsContain(ByVal t As LocatorTypes) As Boolean
        Dim idx As Integer
        For idx = 0 To MyLocators.Count - 1
            If MyLocators(idx) = t Then Return True
        Next
        Return False
    End Function

End Module
