''' <summary>
''' Drives a lap tower display over a serial port. Open sets 38400 baud, 8 data bits, no parity and
''' 50 ms timeouts, and the other methods write fixed frames, ignoring write errors. FreePractice
''' clears a race-running flag, while StartRace, RunRace and EndRace set it. LapTime reads that flag
''' to choose the mode byte of later lap frames.
''' </summary>
Public Class LapTower
    Private pSerialPort As New System.IO.Ports.SerialPort
    Private pRaceRunning As Boolean

    ''' <summary>
    ''' Returns False instead of throwing when the port cannot be configured or opened.
    ''' </summary>
    Public Function Open(portname As String) As Boolean

        Try
            pSerialPort.PortName = portname
            pSerialPort.BaudRate = 38400
            pSerialPort.DataBits = 8
            pSerialPort.StopBits = IO.Ports.StopBits.One
            pSerialPort.Parity = IO.Ports.Parity.None
            pSerialPort.Handshake = IO.Ports.Handshake.None
            pSerialPort.ReadTimeout = 50
            pSerialPort.WriteTimeout = 50
            pSerialPort.Open()
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public ReadOnly Property IsOpen As Boolean
        Get
            Return pSerialPort.IsOpen
        End Get
    End Property

    Public Sub Close()
        Try
            pSerialPort.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends a 41-byte frame with every timing byte zero, so later lap frames carry mode 0.
    ''' </summary>
    Public Sub FreePractice()
        Dim Buffer(41) As Byte
        For i = 0 To 40
            Buffer(i) = 0
        Next

        Buffer(0) = &HA2
        Buffer(1) = 1
        Buffer(2) = 2
        Buffer(3) = 0
        Buffer(4) = 0

        Try
            pSerialPort.Write(Buffer, 0, 41)
        Catch ex As Exception

        End Try

        pRaceRunning = False

    End Sub

    ''' <summary>
    ''' Short 5-byte frame with no per-car timing bytes.
    ''' </summary>
    Public Sub StartRace()
        Dim Buffer(5) As Byte

        Buffer(0) = &HA2
        Buffer(1) = 1
        Buffer(2) = 1
        Buffer(3) = 5
        Buffer(4) = 0

        Try
            pSerialPort.Write(Buffer, 0, 5)
        Catch ex As Exception

        End Try

        pRaceRunning = True

    End Sub

    Public Sub RunRace()
        Dim Buffer(41) As Byte
        For i = 0 To 40
            Buffer(i) = 0
        Next

        Buffer(0) = &HA2
        Buffer(1) = 1
        Buffer(2) = 2
        Buffer(3) = 4
        Buffer(4) = 0

        Try
            pSerialPort.Write(Buffer, 0, 41)
        Catch ex As Exception

        End Try

        pRaceRunning = True
    End Sub

    Public Sub EndRace()
        Dim Buffer(5) As Byte

        Buffer(0) = &HA2
        Buffer(1) = 1
        Buffer(2) = 1
        Buffer(3) = 9
        Buffer(4) = 0

        Try
            pSerialPort.Write(Buffer, 0, 5)
        Catch ex As Exception

        End Try

        pRaceRunning = True
    End Sub

    Public Sub LapTime(carid As Integer, laptime As Decimal)
        Dim Buffer(41) As Byte
        For i = 0 To 40
            Buffer(i) = 0
        Next

        ' Sent as whole milliseconds in four unsigned bytes in the machine's byte order, so 12.345
        ' becomes 12345.
        Dim time As UInteger = laptime * 1000
        Dim data() As Byte = BitConverter.GetBytes(time)

        Buffer(0) = &HA2
        Buffer(1) = 1
        Buffer(2) = 2
        ' The mode byte is 4 while the race flag is set and 0 otherwise.
        If pRaceRunning Then
            Buffer(3) = 4
        Else
            Buffer(3) = 0
        End If
        Buffer(4) = 0
        For i = 0 To 3
            ' Each car has a 6-byte slot starting at index 5, and its time fills slot offsets 1 to
            ' 4. Car 1 writes bytes 6 to 9 and car 6 writes bytes 36 to 39, so carid 1 to 6 stays
            ' within the 41 bytes sent.
            Buffer(5 + (carid - 1) * 6 + 1 + i) = data(i)
        Next

        Try
            pSerialPort.Write(Buffer, 0, 41)
        Catch ex As Exception

        End Try


    End Sub

End Class
