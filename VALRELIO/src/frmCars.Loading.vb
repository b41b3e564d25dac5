' Shows the cars from MyDB.CarTable in CarList, sorted by NAME through CarSource, and remembers
' the vertical splitter position in MySettings. LoadData binds the list when the database is open
' and unbinds it otherwise, then runs the current-row handler so dependent display follows.
' Closing only hides the form.
Partial Public Class frmCars
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Private Sub Splitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles SplitContainerV.SplitterMoved
        If pSplitterMoving Then
            Dim lSplit As SplitContainer = sender
            Select Case lSplit.Name
                Case "SplitContainerV"
                    MySettings.WindowSplitCarV = lSplit.SplitterDistance

            End Select
            ' Clearing the flag means a later SplitterMoved is saved only after pSplitterMoving is
            ' set true again.
            pSplitterMoving = False
        End If
    End Sub

    Private Sub frmCars_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling and hiding keeps this instance and its bindings alive for reuse instead of
        ' disposing it.
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub frmCars_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SplitContainerV.SplitterDistance = MySettings.WindowSplitCarV
        LoadData()
    End Sub

    Public Sub LoadData()
        If (MyDB.IsOpen) Then
            CarSource.DataSource = MyDB.CarTable
            CarSource.DataMember = MyDB.CarTable.TableName
            CarSource.Sort = "NAME"
            CarSource.MoveFirst()
            CarList.DataSource = CarSource
            CarList.DisplayMember = "NAME"
            CarSource.ResetBindings(True)
        Else
            CarSource.Sort = ""
            CarSource.DataSource = Nothing
            CarSource.DataMember = Nothing
            CarList.DataSource = Nothing
            CarList.DisplayMember = Nothing
            CarSource.ResetBindings(True)
        End If
        ' Runs after rebinding so the handler sees the new current row, or none; it must accept
        ' Nothing arguments.
        CarSource_CurrentChanged(Nothing, Nothing)
    End Sub

End Class
