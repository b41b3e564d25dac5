' Lists the rows of MyDB.DriverTable in DriverList, sorted by NAME, so the user can pick a driver.
' OK and Cancel set DialogResult before closing, so the caller can tell which one was pressed.
Imports System.Data.SQLite
Public Class frmSelectDriver
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSelectDriver_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DriverSource.DataSource = MyDB.DriverTable
        DriverSource.DataMember = MyDB.DriverTable.TableName
        DriverSource.Sort = "NAME"
        DriverSource.MoveFirst()
        ' The list binds to DriverSource, not to the table, so it follows the source's sort and
        ' position.
        DriverList.DataSource = DriverSource
        DriverList.DisplayMember = "NAME"
        DriverSource.ResetBindings(True)
    End Sub
End Class
