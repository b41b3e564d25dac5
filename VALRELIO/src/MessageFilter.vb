' Intercepts window messages before they reach the focused control and, while a race is running,
' turns function-key presses into race actions. F1 to F6 add one penalty to cars 1 to 6, or remove
' one with Shift held, and only when MySettings.PenaltyMarshall is on. F7 to F9 work through
' frmRaceManager, either by clicking whichever of its buttons is enabled or by switching the
' active form. Shift is read live from Windows with GetKeyState each time a message is filtered.
Imports System.Runtime.InteropServices


''' <summary>
''' Application-wide filter for race hotkeys. Returning True swallows the key so the focused control
''' never sees it; keys act only on key down while MyRace.IsRunning is true.
''' </summary>
Public Class MessageFilter
    Implements IMessageFilter

    ''' <summary>
    ''' Windows message code for a key press; PreFilterMessage compares m.Msg against no other code.
    ''' </summary>
    Private WM_KEYDOWN As Integer = &H100
    Private WM_KEYUP As Integer = &H101
    ''' <summary>
    ''' GetKeyState returns a Short whose sign bit is set while the key is held, which is why
    ''' callers test for a value below zero.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Public Shared Function GetKeyState(ByVal keyCode As Integer) As Short
    End Function

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        ' WParam of a key message carries the virtual-key code; the &H1000 bit is cleared before
        ' the value is matched against the Keys cases below.
        Dim key As Keys = (CInt(m.WParam) And Not &H1000)
        Dim result As Boolean
        ' Either Shift key counts, so Shift+F3 with the right Shift lowers car 3's penalties just
        ' as the left one does.
        Dim ShiftPressed As Boolean = ((VALRELIO.MessageFilter.GetKeyState(CInt(Keys.LShiftKey)) < 0) Or (VALRELIO.MessageFilter.GetKeyState(CInt(Keys.RShiftKey)) < 0))
        ' And evaluates both sides, so MyRace.IsRunning is read for every message, not just key downs.
        If m.Msg = WM_KEYDOWN And MyRace.IsRunning Then    'is a key down and racing
            ' Each listed key returns True even when its action is skipped, so F1 with the penalty
            ' marshal off is still kept from the focused control.
            Select Case key
                Case Keys.F1
                    If ShiftPressed Then 'remove penalty
                        If MySettings.PenaltyMarshall Then
                            ' The car index follows the key number: F1 is Cars(1) and F6 is
                            ' Cars(6).
                            MyRace.Cars(1).PenaltyCount -= 1
                        End If
                    Else 'add penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(1).PenaltyCount += 1
                        End If
                    End If

                    Return True
                Case Keys.F2
                    If ShiftPressed Then 'remove penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(2).PenaltyCount -= 1
                        End If
                    Else 'add penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(2).PenaltyCount += 1
                        End If
                    End If
                    Return True
                Case Keys.F3
                    If ShiftPressed Then 'remove penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(3).PenaltyCount -= 1
                        End If
                    Else 'add penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(3).PenaltyCount += 1
                        End If
                    End If
                    Return True
                Case Keys.F4
                    If ShiftPressed Then 'remove penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(4).PenaltyCount -= 1
                        End If
                    Else 'add penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(4).PenaltyCount += 1
                        End If
                    End If
                    Return True
                Case Keys.F5
                    If ShiftPressed Then 'remove penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(5).PenaltyCount -= 1
                        End If
                    Else 'add penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(5).PenaltyCount += 1
                        End If
                    End If
                    Return True
                Case Keys.F6
                    If ShiftPressed Then 'remove penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(6).PenaltyCount -= 1
                        End If
                    Else 'add penalty
                        If MySettings.PenaltyMarshall Then
                            MyRace.Cars(6).PenaltyCount += 1
                        End If
                    End If
                    Return True
                ' One key both starts and stops the race, and Start is tried first, so F7 starts
                ' the race whenever both buttons are enabled.
                Case Keys.F7
                    'start race
                    If frmRaceManager.RaceStartButton.Enabled Then
                        frmRaceManager.RaceStartButton.PerformClick()
                    ElseIf frmRaceManager.RaceStopButton.Enabled Then
                        frmRaceManager.RaceStopButton.PerformClick()
                    End If
                    Return True
                ' Pause takes priority; when Pause is disabled, Start is clicked only if
                ' MyRace.TrackCall is also true.
                Case Keys.F8
                    'pause / resume race 
                    If frmRaceManager.RacePauseButton.Enabled Then
                        frmRaceManager.RacePauseButton.PerformClick()
                    ElseIf MyRace.TrackCall And frmRaceManager.RaceStartButton.Enabled Then
                        frmRaceManager.RaceStartButton.PerformClick()
                    End If
                    Return True
                ' If the race manager is the active docked content, the leaderboard is brought
                ' forward; otherwise the race manager is.
                Case Keys.F9
                    'on race manager, show leaderboard
                    If frmRaceManager.DockPanel.ActiveContent Is frmRaceManager Then
                        frmLeaderboard.Activate()
                    Else 'otherwise show race manager
                        frmRaceManager.Activate()
                    End If
                    Return True
                ' F10 to F12 do nothing but are still swallowed during a race.
                Case Keys.F10

                    Return True
                Case Keys.F11

                    Return True
                Case Keys.F12

                    Return True
                ' Any other key passes through to the control.
                Case Else
                    Return False
            End Select
        End If

        ' Reached only when the message is not a key down or no race is running; result is never
        ' set, so it holds False and the message is delivered normally.
        Return result
    End Function


End Class
