''' <summary>
''' A dockable window whose 100 ms clock timer ends any race other than a Grand Prix once RaceTimer
''' reaches zero. Closing only hides it; Hide saves its dock state and Show restores it, keeping
''' frmMain's Timer menu tick in step.
''' </summary>
Public Class frmTimer
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Private pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState
    Private WithEvents ClockTimer As New Timer With {.Interval = 100, .Enabled = True}

    Public Overloads Sub Hide()
        ' Saved before the state becomes Hidden, or Show would restore Hidden.
        pLastDockState = MyBase.DockState

        frmMain.TimerToolStripMenuItem.Checked = False

        MyBase.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub ' Hide

    Public Overloads Sub Show()
        ' On the first Show nothing is saved yet, so the window opens docked at the top.
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then
            pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockTop
        End If

        frmMain.TimerToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub ' Show

    Private Sub frmTimer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelled so the form survives to be shown again.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub ClockTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClockTimer.Tick
        ' The clock raises no event: a timed race ends once it has counted down to zero.
        If MyRace IsNot Nothing AndAlso MyRace.Type <> Race.TypeValues.GrandPrix AndAlso RaceTimer.Time = TimeSpan.Zero Then MyRace.CheckForEnd()
    End Sub

End Class
