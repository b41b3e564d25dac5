Public Class CarsTests
    ' Three cars added in the Cars window and named out of alphabetical order: when a name moves
    ' its car in the sorted list, the renamed car stays the selected row, and picking each row
    ' shows that row's car.
    <Fact>
    Public Sub RowsFollowARenameThatResorts()
        RaceManagerTests.OpenDB({})
        Dim f As New frmCars
        Try
            f.Visible = True    ' Load binds the list to MyDB.CarTable.
            For Each name As String In {"Zulu Racer", "Mike Flyer", "Alpha Comet"}
                f.AddButton.PerformClick()
                f.CarDescription.Text = name
            Next
            Assert.Equal("Alpha Comet", f.CarList.GetItemText(f.CarList.SelectedItem))
            For i As Integer = 0 To 2
                MyDB.Save()    ' what a click on a row does before it selects the row
                f.CarList.SetSelected(i, True)
                Assert.Equal(f.CarList.GetItemText(f.CarList.Items(i)), f.CarDescription.Text)
            Next
        Finally
            RaceManagerTests.CloseDB(f)
        End Try
    End Sub
End Class
