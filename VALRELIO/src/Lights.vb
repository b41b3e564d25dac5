' Drives a set of start lights (five reds, three greens and two ambers) both on screen and on
' external hardware. The public methods RedsOn, GreenOn and AllOff set the on-screen lamps and
' stop any flashing, and TrackCallStart/TrackCallStop drive a one-second amber flash through the
' timer. The amber lamps are mirrored on frmTimer. Every change ends in UpdateHWLights, which
' copies the lamp values to the Pit main lights and then to whichever interface MySettings.LightIF
' selects.
Imports System.IO
Imports System.IO.Ports

Public Class Lights
    ''' <summary>
    ''' Must be assigned before any light method runs, because UpdateHWLights calls into it on every
    ''' update without a check for Nothing.
    ''' </summary>
    Public Pit As PitBase
    ''' <summary>
    ''' Created once in the constructor and reused: each serial update reconfigures, opens and
    ''' closes it again.
    ''' </summary>
    Private pSerialport As IO.Ports.SerialPort

    Public Overloads Property Visible As Boolean
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            ' Returning early when already shown avoids reordering the control. A hide always goes
            ' through: Visible reads False while the form is behind another tab.
            If value AndAlso MyBase.Visible Then Exit Property
            MyBase.Visible = value
            If (value = True) Then
                Me.BringToFront()
            Else
                Me.SendToBack()
            End If
        End Set
    End Property

    Public Sub TrackCallStart()
        ' The first tick comes one second after start, so the lamps keep their current state until
        ' then.
        TrackCallTimer.Interval = 1000
        Call TrackCallTimer.Start()
    End Sub

    Public Sub TrackCallStop()
        Call TrackCallTimer.Stop()
        ' Stopping a flash leaves both ambers lit rather than off, which the hardware update then
        ' reports as the green main light.
        Amber1.Value = 1
        Amber2.Value = 1
        frmTimer.Amber1.Value = 1
        frmTimer.Amber2.Value = 1
        Call UpdateHWLights()
    End Sub

    Private Sub TrackCallTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackCallTimer.Tick
        Red1.Value = 0
        Red2.Value = 0
        Red3.Value = 0
        Red4.Value = 0
        Red5.Value = 0
        Green1.Value = 0
        Green2.Value = 0
        Green3.Value = 0
        ' Each tick swaps which amber is lit, so the Pit main light alternates green and red once
        ' a second.
        If Amber1.Value = 0 Then
            Amber1.Value = 1
            Amber2.Value = 0
            frmTimer.Amber1.Value = 1
            frmTimer.Amber2.Value = 0
        Else
            Amber1.Value = 0
            Amber2.Value = 1
            frmTimer.Amber1.Value = 0
            frmTimer.Amber2.Value = 1
        End If
        Call UpdateHWLights()
    End Sub

    Public Sub AllOff()
        Call TrackCallTimer.Stop()
        Amber1.Value = 0
        Amber2.Value = 0
        frmTimer.Amber1.Value = 0
        frmTimer.Amber2.Value = 0
        Red1.Value = 0
        Red2.Value = 0
        Red3.Value = 0
        Red4.Value = 0
        Red5.Value = 0
        Green1.Value = 0
        Green2.Value = 0
        Green3.Value = 0
        Call UpdateHWLights()
    End Sub

    Public Sub GreenOn()
        Call TrackCallTimer.Stop()
        Amber1.Value = 0
        Amber2.Value = 0
        frmTimer.Amber1.Value = 0
        frmTimer.Amber2.Value = 0
        Red1.Value = 0
        Red2.Value = 0
        Red3.Value = 0
        Red4.Value = 0
        Red5.Value = 0
        Green1.Value = 1
        Green2.Value = 1
        Green3.Value = 1
        Call UpdateHWLights()
    End Sub

    Public Sub RedsOn(ByVal nReds As Integer)
        Call TrackCallTimer.Stop()
        Amber1.Value = 0
        Amber2.Value = 0
        frmTimer.Amber1.Value = 0
        frmTimer.Amber2.Value = 0
        ' Reds fill from the left: RedsOn(3) lights Red1 to Red3, 0 or less lights none, and
        ' anything above 5 lights all five.
        If nReds >= 1 Then Red1.Value = 1 Else Red1.Value = 0
        If nReds >= 2 Then Red2.Value = 1 Else Red2.Value = 0
        If nReds >= 3 Then Red3.Value = 1 Else Red3.Value = 0
        If nReds >= 4 Then Red4.Value = 1 Else Red4.Value = 0
        If nReds >= 5 Then Red5.Value = 1 Else Red5.Value = 0
        Green1.Value = 0
        Green2.Value = 0
        Green3.Value = 0
        Call UpdateHWLights()
    End Sub

    Private Sub UpdateHWLights()
        ' Green1 or Amber1 takes priority over the reds. When both ambers are lit, as after
        ' TrackCallStop, the result is green. When nothing is lit, both main lights are switched
        ' off.
        If Green1.Value = 1 Or Amber1.Value = 1 Then
            Call Pit.SetPLProMainLights(PitBase.LightType.Green, True, PitBase.LightFlash.Off)
        ElseIf Red1.Value = 1 Or Amber2.Value = 1 Then
            Call Pit.SetPLProMainLights(PitBase.LightType.Red, True, PitBase.LightFlash.Off)
        Else
            Call Pit.SetPLProMainLights(PitBase.LightType.RedGreen, False, PitBase.LightFlash.Off)
        End If

        ' An unmatched setting value drives no extra interface; only the Pit main lights are
        ' updated.
        Select Case MySettings.LightIF
            Case "Parallel Port"
                ' When the DLL file or the driver is missing, this branch silently writes nothing.
                If File.Exists("C:\WINDOWS\SYSTEM32\IO.DLL") Then
                    If True = PIO.IsDriverInstalled() Then
                        If Amber1.Value = 0 Then
                            ' Each configured output number is offset by two to give the bit
                            ' index. Only Amber1 has a pin here; Amber2 and Red/Green beyond the
                            ' first are not written.
                            Call PIO.ClrPortBit(888, MySettings.Amber - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Amber - 2)
                        End If
                        If Red1.Value = 0 Then
                            Call PIO.ClrPortBit(888, MySettings.Red1 - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Red1 - 2)
                        End If
                        If Red2.Value = 0 Then
                            Call PIO.ClrPortBit(888, MySettings.Red2 - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Red2 - 2)
                        End If
                        If Red3.Value = 0 Then
                            Call PIO.ClrPortBit(888, MySettings.Red3 - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Red3 - 2)
                        End If
                        If Red4.Value = 0 Then
                            Call PIO.ClrPortBit(888, MySettings.Red4 - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Red4 - 2)
                        End If
                        If Red5.Value = 0 Then
                            Call PIO.ClrPortBit(888, MySettings.Red5 - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Red5 - 2)
                        End If
                        If Green1.Value = 0 Then
                            Call PIO.ClrPortBit(888, MySettings.Green - 2)
                        Else
                            Call PIO.SetPortBit(888, MySettings.Green - 2)
                        End If
                    End If
                End If
            Case "Velleman K8055"
                Dim noDev As Integer
                Dim nDevAddr As Integer
                Dim res As Integer
                ' Every update searches for devices, opens device 0 and closes it again, so no
                ' open handle is kept between calls.
                noDev = K8055.SearchDevices()
                If noDev > 0 Then
                    nDevAddr = K8055.OpenDevice(0)
                    If nDevAddr >= 0 Then
                        ' As in the parallel branch, Amber2 and Green2/Green3 have no channel; the
                        ' channel numbers come straight from the settings without an offset.
                        If Amber1.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Amber)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Amber)
                        End If
                        If Red1.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Red1)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Red1)
                        End If
                        If Red2.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Red2)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Red2)
                        End If
                        If Red3.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Red3)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Red3)
                        End If
                        If Red4.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Red4)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Red4)
                        End If
                        If Red5.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Red5)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Red5)
                        End If
                        If Green1.Value = 0 Then
                            res = K8055.ClearDigitalChannel(MySettings.Green)
                        Else
                            res = K8055.SetDigitalChannel(MySettings.Green)
                        End If
                        K8055.CloseDevice()
                    End If
                End If
            Case "Arduino"
                ' Exiting here still leaves the Pit main lights already set above.
                If MySettings.LightPort = "NONE" Then Exit Sub
                Dim port As Byte
                ' Only the first element of this buffer is ever sent.
                Dim lightData As Byte() = New Byte(8) {}

                pSerialport.BaudRate = 9600
                pSerialport.DataBits = 8
                pSerialport.StopBits = StopBits.One
                pSerialport.Parity = Parity.None
                pSerialport.PortName = MySettings.LightPort
                Try
                    Call pSerialport.Open()
                    If pSerialport.IsOpen = True Then
                        ' The byte packs the lamps one per bit: bit 0 green, bits 1 to 5 the reds,
                        ' bit 6 Amber1, bit 7 Amber2. For example, RedsOn(3) sets bits 1 to 3,
                        ' giving &H0E (14).
                        port = &H0
                        If Green1.Value = 1 Then port = BitSet(port, 0, True)
                        If Red1.Value = 1 Then port = BitSet(port, 1, True)
                        If Red2.Value = 1 Then port = BitSet(port, 2, True)
                        If Red3.Value = 1 Then port = BitSet(port, 3, True)
                        If Red4.Value = 1 Then port = BitSet(port, 4, True)
                        If Red5.Value = 1 Then port = BitSet(port, 5, True)
                        If Amber1.Value = 1 Then port = BitSet(port, 6, True)
                        If Amber2.Value = 1 Then port = BitSet(port, 7, True)
                        lightData(0) = port
                        Call pSerialport.Write(lightData, 0, 1)
                        Call pSerialport.Close()
                    End If
                Catch Ex As Exception
                Finally
                    ' Closes the port when an exception was thrown after Open, so the next update
                    ' can open it again.
                    If pSerialport.IsOpen Then Call pSerialport.Close()
                End Try
        End Select
    End Sub

    Private Sub Lights_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim hgt As Integer
        Dim wid As Integer
        ' The lamp grid is kept at a 5:2 aspect ratio and centred on the side with spare room. For
        ' example, a 1000×300 client gives wid 200 and hgt 150, so the panel becomes 750×300 with
        ' Left 125.
        wid = Me.ClientRectangle.Width / 5
        hgt = Me.ClientRectangle.Height / 2
        If wid >= hgt Then
            TableLayoutPanel.Height = Me.ClientRectangle.Height
            ' The Double result is rounded when it is assigned to the Integer property.
            TableLayoutPanel.Width = 5 * TableLayoutPanel.Height / 2
            TableLayoutPanel.Top = 0
            TableLayoutPanel.Left = (Me.ClientRectangle.Width - TableLayoutPanel.Width) / 2
        Else
            TableLayoutPanel.Width = Me.ClientRectangle.Width
            TableLayoutPanel.Height = 2 * TableLayoutPanel.Width / 5
            TableLayoutPanel.Left = 0
            TableLayoutPanel.Top = (Me.ClientRectangle.Height - TableLayoutPanel.Height) / 2
        End If
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TrackCallTimer.Stop()
        pSerialport = New Ports.SerialPort
    End Sub
End Class
