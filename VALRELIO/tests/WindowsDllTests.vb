''' <summary>
''' Checks the non-linear throttle map, the K8055 start lights and custom sound cues. The light test
''' reads the board's state from standard error: BoardReport points descriptor 2 at a temp file
''' through libc dup, dup2 and open, runs the action, restores the descriptor and returns the last
''' "k8055:" line. That line is compared with the string Outputs builds for the channels expected to
''' be lit.
''' </summary>
Public Class WindowsDllTests
    Private Declare Function dup Lib "libc" (fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (oldfd As Integer, newfd As Integer) As Integer
    Private Declare Function open Lib "libc" (path As String, flags As Integer, mode As Integer) As Integer
    ''' <summary>
    ''' libc's close is bound under the name closefd.
    ''' </summary>
    Private Declare Function closefd Lib "libc" Alias "close" (fd As Integer) As Integer

    ' A non-linear profile through a C7042 gives the natural cubic spline through the knots
    ' (0, 19, 23, 25, 27, 31, 63 at inputs 10, 20, 25, 30, 35, 40, 50), rounded, at and between them.
    <Fact>
    Public Sub NonLinearThrottleFollowsTheSpline()
        Globals.CreateObjects()
        Try
            MySettings.CarPerformance = False
            MyPB.PBType = Powerbase.PowerbaseType.C7042
            Dim t As Throttle = MyCars(1).Throttle
            Dim got As Integer = -1
            ' Each reading overwrites got with the low six bits of the throttle value. It stays -1
            ' if no event comes.
            AddHandler t.RecordThrottle, Sub(c, th, clock) got = th And 63
            t.Connected = True
            t.MapProfile = Throttle.ThrottleProfile.NonLinear
            t.MapMid = 25
            t.MapSlope = 2
            t.MapMax = 63
            ' The first seven inputs are the knots; the last four fall between them.
            Dim inputs = {10, 20, 25, 30, 35, 40, 50, 15, 43, 45, 48}
            Dim outputs = inputs.Select(Function(i)
                                            Threading.Thread.Sleep(20)   ' a controller's update rate
                                            t.Value = CByte(i)
                                            ' got is read right after Value is set, so the
                                            ' assertion relies on RecordThrottle being raised
                                            ' before the setter returns.
                                            Return got
                                        End Function).ToArray
            Assert.Equal({0, 19, 23, 25, 27, 31, 63, 11, 38, 44, 55}, outputs)
        Finally
            MyPacers.KillWorker()
        End Try
    End Sub

    ' Each step of the start sequence lights, on the K8055 board, the channels set in Options.
    <Fact>
    Public Sub K8055StartLightsUseTheChosenChannels()
        Globals.CreateObjects()
        Try
            MySettings.LightIF = "Velleman K8055"
            MySettings.Amber = 1
            MySettings.Green = 3
            Dim reds = {8, 7, 6, 5, 4}
            MySettings.Red1 = 8 : MySettings.Red2 = 7 : MySettings.Red3 = 6 : MySettings.Red4 = 5 : MySettings.Red5 = 4
            Dim lights As Lights = MyRace.RaceLights
            ' Red1 to Red5 must sit in columns 0 to 4 of the lights' table, in that order.
            Assert.Equal({0, 1, 2, 3, 4}, {lights.Red1, lights.Red2, lights.Red3, lights.Red4, lights.Red5}.Select(Function(r) lights.TableLayoutPanel.GetPositionFromControl(r).Column))
            ' All channels are switched off first, so each report reflects only the reds lit so
            ' far.
            lights.AllOff()
            For n As Integer = 1 To 5
                ' A copy of n is made so that the lambda captures this iteration's value.
                Dim k As Integer = n
                ' RedsOn(k) must light the first k channels of reds. For example, k = 2 expects
                ' "k8055: outputs 1:off 2:off 3:off 4:off 5:off 6:off 7:on 8:on".
                Assert.Equal(Outputs(reds.Take(k)), BoardReport(Sub() lights.RedsOn(k)))
            Next
            ' After GreenOn, only channel 3 is expected on; the amber channel and every red are
            ' off.
            Assert.Equal(Outputs({3}), BoardReport(Sub() lights.GreenOn()))
        Finally
            MyPacers.KillWorker()
        End Try
    End Sub

    ' A custom sound file set for a cue is opened and played by the MCI device.
    <Fact>
    Public Sub CustomSoundCuePlaysTheFile()
        Dim wav As String = Path.Combine(Path.GetTempPath(), "cue " & Guid.NewGuid.ToString & ".wav")
        Using w As New BinaryWriter(File.Create(wav))
            ' This writes a PCM WAV header: format 1, mono, 8000 samples per second, 8000 bytes
            ' per second, 1-byte blocks, 8 bits per sample. The 16000 data bytes at 8000 bytes per
            ' second last 2 s, so the cue is still playing when it is checked.
            w.Write("RIFF".ToCharArray) : w.Write(36 + 16000) : w.Write("WAVEfmt ".ToCharArray) : w.Write(16)
            w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray) : w.Write(16000) : w.Write(New Byte(15999) {})
        End Using
        ' New settings are made before InitSound, and the cue's file is set after it.
        Globals.MySettings = New RegistrySettings
        Sounds.InitSound()
        MySettings.SoundFantastic = wav
        Sounds.PlaySound(Sounds.SoundFantastic, Nothing)
        Try
            Assert.True(Sounds.MusicLibrary.isPlaying)
        Finally
            Sounds.MusicLibrary.stopPlay()
        End Try
    End Sub

    Private Shared Function Outputs(lit As IEnumerable(Of Integer)) As String
        ' Channels 1 to 8 are listed in order, each as on or off depending on whether lit contains
        ' it.
        Return "k8055: outputs " & String.Join(" ", Enumerable.Range(1, 8).Select(Function(ch) ch & ":" & If(lit.Contains(ch), "on", "off")))
    End Function

    ' The board's last state report (standard error) while action runs.
    Private Shared Function BoardReport(action As Action) As String
        Dim log As String = Path.GetTempFileName()
        ' A duplicate of standard error is kept so that descriptor 2 can be restored after the
        ' action.
        Dim saved As Integer = dup(2)
        Dim fd As Integer = open(log, &H241, &H1A4)    ' O_WRONLY | O_CREAT | O_TRUNC, 0644
        ' From here on, anything written to descriptor 2, including the board's reports, goes to
        ' the temp file.
        dup2(fd, 2)
        Try
            action()
        Finally
            ' Descriptor 2 is restored and both extra descriptors are closed before the file is
            ' read, so the file is complete.
            dup2(saved, 2)
            closefd(fd)
            closefd(saved)
        End Try
        ' Last throws if the action produced no "k8055:" line, which fails the test.
        Return File.ReadAllLines(log).Last(Function(l) l.StartsWith("k8055:"))
    End Function
End Class
