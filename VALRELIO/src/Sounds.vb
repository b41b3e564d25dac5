' Plays race-event sounds identified by integer constants. Each event is sent to an embedded
' resource through My.Computer.Audio, to a file played by MusicLibrary, to speech synthesis, or to
' nothing, depending on the matching MySettings string. InitSound must run first, because
' PlaySound and IsSoundPlaying use the MusicLibrary and synth objects it creates. PlaySound
' records each event and its time in LastSound and LastSoundTime. Before playing a lower-priority
' event it asks IsSoundPlaying whether the previous high-priority sound is still within its
' window, and drops the new event if so.
Imports System.IO
Imports System.Speech.Synthesis
Module Sounds
    'Sound constants
    Public Const SoundFantastic = 1
    Public Const SoundGo = 2
    Public Const SoundLap = 3
    Public Const SoundLeading = 4
    Public Const SoundPitGo = 5
    Public Const SoundPitlane = 6
    Public Const SoundPitStop = 7
    Public Const SoundRaceExit = 8
    Public Const SoundWinner = 9
    Public Const SoundQlyFinish = 10
    Public Const SoundAlarm = 11
    ''' <summary>
    ''' RaceLightsOut has the same value as SoundGo (2) and RaceTrackCall the same as SoundAlarm
    ''' (11), so PlaySound handles them identically.
    ''' </summary>
    Public Const RaceLightsOut = SoundGo
    Public Const RaceTrackCall = SoundAlarm
    ''' <summary>
    ''' Members reuse the sound constants' values, so a member converted to Integer selects the same
    ''' PlaySound branch as its constant; SoundGo, SoundQlyFinish and SoundAlarm have no member
    ''' here.
    ''' </summary>
    Public Enum SoundFiles
        FastestLap = SoundFantastic
        Lap = SoundLap
        YouAreLeading_GP = SoundLeading
        Full = SoundPitGo
        PitEntry_Car = SoundPitlane
        NearlyOutOfFuel = SoundPitStop
        Disqualified = SoundRaceExit
        Winner_GP = SoundWinner
    End Enum
    Public MusicLibrary As csMusicLibrary
    ''' <summary>
    ''' Both are overwritten at the end of every PlaySound call that is not suppressed, including
    ''' silent ones ("None" setting or SoundGo), which also ends any pending priority window.
    ''' </summary>
    Private LastSoundTime As Date
    Private LastSound As Integer
    Public synth As SpeechSynthesizer
    ''' <summary>
    ''' MusicLibrary and synth stay Nothing until this runs, so calling PlaySound first would fail
    ''' on the first member access.
    ''' </summary>
    Public Sub InitSound()
        LastSound = 0
        LastSoundTime = Now()
        MusicLibrary = New csMusicLibrary
        synth = New SpeechSynthesizer
    End Sub
    ''' <summary>
    ''' sfile is the setting string of the last sound. "None" never blocks. "Default" cannot query
    ''' My.Computer.Audio, so it compares elapsed milliseconds to duration; e.g. duration 3826 with
    ''' 2000 ms elapsed returns True, with 4000 ms elapsed returns False. Any other value, "Speech"
    ''' included, asks MusicLibrary.isPlaying.
    ''' </summary>
    Public Function IsSoundPlaying(ByVal sfile As String, ByVal duration As Long) As Boolean

        Dim timespan As TimeSpan
        timespan = Now().Subtract(LastSoundTime)
        Select Case sfile
            Case "None"
                Return False
            Case "Default"
                If timespan.TotalMilliseconds > duration Then
                    Return False
                Else
                    Return True
                End If
            Case Else
                Return MusicLibrary.isPlaying
        End Select
    End Function

    Public Sub PlaySound(ByVal sound As Integer, ByVal c As Car)
        'Avoid overwriting higher priority sounds
        If sound <> SoundPitStop AndAlso sound <> SoundRaceExit AndAlso sound <> SoundLeading AndAlso sound <> SoundWinner AndAlso sound <> SoundPitGo AndAlso sound <> SoundQlyFinish Then
            ' Only the most recent sound is checked. Each number is that sound's window in
            ' milliseconds, used when its setting is "Default".
            Select Case LastSound
                Case SoundPitStop
                    ' Example: SoundPitStop played 1 s ago with "Default" gives 1000 < 3826, so
                    ' the lap chime is dropped and LastSound/LastSoundTime stay unchanged.
                    If IsSoundPlaying(MySettings.SoundPitStop, 3826) Then
                        Return 'don't play PlaySound after higher priority sound within their periods of validity
                    End If
                Case SoundRaceExit
                    If IsSoundPlaying(MySettings.SoundRaceExit, 6191) Then
                        Return
                    End If
                Case SoundLeading
                    If IsSoundPlaying(MySettings.SoundLeading, 1971) Then
                        Return
                    End If
                Case SoundWinner
                    If IsSoundPlaying(MySettings.SoundWinner, 5760) Then
                        Return
                    End If
                Case SoundPitGo
                    If IsSoundPlaying(MySettings.SoundPitGo, 1421) Then
                        Return
                    End If
                Case SoundQlyFinish
                    If IsSoundPlaying(MySettings.SoundQlyFinish, 2464) Then
                        Return
                    End If
            End Select
        End If

        Select Case sound

            Case SoundFantastic ' Quickest Lap in Race or Practice
                ' Every branch follows the same pattern: "Default" stops MusicLibrary before
                ' playing the embedded resource, and a custom path stops My.Computer.Audio before
                ' playing the file, so the two players never sound together.
                Select Case MySettings.SoundFantastic
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundFantastic, AudioPlayMode.Background)
                    Case "None"

                    ' Any value other than "Default" or "None" is treated as a file path for
                    ' MusicLibrary.
                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundFantastic
                        MusicLibrary.playMusic()
                End Select
            Case SoundLap ' On completing a Lap
                ' A per-car lap sound overrides the global setting only when it is not DBNull, is
                ' non-empty and the file exists; otherwise MySettings.SoundLap decides.
                If IsDBNull(c.LapSound) = False AndAlso c.LapSound.Length > 0 AndAlso File.Exists(c.LapSound) = True Then
                    My.Computer.Audio.Stop()
                    MusicLibrary.filename = c.LapSound
                    MusicLibrary.playMusic()
                Else
                    Select Case MySettings.SoundLap
                        Case "Default"
                            MusicLibrary.stopPlay()
                            My.Computer.Audio.Play(My.Resources.SoundLap, AudioPlayMode.Background)
                        Case "None"

                        Case Else
                            My.Computer.Audio.Stop()
                            MusicLibrary.filename = MySettings.SoundLap
                            MusicLibrary.playMusic()
                    End Select
                End If

            Case SoundLeading 'On entering the lead
                Select Case MySettings.SoundLeading
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundLeading, AudioPlayMode.Background)
                    ' "Speech" is handled only for SoundLeading and SoundPitStop; for other events
                    ' that string falls to Case Else as a filename. This branch does not stop
                    ' either audio player, so speech can overlap music.
                    Case "Speech"
                        'The function will return immediately as the speech synthesis runs on a different thread.
                        synth.SpeakAsync(c.DriverPronounced + ". You are leading the race")
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundLeading
                        MusicLibrary.playMusic()
                End Select
            Case SoundPitGo 'On Pitlane Exit
                Select Case MySettings.SoundPitGo
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundPitGo, AudioPlayMode.Background)
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundPitGo
                        MusicLibrary.playMusic()
                End Select

            Case SoundPitlane 'On entering Pitlane
                Select Case MySettings.SoundPitlane
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundPitlane, AudioPlayMode.Background)
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundPitlane
                        MusicLibrary.playMusic()
                End Select

            Case SoundPitStop ' On Pit Entry
                Select Case MySettings.SoundPitStop
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundPitStop, AudioPlayMode.Background)
                    Case "Speech"
                        'The function will return immediately as the speech synthesis runs on a different thread.
                        synth.SpeakAsync(c.DriverPronounced + ". You are running out of fuel. Pit on your next lap.")
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundPitStop
                        MusicLibrary.playMusic()
                End Select

            Case SoundRaceExit ' On race completion
                Select Case MySettings.SoundRaceExit
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundRaceExit, AudioPlayMode.Background)
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundRaceExit
                        MusicLibrary.playMusic()
                End Select

            Case SoundWinner ' Winner - End of Race
                Select Case MySettings.SoundWinner
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundWinner, AudioPlayMode.Background)
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundWinner
                        MusicLibrary.playMusic()
                End Select

            ' The race-start event produces no sound, but it still falls through to update
            ' LastSound and LastSoundTime.
            Case SoundGo ' Start of Race

            Case SoundQlyFinish ' End of Qualifying Session
                Select Case MySettings.SoundQlyFinish
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundQlyFinish, AudioPlayMode.Background)
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundQlyFinish
                        MusicLibrary.playMusic()
                End Select

            Case SoundAlarm ' Alarm
                Select Case MySettings.SoundAlarm
                    Case "Default"
                        MusicLibrary.stopPlay()
                        My.Computer.Audio.Play(My.Resources.SoundAlarm, AudioPlayMode.Background)
                    Case "None"

                    Case Else
                        My.Computer.Audio.Stop()
                        MusicLibrary.filename = MySettings.SoundAlarm
                        MusicLibrary.playMusic()
                End Select

        End Select
        ' Recorded only after the event has been handled. Early returns from the priority check
        ' skip this, so a suppressed sound never extends or replaces the current window.
        LastSoundTime = Now()
        LastSound = sound
    End Sub

End Module
