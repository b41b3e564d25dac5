' Lists the rows of MyDB.CarTable in CarList, sorted by NAME, so the user can pick a car. OK and
' Cancel set DialogResult before closing, so the caller can tell which button ended the dialog.
Imports System.Data.SQLite
Public Class frmSelectCar
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSelectCar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CarSource.DataSource = MyDB.CarTable
        CarSource.DataMember = MyDB.CarTable.TableName
        CarSource.Sort = "NAME"
        CarSource.MoveFirst()
        CarList.DataSource = CarSource
        CarList.DisplayMember = "NAME"
        ' Passing True also refreshes the schema, so the list shows the new sort.
        CarSource.ResetBindings(True)

    End Sub
End Class
