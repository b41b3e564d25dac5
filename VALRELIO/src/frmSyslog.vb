''' <summary>
''' A dockable log window that appends timestamped, labelled messages to a text box, showing only
''' the categories ticked in a checklist filled on load. AddText may be called from any thread: it
''' finds the open instance through Application.OpenForms and moves the call to the UI thread when
''' needed. Hide and Show remember the last dock state and keep the main menu's check mark in step.
''' Closing is turned into hiding, so the same instance persists.
''' </summary>
Public Class frmSyslog
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Saved by Hide and used by Show; while it is still Unknown, Show falls back to docking on the
    ''' right.
    ''' </summary>
    Private pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState

    Enum EventTypes
        Powerbase
        Car1
        Car2
        Car3
        Car4
        Car5
        Car6
        Pitbase
        Race
        Bluetooth
        Locator
    End Enum


    'to call AddText from another thread
    Private Delegate Sub AddTextInvoker(ByVal eventid As EventTypes, ByVal comment As String)



    Public Sub AddText(ByVal eventid As EventTypes, ByVal comment As String)
        ' The form is looked up by name rather than using Me, so any caller reaches the open
        ' instance; if none is open, the message is dropped.
        Dim lfrmDebug As frmSyslog = CType(Application.OpenForms.Item("frmSyslog"), frmSyslog)

        If lfrmDebug Is Nothing Then
            Exit Sub
        End If


        If lfrmDebug.InvokeRequired Then
            ' BeginInvoke queues the same call on the UI thread without waiting, where
            ' InvokeRequired is false and the text is written.
            lfrmDebug.BeginInvoke(New AddTextInvoker(AddressOf lfrmDebug.AddText), New Object() {eventid, comment})

        Else
            Select Case eventid
                Case EventTypes.Powerbase
                    ' A message is written when "All" or its own label is ticked; each label must
                    ' match the string added in frmSyslog_Load exactly.
                    If (FilterListBox.CheckedItems.Contains("All") Or FilterListBox.CheckedItems.Contains("Powerbase")) Then _
                        DebugText.AppendText(FormatDateTime(Now, DateFormat.GeneralDate) & " : Powerbase : " & comment + vbCrLf)

                Case EventTypes.Bluetooth
                    If (FilterListBox.CheckedItems.Contains("All") Or FilterListBox.CheckedItems.Contains("Bluetooth")) Then _
                        DebugText.AppendText(FormatDateTime(Now, DateFormat.GeneralDate) & " : Bluetooth : " & comment + vbCrLf)

                Case EventTypes.Pitbase
                    If (FilterListBox.CheckedItems.Contains("All") Or FilterListBox.CheckedItems.Contains("Pit sensing")) Then _
                        DebugText.AppendText(FormatDateTime(Now, DateFormat.GeneralDate) & " : Pit sensing : " & comment + vbCrLf)

                Case EventTypes.Race
                    If (FilterListBox.CheckedItems.Contains("All") Or FilterListBox.CheckedItems.Contains("Race control")) Then _
                        DebugText.AppendText(FormatDateTime(Now, DateFormat.GeneralDate) & " : Race control : " & comment + vbCrLf)

                Case EventTypes.Car1, EventTypes.Car2, EventTypes.Car3, EventTypes.Car4, EventTypes.Car5, EventTypes.Car6
                    ' CStr of the enum gives its numeric value, with Powerbase at 0 and Car1 at 1,
                    ' so Car3 yields "Car #3"; reordering the enum would break this mapping to the
                    ' filter labels.
                    If (FilterListBox.CheckedItems.Contains("All") Or FilterListBox.CheckedItems.Contains("Car #" & CStr(eventid))) Then _
                        DebugText.AppendText(FormatDateTime(Now, DateFormat.GeneralDate) & " : Car #" & CStr(eventid) & " : " & comment + vbCrLf)

                Case EventTypes.Locator
                    If (FilterListBox.CheckedItems.Contains("All") Or FilterListBox.CheckedItems.Contains("Locators")) Then _
                        DebugText.AppendText(FormatDateTime(Now, DateFormat.GeneralDate) & " : Locators : " & comment + vbCrLf)

            End Select
        End If
    End Sub

    Private Sub ClearButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        DebugText.ScrollBars = ScrollBars.None
        DebugText.Clear()
        DebugText.ScrollBars = ScrollBars.Vertical
    End Sub


    Public Shadows Sub Hide()
        ' Taken before the state is set to Hidden, otherwise Show would restore the hidden state.
        pLastDockState = MyBase.DockState

        frmMain.SystemLogToolStripMenuItem.Checked = False

        MyBase.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub ' Hide


    Public Shadows Sub Show()
        ' Unknown means the window has not been hidden yet.
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight

        frmMain.SystemLogToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub ' Show

    Private Sub frmSyslog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling and hiding keeps the instance and its log text for the next Show.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub CopyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyButton.Click
        System.Windows.Forms.Clipboard.SetText(DebugText.Text)
    End Sub


    Private Sub frmSyslog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' These labels are the filter keys that AddText checks against CheckedItems.
        FilterListBox.Items.Add("All")
        FilterListBox.Items.Add("Bluetooth")
        FilterListBox.Items.Add("Car #1")
        FilterListBox.Items.Add("Car #2")
        FilterListBox.Items.Add("Car #3")
        FilterListBox.Items.Add("Car #4")
        FilterListBox.Items.Add("Car #5")
        FilterListBox.Items.Add("Car #6")
        FilterListBox.Items.Add("Powerbase")
        FilterListBox.Items.Add("Pit sensing")
        FilterListBox.Items.Add("Race control")
        FilterListBox.Items.Add("Locators")
    End Sub

End Class
