''' <summary>
''' A dockable throttles window that remembers where it was docked when hidden and reopens there.
''' The first Show defaults to auto-hide at the bottom. Closing is cancelled and turned into hiding,
''' which keeps the main menu's check mark in step.
''' </summary>
Public Class frmThrottles
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Private pLastDockState As WeifenLuo.WinFormsUI.Docking.DockState


    Public Shadows Sub Hide()
        ' Saved before the state is set to Hidden, so Show can restore it.
        pLastDockState = MyBase.DockState

        frmMain.ThrottlesToolStripMenuItem.Checked = False

        MyBase.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub ' Hide

    Public Overloads Sub Show()
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then

            pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockBottomAutoHide
        End If

        frmMain.ThrottlesToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub ' Show

    Private Sub frmThrottles_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub

End Class
