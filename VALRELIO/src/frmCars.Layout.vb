' Dockable cars panel that saves its dock state on Hide and restores it on Show, keeping the main
' menu's check mark in step. Resizing reapplies the saved vertical splitter distance.
Partial Public Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pSplitterMoving = False
    End Sub

    Public Overloads Sub Hide()
        ' Saved before the state is forced to Hidden, so Show can dock the panel back where it
        ' was.
        pLastDockState = Me.DockState
        frmMain.CarsToolStripMenuItem.Checked = False
        Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Hidden
        MyBase.Hide()
    End Sub

    Public Overloads Sub Show()
        ' Unknown means Hide has not run yet, so the panel then docks on the right.
        If pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.Unknown Then
            pLastDockState = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
        End If
        frmMain.CarsToolStripMenuItem.Checked = True
        MyBase.Show(frmMain.DockPanel, pLastDockState)
    End Sub

    Private Sub frmCars_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A zero width skips the splitter update.
        If Me.Width > 0 Then
            SplitContainerV.SplitterDistance = Globals.MySettings.WindowSplitCarV
        End If
    End Sub

    Private Sub Splitter_SplitterMoving(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterCancelEventArgs) _
        Handles SplitContainerV.SplitterMoving
        pSplitterMoving = True
    End Sub

End Class
