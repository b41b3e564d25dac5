''' <summary>
''' Edits four comma-separated points tables for one series, each stored in its own column of the
''' SERIES row chosen by SeriesID. On load, the grid is given seven rows (six places plus a per-lap
''' value), and each database column is split into one grid column. A fixed default string is used
''' where the stored value is null. OK joins each grid column back into a seven-value string and
''' writes all four in one UPDATE. Cell validation blocks leaving a cell whose text is not numeric.
''' </summary>
Public Class frmPointsSystem
    ''' <summary>
    ''' Set by the caller before the form loads; both the SELECT and the UPDATE use it to pick the
    ''' SERIES row.
    ''' </summary>
    Public SeriesID As Integer

    Private Sub WriteValues(ByVal str As String, ByVal col As Integer)
        Dim i As Integer
        Dim V() As String

        ' Needs at least seven comma-separated values: fewer make V(i) fail with an out-of-range
        ' error, and extras are ignored. For example, "6,3,1,0,0,0,0" puts 6 in 1st place and 0 in
        ' Per lap.
        V = Split(str, ",")

        For i = 0 To 6
            Me.PointsGrid.Rows(i).Cells(col).Value = V(i)
        Next
    End Sub

    Private Function ReadValues(ByVal col As Integer) As String
        Dim Val As String

        ' Produces the same seven-value layout that WriteValues parses, starting with row 0; an
        ' empty cell becomes an empty value between two commas.
        Val = CStr(Me.PointsGrid.Rows(0).Cells(col).Value)

        Val = Val & "," & Me.PointsGrid.Rows(1).Cells(col).Value
        Val = Val & "," & Me.PointsGrid.Rows(2).Cells(col).Value
        Val = Val & "," & Me.PointsGrid.Rows(3).Cells(col).Value
        Val = Val & "," & Me.PointsGrid.Rows(4).Cells(col).Value
        Val = Val & "," & Me.PointsGrid.Rows(5).Cells(col).Value
        Val = Val & "," & Me.PointsGrid.Rows(6).Cells(col).Value

        Return Val
    End Function

    Private Sub frmPointsSystem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Dim cmd As SQLite.SQLiteCommand
        Dim dr As SQLite.SQLiteDataReader

        ' WriteValues indexes rows 0 to 6, so the grid is reset to exactly seven rows before any
        ' values are written.
        Me.PointsGrid.Rows.Clear()
        Me.PointsGrid.Rows.Add()
        Me.PointsGrid.Rows.Add()
        Me.PointsGrid.Rows.Add()
        Me.PointsGrid.Rows.Add()
        Me.PointsGrid.Rows.Add()
        Me.PointsGrid.Rows.Add()
        Me.PointsGrid.Rows.Add()

        Me.PointsGrid.Rows(0).HeaderCell.Value = "1st place"
        Me.PointsGrid.Rows(1).HeaderCell.Value = "2nd place"
        Me.PointsGrid.Rows(2).HeaderCell.Value = "3rd place"
        Me.PointsGrid.Rows(3).HeaderCell.Value = "4th place"
        Me.PointsGrid.Rows(4).HeaderCell.Value = "5th place"
        Me.PointsGrid.Rows(5).HeaderCell.Value = "6th place"
        Me.PointsGrid.Rows(6).HeaderCell.Value = "Per lap"

        cmd = Globals.MyDB.Connection.CreateCommand()

        cmd.CommandText = "SELECT * FROM SERIES WHERE SERIESID=@SeriesID"
        cmd.Parameters.Add("SeriesID", DbType.Int16).Value = Me.SeriesID

        dr = cmd.ExecuteReader

        ' If no SERIES row matches, the seven rows are left blank and no defaults are filled in.
        If dr.Read Then
            If Not IsDBNull(dr.Item("QLYPOINTS")) Then
                WriteValues(CStr(dr.Item("QLYPOINTS")), 0)
            Else
                WriteValues("0,0,0,0,0,0,0", 0)
            End If

            If Not IsDBNull(dr.Item("GRPPOINTS")) Then
                WriteValues(CStr(dr.Item("GRPPOINTS")), 1)
            Else
                WriteValues("6,3,1,0,0,0,0", 1)
            End If

            If Not IsDBNull(dr.Item("ENDPOINTS")) Then
                WriteValues(CStr(dr.Item("ENDPOINTS")), 2)
            Else
                WriteValues("0,0,0,0,0,0,0.1", 2)
            End If

            If Not IsDBNull(dr.Item("PSTPOINTS")) Then
                WriteValues(CStr(dr.Item("PSTPOINTS")), 3)
            Else
                WriteValues("6,5,4,3,2,1,0.05", 3)
            End If
        End If

        dr.Close()
        cmd.Dispose()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim cmd As SQLite.SQLiteCommand

        cmd = Globals.MyDB.Connection.CreateCommand

        cmd.CommandText = "UPDATE SERIES SET QLYPOINTS=@QLYpoints,GRPPOINTS=@GRPpoints,ENDPOINTS=@ENDpoints,PSTPOINTS=@PSTpoints WHERE SERIESID=@SeriesID"
        ' Grid columns 0 to 3 must map to the same database columns as in the load handler, or the
        ' tables would be saved under the wrong names.
        cmd.Parameters.Add("QLYpoints", DbType.String).Value = ReadValues(0)
        cmd.Parameters.Add("GRPpoints", DbType.String).Value = ReadValues(1)
        cmd.Parameters.Add("ENDpoints", DbType.String).Value = ReadValues(2)
        cmd.Parameters.Add("PSTpoints", DbType.String).Value = ReadValues(3)
        cmd.Parameters.Add("SeriesID", DbType.Int16).Value = Me.SeriesID

        cmd.ExecuteNonQuery()
        cmd.Dispose()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PointsGrid_CellValidating(ByVal sender As Object, ByVal e As DataGridViewCellValidatingEventArgs) Handles PointsGrid.CellValidating
        ' Setting Cancel keeps the user in the cell until its text parses as a number.
        If IsNumeric(e.FormattedValue) Then
            e.Cancel = False    'Good data
        Else
            e.Cancel = True     'Bad data
        End If
    End Sub
End Class
