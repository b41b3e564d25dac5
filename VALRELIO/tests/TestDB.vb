''' <summary>
''' Makes a database file the way File > New does, from the valrelio_db3 script, and opens it.
''' </summary>
Module TestDB
    Function Create(file As String) As Database
        Using conn As New System.Data.SQLite.SQLiteConnection("Data Source=" & file)
            conn.Open()
            Using cmd = conn.CreateCommand
                cmd.CommandText = VALRELIO.My.Resources.valrelio_db3
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim db As New Database
        db.Pacers = New PaceThrottle
        db.Open(file)
        Return db
    End Function
End Module
