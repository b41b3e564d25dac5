' Dialog for choosing a local Bluetooth radio and a discovered remote device, then handing the
' chosen radio, device address and device name to the caller once it closes with OK. On load it
' lists the radios, subscribes to the discovery object's completion event and starts a first scan.
' Each completion merges the found devices into a tile list. A one-second timer shows scan
' progress and restarts scanning after a short idle pause while the form is visible. The
' completion handler is removed on close so the discovery object stops calling into the closed
' form.
Imports System.ComponentModel
Imports InTheHand.Net.Sockets
Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports ComponentOwl.BetterListView

Public Class frmBluetooth

    ''' <summary>
    ''' Assigned only in lstRadios_SelectedIndexChanged, so it stays Nothing when no radio exists;
    ''' discovery starts are guarded or skipped accordingly.
    ''' </summary>
    Private btRadio As BluetoothRadio

    Private pImageList As ImageList

    ReadOnly Property ThrottleRadio As BluetoothRadio
        Get
            Return btRadio
        End Get
    End Property

    ''' <summary>
    ''' Returns the Tag of the first selected tile, which UpdateList sets to the device's
    ''' BluetoothAddress; Nothing when nothing is selected.
    ''' </summary>
    ReadOnly Property ThrottleAddress As BluetoothAddress
        Get
            If Me.lstDevices.SelectedItems.Count = 0 Then
                Return Nothing
            Else
                Return Me.lstDevices.SelectedItems(0).Tag
            End If

        End Get
    End Property

    ReadOnly Property ThrottleName As String
        Get
            If Me.lstDevices.SelectedItems.Count = 0 Then
                Return Nothing
            Else
                Return Me.lstDevices.SelectedItems(0).Text
            End If

        End Get
    End Property

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmBluetooth_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler MyBluetoothDiscovery.DiscoveryComplete, AddressOf UpdateList
    End Sub

    Private Sub frmBluetooth_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Me.lstRadios.Items.Clear()

        Dim bt As BluetoothRadio
        For Each bt In BluetoothRadio.AllRadios
            Me.lstRadios.Items.Add(bt.Manufacturer)
        Next

        If Me.lstRadios.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which assigns btRadio before the
            ' discovery start below checks it.
            Me.lstRadios.SelectedIndex = 0
            Me.lstRadios.Enabled = True
            If Me.lstDevices.SelectedItems.Count = 0 Then
                Me.btnOK.Enabled = False
            Else
                Me.btnOK.Enabled = True
            End If

        Else
            Me.btnOK.Enabled = False
            Me.lstRadios.Enabled = False
            Me.lblAPI.Text = "No bluetooth radio"
            Me.lstDevices.Items.Clear()
        End If

        ' Restarting the idle count at zero makes the timer wait six idle ticks before its own
        ' rescan.
        Me.pPauseTickCount = 0
        Me.Timer.Interval = 1000
        Me.Timer.Start()

        AddHandler MyBluetoothDiscovery.DiscoveryComplete, AddressOf UpdateList

        ' Starts a scan only when none is running and a radio was selected; the timer's later
        ' restarts pass 20 instead of 1.
        If Not MyBluetoothDiscovery.Active = True And Not Me.btRadio Is Nothing Then
            MyBluetoothDiscovery.Start(Me.btRadio, 1)
        End If

    End Sub

    Private Sub UpdateList()

        ' DiscoveryComplete may arrive on another thread, so the call is re-posted to the UI
        ' thread and this pass returns without touching the list.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New MethodInvoker(AddressOf UpdateList))
            Exit Sub
        End If

        Dim Device As BluetoothDeviceInfo
        Dim lvi As BetterListViewItem
        For Each Device In MyBluetoothDiscovery.Devices
            ' Tiles are keyed by the address string, so a device seen again only has its name
            ' refreshed instead of being added twice.
            If Me.lstDevices.Items.Item(Device.DeviceAddress.ToString) Is Nothing Then
                ' Addresses beginning with "0011" get the "T" image and all others "U"; both keys
                ' match those registered in New.
                If Device.DeviceAddress.ToString.StartsWith("0011") Then
                    lvi = Me.lstDevices.Items.Add(Device.DeviceAddress.ToString, Device.DeviceName, "T")
                Else
                    lvi = Me.lstDevices.Items.Add(Device.DeviceAddress.ToString, Device.DeviceName, "U")
                End If
                lvi.Tag = Device.DeviceAddress
            Else
                Me.lstDevices.Items(Device.DeviceAddress.ToString).Text = Device.DeviceName
            End If
        Next

        ' Each completed scan restarts the idle wait that Timer_Tick counts.
        Me.pPauseTickCount = 0

    End Sub

    Private Sub lstDevices_ItemSelectionChanged(sender As Object, e As BetterListViewItemSelectionChangedEventArgs) Handles lstDevices.ItemSelectionChanged
        If Me.lstDevices.SelectedItems.Count = 1 Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub

    Private Sub lstDevices_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles lstDevices.MouseDoubleClick

        If Me.lstDevices.SelectedItems.Count = 1 And e.Button = Windows.Forms.MouseButtons.Left Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub lstRadios_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstRadios.SelectedIndexChanged

        ' The index maps straight into AllRadios because the load handler filled the list in that
        ' same enumeration order.
        Me.btRadio = BluetoothRadio.AllRadios(Me.lstRadios.SelectedIndex)
        If BluetoothRadio.IsSupported Then
            Me.lblAPI.Text = "Radio is supported, using " & Me.btRadio.SoftwareManufacturer.ToString
        Else
            Me.lblAPI.Text = "Radio is unsupported, using " & Me.btRadio.SoftwareManufacturer.ToString
        End If
        Me.lblVersion.Text = "HCI v" & Me.btRadio.HciVersion & "." & Me.btRadio.HciRevision & ", LMP v" &
                             Me.btRadio.LmpVersion & "." & Me.btRadio.LmpSubversion

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click

        If Me.lstDevices.SelectedItems.Count = 1 Then
            ' Removes the device from the system's known devices using the address in Tag, then
            ' drops its tile.
            BluetoothSecurity.RemoveDevice(Me.lstDevices.SelectedItems(0).Tag)
            Me.lstDevices.Items.Remove(Me.lstDevices.SelectedItems(0))
        End If

    End Sub

    Private Sub DeviceMenu_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles DeviceMenu.Opening

        ' Cancelling here keeps the device menu from opening when no tile is selected.
        If Me.lstDevices.SelectedItems.Count = 0 Then
            e.Cancel = True
        End If

    End Sub

    Private pPauseTickCount As Int32
    ''' <summary>
    ''' Example: with the count at 0 and discovery idle, ticks raise it to 6; on the next tick 6
    ''' &gt; 5 starts a scan if the form is visible. The count is not reset here, only in
    ''' UpdateList, so a hidden form retries on every tick once shown.
    ''' </summary>
    Private Sub Timer_Tick(sender As System.Object, e As System.EventArgs) Handles Timer.Tick

        If Not MyBluetoothDiscovery.Active Then
            If Me.pPauseTickCount > 5 Then
                If Me.Visible Then MyBluetoothDiscovery.Start(Me.btRadio, 20)
            Else
                Me.pPauseTickCount += 1
            End If
            Me.DiscoveryProgressBar.Value = 0
        Else
            Me.DiscoveryProgressBar.Value = MyBluetoothDiscovery.PercentComplete
        End If

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.pImageList = New ImageList
        Me.pImageList.ColorDepth = ColorDepth.Depth32Bit
        Me.pImageList.ImageSize = New Size(60, 60)
        Me.pImageList.Images.Add("T", My.Resources.ThrottleImage)
        Me.pImageList.Images.Add("U", My.Resources.QuestionImage)
        Me.pImageList.TransparentColor = Color.White

        Me.lstDevices.ImageList = Me.pImageList
        Me.lstDevices.View = BetterListViewView.Tile
        ' Sizes each tile to half the list width and a third of its height, giving about two
        ' columns by three rows at the initial size.
        Me.lstDevices.TileSize = New Size(CInt(Me.lstDevices.Width / 2), CInt(Me.lstDevices.Height / 3))

        Me.lstDevices.ContextMenuStrip = Me.DeviceMenu

    End Sub

End Class
