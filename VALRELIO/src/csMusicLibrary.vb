' Plays one audio file through the Windows MCI string interface in winmm.dll, always under the
' fixed alias "song". The filename setter stores a quoted path, playMusic opens that file under
' the alias and starts it, and every other member then sends a command or a status query to the
' same alias. Status getters hand MCI a blank text buffer and turn the reply into a number with
' Val, so an empty or non-numeric reply comes back as 0. The backing fields are written and then
' reset inside each getter, so they carry no state from one call to the next.
Imports System.Runtime.InteropServices
Public Class csMusicLibrary
    Dim _cStatus As String = Nothing
    Dim _DeviceName As String = Nothing
    Dim _dMS As Integer = 0
    Dim _dSec As Integer = 0
    Dim _endOfSong As Boolean = False
    Dim _Filename As String = Nothing
    Dim _fDur As String = Nothing
    Dim _fPos As String = Nothing
    Dim _fTRemaining As String = Nothing
    Dim _isPlaying As Boolean = False
    Dim _lChanValue As Boolean = False
    Dim _lChanVol As Integer = 0
    Dim _bitrateBits As Integer = 0
    Dim _bitrateKB As Integer = 0
    Dim _playSpeed As Integer = 0
    Dim _posMS As Integer = 0
    Dim _posSec As Integer = 0
    Dim _rChanValue As Boolean = False
    Dim _rChanVol As Integer = 0
    Dim _tRemainingMS As Integer = 0
    Dim _tRemainingSec As Integer = 0
    Dim _volLevel As Integer = 0
    Dim _muteOutput As Boolean = False
    ''' <summary>
    ''' Closing first lets a new file take over the alias. MCI errors come back only in result,
    ''' which is not examined, so the Catch sees only .NET exceptions.
    ''' </summary>
    Public Sub playMusic()
        Try
            Dim result As Integer
            Dim rStringCom As String
            Dim rStringRet As String
            rStringCom = "close song"
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
            ' The path is already wrapped in quotes by the filename setter, so a path containing
            ' spaces stays one argument of the command.
            rStringCom = "open " & Me.filename & " alias song"
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
            rStringCom = "play song"
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    Public Property filename() As String
        Get
            Return _Filename
        End Get
        Set(ByVal Value As String)
            ' Spaces are trimmed and the path is then quoted, so " C:\My Music\a.mp3 " is stored
            ' as "C:\My Music\a.mp3" with the quote marks included, and the getter returns it that
            ' way.
            _Filename = ControlChars.Quote & Trim(Value) & ControlChars.Quote
        End Set
    End Property
    Private Declare Function getShortPathName Lib "kernel32" Alias "GetShortPathNameA" _
       (ByVal lpszLongPath As String, ByVal lpszShortPath As String, _
       ByVal cchBuffer As Integer) As Integer
    ''' <summary>
    ''' Commands that expect no reply pass 0 as the buffer length, while the status queries pass the
    ''' size of their space-filled buffer.
    ''' </summary>
    Private Declare Function mciSendString Lib "winmm.dll" Alias "mciSendStringA" _
            (ByVal lpstrCommand As String, ByVal lpstrReturnString As String, _
             ByVal uReturnLength As Integer, ByVal hwndCallback As Integer) As Integer
    Public ReadOnly Property timeRemainingInMS() As Integer
        Get
            ' Both values are queried fresh. For example, 180000 - 45000 gives 135000.
            ' durationInMS is evaluated before positionInMS sets the time format to milliseconds.
            _tRemainingMS = Me.durationInMS - Me.positionInMS
            Dim r As Integer = _tRemainingMS
            ' The result is copied to a local first so the field can be cleared and still return
            ' the computed value.
            _tRemainingMS = 0
            Return r
        End Get
    End Property
    Public Property volumeLevel() As Integer
        Get
            Dim result As Integer
            Dim rString As String
            rString = Space(128)
            Dim rStringCom As String
            rStringCom = "status song volume"
            result = mciSendString(rStringCom, rString, 128, 0)
            ' Val reads only the leading number and ignores trailing padding, so a reply of "500"
            ' gives 500, and an untouched all-space buffer gives 0.
            _volLevel = CInt(Val(rString))
            volumeLevel = _volLevel
            rString = Nothing
            _volLevel = 0
        End Get
        Set(ByVal Value As Integer)
            Dim result As Integer
            Dim rString As String
            Dim rStringCom As String
            ' Value is inserted into the command as given, with no clamping to a range.
            rStringCom = "setaudio song volume to " & CStr(Value)
            rString = CStr(0)
            result = mciSendString(rStringCom, rString, 0, 0)
        End Set
    End Property
    Public ReadOnly Property positionInMS() As Integer
        Get
            Dim result As Integer
            Dim rString As String
            rString = Space(128)
            Dim rStringCom As String
            ' The format is set on every read so that the position below is reported in
            ' milliseconds.
            rStringCom = "set song time format milliseconds"
            Dim rStringRet As String
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
            rStringCom = "status song position"
            result = mciSendString(rStringCom, rString, 128, 0)
            _posMS = CInt(Val(rString))
            positionInMS = _posMS
            rString = Nothing
            _posMS = 0
        End Get
    End Property
    Public Property muteSoundOutput() As Boolean
        Get
            ' Returns the last value set, or False if it was never set. The device itself is not
            ' queried.
            muteSoundOutput = _muteOutput
        End Get
        Set(ByVal Value As Boolean)
            Dim result As Integer
            Dim rString As String
            Dim rStringCom As String
            ' "all" covers both audio channels, and the flag is updated after the command is sent.
            If Value = True Then
                rStringCom = "set song audio all off"
                rString = CStr(0)
                result = mciSendString(rStringCom, rString, 0, 0)
                _muteOutput = Value
            Else
                rStringCom = "set song audio all on"
                rString = CStr(0)
                result = mciSendString(rStringCom, rString, 0, 0)
                _muteOutput = Value
            End If
        End Set
    End Property
    Public Sub changePosition(ByVal theSecond As Integer)
        Try
            ' Seconds become milliseconds, so 90 becomes 90000. Inputs above 2147483 overflow
            ' Integer, and the resulting exception is shown by the Catch.
            theSecond = theSecond * 1000
            Dim result As Integer
            Dim rString As String
            Dim rStringCom As String
            ' A playing song restarts from the new point so it keeps playing, while any other
            ' state only moves the position with seek.
            If Me.isPlaying = True Then
                rStringCom = "play song from " & CStr(theSecond)
                rString = CStr(0)
                result = mciSendString(rStringCom, rString, 0, 0)
            End If
            If Me.isPlaying = False Then
                rStringCom = "seek song to " & CStr(theSecond)
                rString = CStr(0)
                result = mciSendString(rStringCom, rString, 0, 0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub stopPlay()
        Try
            Dim result As Integer
            Dim rStringCom As String
            Dim rStringRet As String
            rStringCom = "stop song"
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub pausePlay()
        Try
            Dim result As Integer
            Dim rStringCom As String
            Dim rStringRet As String
            rStringCom = "pause song"
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public ReadOnly Property durationInMS() As Integer
        Get
            Dim result As Integer
            Dim rString As String
            rString = Space(128)
            Dim rStringCom As String
            rStringCom = "status song length"
            'get MCI data
            result = mciSendString(rStringCom, rString, 128, 0)
            _dMS = CInt(Val(rString))
            ' No time format is set here, so the unit is whatever format the device currently
            ' uses, which is milliseconds once positionInMS has run.
            durationInMS = _dMS
            rString = Nothing
            _dMS = 0
        End Get
    End Property
    Public Sub resumePlay()
        Try
            Dim result As Integer
            Dim rStringCom As String
            Dim rStringRet As String
            rStringCom = "resume song"
            rStringRet = CStr(0)
            result = mciSendString(rStringCom, rStringRet, 0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, " Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public ReadOnly Property currentStatus() As String
        Get
            Dim result As Integer
            'Stopped 
            '           Paused
            'Playing  
            Dim rString As String
            rString = Space(128)
            Dim rStringCom As String
            rStringCom = "status song mode"
            ' get MCI data
            result = mciSendString(rStringCom, rString, 128, 0)
            ' Trim strips the space padding around mode words such as stopped, paused or playing.
            _cStatus = Trim(rString)
            currentStatus = _cStatus
            rString = Nothing
            _cStatus = Nothing
        End Get
    End Property
    Public ReadOnly Property isPlaying() As Boolean
        Get
            Dim result As Integer
            'Stopped 
            '           Paused
            'Playing  
            Dim rString As String
            rString = Space(7)
            Dim rStringCom As String
            rStringCom = "status song mode"
            ' get MCI data
            result = mciSendString(rStringCom, rString, Len(rString) + 1, 0)
            If rString = "playing" Then
                _isPlaying = True
            Else
                _isPlaying = False
            End If
            isPlaying = _isPlaying
            rString = Nothing
            ' The field is cleared so the next call starts from False.
            _isPlaying = False
        End Get
    End Property

End Class
