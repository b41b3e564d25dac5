' Keeps one SQLite connection to a racing database file. On open it checks and upgrades the file's
' schema, then exposes the Car, Driver, Track and Locator tables as in-memory DataTables, kept in
' step with the file through data adapters. Open must succeed before the load and save methods do
' any work, because they check IsOpen or use the tables and adapters that Open builds. Edits to
' the DataTables reach the file only through Save, which Close also runs before disposing
' everything. Pace data is read into Pacers on open and rewritten in full on close; SaveRace
' writes race results and laps with direct SQL inside a transaction, and LoadCar and LoadDriver
' copy row values onto a Car object.
Imports System.Data.SQLite
Imports System.Data.Common

Class Database

    ''' <summary>
    ''' Shared by every method below. Open replaces it each time it runs, and IsOpen judges the
    ''' whole object by this connection's state.
    ''' </summary>
    Public Connection As SQLiteConnection
    ''' <summary>
    ''' Each adapter pairs with the table declared after it. Open fills the table through the
    ''' adapter's SELECT, and Save sends the table's added, changed and deleted rows back through
    ''' the adapter's insert, update and delete commands.
    ''' </summary>
    Public CarAdapter As SQLiteDataAdapter
    ''' <summary>
    ''' Keyed on CARID after Open, so LoadCar and SavePacers can look cars up with Rows.Find.
    ''' </summary>
    Public CarTable As DataTable
    Public DriverAdapter As SQLiteDataAdapter
    Public DriverTable As DataTable
    Public TrackAdapter As SQLiteDataAdapter
    Public TrackTable As DataTable
    ''' <summary>
    ''' Holds one row per configured locator; LoadLocators maps these rows onto numbered slots.
    ''' </summary>
    Public LocatorAdapter As SQLiteDataAdapter
    Public LocatorTable As DataTable
    ''' <summary>
    ''' Must already be assigned before Open runs, because LoadPacers clears and fills its PaceData
    ''' table. SavePacers later writes that same table back.
    ''' </summary>
    Public Pacers As PaceThrottle

    ''' <summary>
    ''' Asks SQLite for the rowid of the most recent successful insert made on this connection.
    ''' Returns 0 when the connection is not open.
    ''' </summary>
    Function LastRowID() As Integer

        If IsOpen Then
            Dim sqlCmd As SQLiteCommand
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "SELECT last_insert_rowid()"

            Dim rowid As Integer
            ' CInt narrows the value ExecuteScalar returns to an Integer.
            rowid = CInt(sqlCmd.ExecuteScalar)

            sqlCmd.Dispose()
            Return rowid

        End If
        Return 0
    End Function

    ''' <summary>
    ''' Scans a GetSchema("Tables") result, whose third column holds table names, and reports
    ''' whether TableName appears. Matching ignores case, so "Car" matches "CAR". Returns False for
    ''' an empty list or a closed connection.
    ''' </summary>
    Function TestTable(TableList As DataTable, TableName As String) As Boolean
        If IsOpen Then
            For idx As Integer = 0 To TableList.Rows.Count - 1
                If String.Compare(TableList.Rows(idx).Item(2).ToString, TableName, True) = 0 Then
                    Return True
                End If
            Next

            Return False
        End If

        Return False

    End Function

    ''' <summary>
    ''' Same scan as TestTable, but over a GetSchema("Columns") result, whose fourth column holds
    ''' column names. Matching ignores case, so "BrakeStrength" matches "BRAKESTRENGTH".
    ''' </summary>
    Function TestColumn(ColumnList As DataTable, ColumnName As String) As Boolean
        If IsOpen Then
            For idx As Integer = 0 To ColumnList.Rows.Count - 1
                If String.Compare(ColumnList.Rows(idx).Item(3).ToString, ColumnName, True) = 0 Then
                    Return True
                End If
            Next

            Return False
        End If

        Return False

    End Function

    ''' <summary>
    ''' Opens dbfile and prepares all tables. Returns True only when the file exists, opens, and
    ''' contains both a Car and a Track table. Every other outcome returns False and leaves the
    ''' connection closed, so IsOpen stays False and the table setup below is skipped.
    ''' </summary>
    Function Open(ByVal dbfile As String) As Boolean
        Dim Result As Boolean
        ' Four restriction slots for GetSchema; only the last one, the table type, is filled
        ' below.
        Dim SQLRestrictions(3) As String
        Dim TableList As DataTable
        Dim primaryKeyColumn(1) As DataColumn

        ' Closing first runs Save and SavePacers, so pending edits to the previously open file are
        ' written before the connection is replaced.
        If IsOpen Then Close()

        If Connection IsNot Nothing Then connection.Dispose()

        ' Checking for the file first means a wrong path is reported as failure, instead of
        ' letting SQLite create a new empty database there.
        If FileIO.FileSystem.FileExists(dbfile) Then
            Connection = New SQLiteConnection("Data Source=" & dbfile)
            Try
                connection.Open()
                If connection.State = ConnectionState.Open Then

                    ' Check database is valid
                    SQLRestrictions(3) = "Table"
                    ' Restricting to type "Table" keeps views and other schema objects out of the
                    ' name check.
                    TableList = connection.GetSchema("Tables", SQLRestrictions)
                    ' Car and Track are the minimum tables for the file to be accepted; a file
                    ' lacking either is closed again and Open returns False.
                    If TestTable(TableList, "Car") AndAlso TestTable(TableList, "Track") Then
                        Result = True
                    Else
                        Result = False
                        ' The connection is only closed here; the next call to Open disposes it.
                        Connection.Close()
                    End If
                Else
                    Result = False
                End If

            Catch ex As Exception
                ' Any failure while opening or reading the schema is shown to the user and becomes
                ' a False result instead of propagating.
                MsgBox("Could not connect to database: " & ex.Message)
                Result = False
                ' Closes only when the failure came after the connection opened, so a half-checked
                ' file is not left open.
                If Connection.State = ConnectionState.Open Then Connection.Close()
            End Try
        Else
            Result = False
        End If

        ' This block is gated on IsOpen, not on Result. Both agree, because every False path above
        ' also leaves the connection closed.
        If IsOpen Then
            ' The schema upgrade must run before the adapters are built. Their SELECT * and their
            ' insert and update commands name columns such as CHIPTYPE and THROTTLEMAX, and the
            ' LOCATOR table, which older files may lack.
            UpdateDB()

            ' Setup Car Table
            CarAdapter = New SQLiteDataAdapter("SELECT * FROM CAR", connection)
            ' Setup CarInsert
            CarAdapter.InsertCommand = New SQLiteCommand("INSERT INTO CAR (CARID,NAME,PICTURE,COLOUR,NOTES,FUELBURNRATE,FUELTANKSIZE,FULLTANKSPEED,SAFETYSPEED,LAPSOUND,CHIPTYPE,THROTTLEPROFILE,THROTTLEMID,THROTTLESLOPE,THROTTLEMAX) VALUES (NULL,@NAME,@PICTURE,@COLOUR,@NOTES,@FUELBURNRATE,@FUELTANKSIZE,@FULLTANKSPEED,@SAFETYSPEED,@LAPSOUND,@CHIPTYPE,@THROTTLEPROFILE,@THROTTLEMID,@THROTTLESLOPE,@THROTTLEMAX)", connection)
            ' Each parameter is bound to the DataRow column of the same name, with size 0 leaving
            ' the size to the provider. Update therefore fills the values from whichever row it is
            ' sending.
            With CarAdapter.InsertCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@PICTURE", DbType.Binary, 0, "PICTURE")
                .Parameters.Add("@COLOUR", DbType.Int32, 0, "COLOUR")
                .Parameters.Add("@NOTES", DbType.String, 0, "NOTES")
                .Parameters.Add("@FUELBURNRATE", DbType.Int16, 0, "FUELBURNRATE")
                .Parameters.Add("@FUELTANKSIZE", DbType.Int16, 0, "FUELTANKSIZE")
                .Parameters.Add("@FULLTANKSPEED", DbType.Int16, 0, "FULLTANKSPEED")
                .Parameters.Add("@SAFETYSPEED", DbType.Int16, 0, "SAFETYSPEED")
                .Parameters.Add("@LAPSOUND", DbType.String, 0, "LAPSOUND")
                .Parameters.Add("@CHIPTYPE", DbType.Int16, 0, "CHIPTYPE")
                .Parameters.Add("@THROTTLEPROFILE", DbType.Int16, 0, "THROTTLEPROFILE")
                .Parameters.Add("@THROTTLEMID", DbType.Int16, 0, "THROTTLEMID")
                .Parameters.Add("@THROTTLESLOPE", DbType.Decimal, 0, "THROTTLESLOPE")
                .Parameters.Add("@THROTTLEMAX", DbType.Int16, 0, "THROTTLEMAX")

                ' CARID is inserted as NULL so SQLite assigns a new rowid. This trailing SELECT
                ' returns that id, and FirstReturnedRecord copies it into the row's CARID column,
                ' so the in-memory row carries its real key for later updates and deletes.
                .CommandText &= ";SELECT last_insert_rowid() AS [CARID]"
                .UpdatedRowSource = UpdateRowSource.FirstReturnedRecord
            End With
            ' Setup CarUpdate
            CarAdapter.UpdateCommand = New SQLiteCommand("UPDATE CAR SET NAME=@NAME,PICTURE=@PICTURE,COLOUR=@COLOUR,NOTES=@NOTES,FUELBURNRATE=@FUELBURNRATE,FUELTANKSIZE=@FUELTANKSIZE,FULLTANKSPEED=@FULLTANKSPEED,SAFETYSPEED=@SAFETYSPEED,LAPSOUND=@LAPSOUND,CHIPTYPE=@CHIPTYPE,THROTTLEPROFILE=@THROTTLEPROFILE,THROTTLEMID=@THROTTLEMID,THROTTLESLOPE=@THROTTLESLOPE,THROTTLEMAX=@THROTTLEMAX WHERE CARID=@CARID", connection)
            With CarAdapter.UpdateCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@PICTURE", DbType.Binary, 0, "PICTURE")
                .Parameters.Add("@COLOUR", DbType.Int32, 0, "COLOUR")
                .Parameters.Add("@NOTES", DbType.String, 0, "NOTES")
                .Parameters.Add("@FUELBURNRATE", DbType.Int16, 0, "FUELBURNRATE")
                .Parameters.Add("@FUELTANKSIZE", DbType.Int16, 0, "FUELTANKSIZE")
                .Parameters.Add("@FULLTANKSPEED", DbType.Int16, 0, "FULLTANKSPEED")
                .Parameters.Add("@SAFETYSPEED", DbType.Int16, 0, "SAFETYSPEED")
                .Parameters.Add("@LAPSOUND", DbType.String, 0, "LAPSOUND")
                .Parameters.Add("@CHIPTYPE", DbType.Int16, 0, "CHIPTYPE")
                .Parameters.Add("@THROTTLEPROFILE", DbType.Int16, 0, "THROTTLEPROFILE")
                .Parameters.Add("@THROTTLEMID", DbType.Int16, 0, "THROTTLEMID")
                .Parameters.Add("@THROTTLESLOPE", DbType.Decimal, 0, "THROTTLESLOPE")
                .Parameters.Add("@THROTTLEMAX", DbType.Int16, 0, "THROTTLEMAX")
                ' The key parameter is bound to CARID, so only the row with the matching id is
                ' updated. If none matches, OnRowUpdated marks the row as failed.
                .Parameters.Add("@CARID", DbType.Int16, 0, "CARID")
            End With
            ' Setup CarDelete
            CarAdapter.DeleteCommand = New SQLiteCommand("DELETE FROM CAR WHERE CARID=@CARID", connection)
            With CarAdapter.DeleteCommand
                .Parameters.Add("@CARID", DbType.Int16, 0, "CARID")
            End With
            ' Fill Car Table
            CarAdapter.ContinueUpdateOnError = True
            ' Hooked before Fill here and after Fill for the other tables. Either order works,
            ' because Fill does not raise RowUpdated.
            AddHandler CarAdapter.RowUpdated, AddressOf OnRowUpdated
            CarTable = New DataTable
            CarAdapter.Fill(CarTable)
            ' Setting the key lets Rows.Find look a car up by CARID, which LoadCar and SavePacers
            ' rely on. Slot 0 of the same array is reused for each table below.
            primaryKeyColumn(0) = CarTable.Columns("CARID")
            CarTable.PrimaryKey = primaryKeyColumn

            ' Setup Driver Table
            DriverAdapter = New SQLiteDataAdapter("SELECT * FROM DRIVER", connection)
            ' Setup DriverInsert
            DriverAdapter.InsertCommand = New SQLiteCommand("INSERT INTO DRIVER (DRIVERID,NAME,PRONOUNCED,COLOUR,PICTURE,POWER,DYNAMICBRAKE,PACECAR,LANECHANGE,TARGETLAPTIME,VARIABLETHROTTLE,STARTSPEED,BRAKESTRENGTH,PROGRESSIVEBRAKE,BRAKEBUTTON,SWITCHBUTTON,LANECHANCE,FAVOURITECARID) VALUES (NULL,@NAME,@PRONOUNCED,@COLOUR,@PICTURE,@POWER,@DYNAMICBRAKE,@PACECAR,@LANECHANGE,@TARGETLAPTIME,@VARIABLETHROTTLE,@STARTSPEED,@BRAKESTRENGTH,@PROGRESSIVEBRAKE,@BRAKEBUTTON,@SWITCHBUTTON,@LANECHANCE,@FAVOURITECARID)", connection)
            With DriverAdapter.InsertCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@PRONOUNCED", DbType.String, 0, "PRONOUNCED")
                .Parameters.Add("@COLOUR", DbType.Int32, 0, "COLOUR")
                .Parameters.Add("@PICTURE", DbType.Binary, 0, "PICTURE")
                .Parameters.Add("@POWER", DbType.Int16, 0, "POWER")
                .Parameters.Add("@DYNAMICBRAKE", DbType.Boolean, 0, "DYNAMICBRAKE")
                .Parameters.Add("@PACECAR", DbType.Boolean, 0, "PACECAR")
                .Parameters.Add("@LANECHANGE", DbType.Boolean, 0, "LANECHANGE")
                .Parameters.Add("@TARGETLAPTIME", DbType.Decimal, 0, "TARGETLAPTIME")
                .Parameters.Add("@VARIABLETHROTTLE", DbType.Boolean, 0, "VARIABLETHROTTLE")
                .Parameters.Add("@STARTSPEED", DbType.Int16, 0, "STARTSPEED")
                .Parameters.Add("@BRAKESTRENGTH", DbType.Int16, 0, "BRAKESTRENGTH")
                .Parameters.Add("@PROGRESSIVEBRAKE", DbType.Boolean, 0, "PROGRESSIVEBRAKE")
                .Parameters.Add("@BRAKEBUTTON", DbType.Int16, 0, "BRAKEBUTTON")
                .Parameters.Add("@SWITCHBUTTON", DbType.Int16, 0, "SWITCHBUTTON")
                .Parameters.Add("@LANECHANCE", DbType.Int16, 0, "LANECHANCE")
                .Parameters.Add("@FAVOURITECARID", DbType.Int16, 0, "FAVOURITECARID")

                ' Returns the rowid that SQLite gave the NULL DRIVERID, so it lands in the DataRow
                ' as it does for cars.
                .CommandText &= ";SELECT last_insert_rowid() AS [DRIVERID]"
                .UpdatedRowSource = UpdateRowSource.FirstReturnedRecord
            End With
            ' Setup DriverUpdate
            DriverAdapter.UpdateCommand = New SQLiteCommand("UPDATE DRIVER SET NAME=@NAME,PRONOUNCED=@PRONOUNCED,COLOUR=@COLOUR,PICTURE=@PICTURE,POWER=@POWER,DYNAMICBRAKE=@DYNAMICBRAKE,PACECAR=@PACECAR,LANECHANGE=@LANECHANGE,TARGETLAPTIME=@TARGETLAPTIME,VARIABLETHROTTLE=@VARIABLETHROTTLE,STARTSPEED=@STARTSPEED,BRAKESTRENGTH=@BRAKESTRENGTH,PROGRESSIVEBRAKE=@PROGRESSIVEBRAKE,BRAKEBUTTON=@BRAKEBUTTON,SWITCHBUTTON=@SWITCHBUTTON,LANECHANCE=@LANECHANCE,FAVOURITECARID=@FAVOURITECARID WHERE DRIVERID=@DRIVERID", connection)
            With DriverAdapter.UpdateCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@PRONOUNCED", DbType.String, 0, "PRONOUNCED")
                .Parameters.Add("@COLOUR", DbType.Int32, 0, "COLOUR")
                .Parameters.Add("@PICTURE", DbType.Binary, 0, "PICTURE")
                .Parameters.Add("@POWER", DbType.Int16, 0, "POWER")
                .Parameters.Add("@DYNAMICBRAKE", DbType.Boolean, 0, "DYNAMICBRAKE")
                .Parameters.Add("@PACECAR", DbType.Boolean, 0, "PACECAR")
                .Parameters.Add("@LANECHANGE", DbType.Boolean, 0, "LANECHANGE")
                .Parameters.Add("@TARGETLAPTIME", DbType.Decimal, 0, "TARGETLAPTIME")
                .Parameters.Add("@VARIABLETHROTTLE", DbType.Boolean, 0, "VARIABLETHROTTLE")
                .Parameters.Add("@STARTSPEED", DbType.Int16, 0, "STARTSPEED")
                .Parameters.Add("@BRAKESTRENGTH", DbType.Int16, 0, "BRAKESTRENGTH")
                .Parameters.Add("@PROGRESSIVEBRAKE", DbType.Boolean, 0, "PROGRESSIVEBRAKE")
                .Parameters.Add("@BRAKEBUTTON", DbType.Int16, 0, "BRAKEBUTTON")
                .Parameters.Add("@SWITCHBUTTON", DbType.Int16, 0, "SWITCHBUTTON")
                .Parameters.Add("@LANECHANCE", DbType.Int16, 0, "LANECHANCE")
                .Parameters.Add("@FAVOURITECARID", DbType.Int16, 0, "FAVOURITECARID")
                ' The key parameter comes last here, but parameters are matched by name, so its
                ' position in the collection does not matter.
                .Parameters.Add("@DRIVERID", DbType.Int16, 0, "DRIVERID")
            End With
            ' Setup DriverDelete
            DriverAdapter.DeleteCommand = New SQLiteCommand("DELETE FROM DRIVER WHERE DRIVERID=@DRIVERID", connection)
            With DriverAdapter.DeleteCommand
                .Parameters.Add("@DRIVERID", DbType.Int16, 0, "DRIVERID")
            End With
            ' Fill Driver Table
            DriverAdapter.ContinueUpdateOnError = True
            DriverTable = New DataTable
            DriverAdapter.Fill(DriverTable)
            AddHandler DriverAdapter.RowUpdated, AddressOf OnRowUpdated
            ' Lets LoadDriver find a driver by DRIVERID.
            primaryKeyColumn(0) = DriverTable.Columns("DRIVERID")
            DriverTable.PrimaryKey = primaryKeyColumn

            ' Setup Track Table
            TrackAdapter = New SQLiteDataAdapter("SELECT * FROM TRACK", connection)
            ' Setup TrackInsert
            TrackAdapter.InsertCommand = New SQLiteCommand("INSERT INTO TRACK (TRACKID,NAME,MINLAPTIME,MINPITTIME,PITENTRANCEMIN,PITENTRANCEMAX,KERSCAPACITY,KERSADDLAP) VALUES (NULL,@NAME,@MINLAPTIME,@MINPITTIME,@PITENTRANCEMIN,@PITENTRANCEMAX,@KERSCAPACITY,@KERSADDLAP)", connection)
            ' All track values are sent as Decimal. TRACKID is assigned by SQLite and read back by
            ' the SELECT appended below.
            With TrackAdapter.InsertCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@MINLAPTIME", DbType.Decimal, 0, "MINLAPTIME")
                .Parameters.Add("@MINPITTIME", DbType.Decimal, 0, "MINPITTIME")
                .Parameters.Add("@PITENTRANCEMIN", DbType.Decimal, 0, "PITENTRANCEMIN")
                .Parameters.Add("@PITENTRANCEMAX", DbType.Decimal, 0, "PITENTRANCEMAX")
                .Parameters.Add("@KERSCAPACITY", DbType.Decimal, 0, "KERSCAPACITY")
                .Parameters.Add("@KERSADDLAP", DbType.Decimal, 0, "KERSADDLAP")

                .CommandText &= ";SELECT last_insert_rowid() AS [TRACKID]"
                .UpdatedRowSource = UpdateRowSource.FirstReturnedRecord
            End With
            ' Setup TrackUpdate
            TrackAdapter.UpdateCommand = New SQLiteCommand("UPDATE TRACK SET NAME=@NAME,MINLAPTIME=@MINLAPTIME,MINPITTIME=@MINPITTIME,PITENTRANCEMIN=@PITENTRANCEMIN,PITENTRANCEMAX=@PITENTRANCEMAX,KERSCAPACITY=@KERSCAPACITY,KERSADDLAP=@KERSADDLAP WHERE TRACKID=@TRACKID", connection)
            With TrackAdapter.UpdateCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@MINLAPTIME", DbType.Decimal, 0, "MINLAPTIME")
                .Parameters.Add("@MINPITTIME", DbType.Decimal, 0, "MINPITTIME")
                .Parameters.Add("@PITENTRANCEMIN", DbType.Decimal, 0, "PITENTRANCEMIN")
                .Parameters.Add("@PITENTRANCEMAX", DbType.Decimal, 0, "PITENTRANCEMAX")
                .Parameters.Add("@KERSCAPACITY", DbType.Decimal, 0, "KERSCAPACITY")
                .Parameters.Add("@KERSADDLAP", DbType.Decimal, 0, "KERSADDLAP")
                .Parameters.Add("@TRACKID", DbType.Int16, 0, "TRACKID")
            End With
            ' Setup TrackDelete
            TrackAdapter.DeleteCommand = New SQLiteCommand("DELETE FROM TRACK WHERE TRACKID=@TRACKID", connection)
            With TrackAdapter.DeleteCommand
                .Parameters.Add("@TRACKID", DbType.Int16, 0, "TRACKID")
            End With
            ' Fill Track Table
            TrackAdapter.ContinueUpdateOnError = True
            TrackTable = New DataTable
            TrackAdapter.Fill(TrackTable)
            AddHandler TrackAdapter.RowUpdated, AddressOf OnRowUpdated
            ' SavePacers relies on this key to check that each pace row's track still exists.
            primaryKeyColumn(0) = TrackTable.Columns("TRACKID")
            TrackTable.PrimaryKey = primaryKeyColumn

            ' Setup Locator Table
            LocatorAdapter = New SQLiteDataAdapter("SELECT * FROM LOCATOR", connection)
            ' Setup LocatorInsert
            LocatorAdapter.InsertCommand = New SQLiteCommand("INSERT INTO LOCATOR (ID,NAME,LOCATORID,LOCATORTYPE) VALUES (NULL,@NAME,@LOCATORID,@LOCATORTYPE)", connection)
            With LocatorAdapter.InsertCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@LOCATORID", DbType.Int16, 0, "LOCATORID")
                .Parameters.Add("@LOCATORTYPE", DbType.Int16, 0, "LOCATORTYPE")
                ' The key column here is ID. LOCATORID is an ordinary column holding the slot
                ' number that LoadLocators uses.
                .CommandText &= ";SELECT last_insert_rowid() AS [ID]"
                .UpdatedRowSource = UpdateRowSource.FirstReturnedRecord
            End With
            ' Setup LocatorUpdate
            LocatorAdapter.UpdateCommand = New SQLiteCommand("UPDATE LOCATOR SET NAME=@NAME,LOCATORID=@LOCATORID,LOCATORTYPE=@LOCATORTYPE WHERE ID=@ID", connection)
            With LocatorAdapter.UpdateCommand
                .Parameters.Add("@NAME", DbType.String, 0, "NAME")
                .Parameters.Add("@LOCATORID", DbType.Int16, 0, "LOCATORID")
                .Parameters.Add("@LOCATORTYPE", DbType.Int16, 0, "LOCATORTYPE")
                .Parameters.Add("@ID", DbType.Int16, 0, "ID")
            End With
            ' Setup LocatorDelete
            LocatorAdapter.DeleteCommand = New SQLiteCommand("DELETE FROM LOCATOR WHERE ID=@ID", connection)
            With LocatorAdapter.DeleteCommand
                .Parameters.Add("@ID", DbType.Int16, 0, "ID")
            End With
            ' Fill Locator Table
            LocatorAdapter.ContinueUpdateOnError = True
            LocatorTable = New DataTable
            LocatorAdapter.Fill(LocatorTable)
            AddHandler LocatorAdapter.RowUpdated, AddressOf OnRowUpdated
            ' Keyed on ID, not LOCATORID, so two rows may share a LOCATORID; LoadLocators lets the
            ' later one win.
            primaryKeyColumn(0) = LocatorTable.Columns("ID")
            LocatorTable.PrimaryKey = primaryKeyColumn

            ' Runs last, once the tables are filled, and needs Pacers to be assigned.
            LoadPacers()
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Brings an older database up to the current schema. For each expected column it checks the
    ''' table's column list; when the column is missing, it adds it and writes a default into every
    ''' existing row, so old rows get a value instead of NULL. For example, a Driver table without
    ''' BrakeStrength gains that column and every driver gets 2. Missing RaceMode and Locator tables
    ''' are created at the end. On a file that is already current, nothing is changed.
    ''' </summary>
    Private Sub UpdateDB()
        Dim TableList As DataTable
        Dim ColumnList As DataTable
        Dim SQLRestrictions(3) As String
        Dim sqlCmd As SQLiteCommand

        SQLRestrictions(3) = "Table"
        ' Read once up front and used only for the two table checks at the end, which the column
        ' changes in between do not affect.
        TableList = Connection.GetSchema("Tables", SQLRestrictions)

        ' Each column list is fetched once per table, before that table is altered. This works
        ' because each column name is tested only once.
        ColumnList = Connection.GetSchema("Columns", {Nothing, Nothing, "Driver"})
        If TestColumn(ColumnList, "BrakeStrength") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Driver ADD COLUMN BrakeStrength INTEGER"
            sqlCmd.ExecuteNonQuery()
            ' The command object is reused within a block: its text is swapped and a parameter is
            ' added, then it is disposed. Each block creates a fresh command, so no parameters
            ' carry over between blocks.
            sqlCmd.CommandText = "UPDATE Driver SET BrakeStrength=@BrakeStrength"
            sqlCmd.Parameters.Add("@BrakeStrength", DbType.Int16).Value = 2
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "ProgressiveBrake") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Driver ADD COLUMN ProgressiveBrake BOOLEAN"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Driver SET ProgressiveBrake=@ProgressiveBrake"
            sqlCmd.Parameters.Add("@ProgressiveBrake", DbType.Boolean).Value = True
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "BrakeButton") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Driver ADD COLUMN BrakeButton INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Driver SET BrakeButton=@BrakeButton"
            ' Defaults taken from enums are stored as their numeric values in the INTEGER column.
            sqlCmd.Parameters.Add("@BrakeButton", DbType.Int16).Value = Throttle.BrakeButtonType.Brake
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "SwitchButton") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Driver ADD COLUMN SwitchButton INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Driver SET SwitchButton=@SwitchButton"
            sqlCmd.Parameters.Add("@SwitchButton", DbType.Int16).Value = Throttle.SwitchButtonType.Lights
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "LaneChance") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Driver ADD COLUMN LaneChance INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Driver SET LaneChance=@LaneChance"
            sqlCmd.Parameters.Add("@LaneChance", DbType.Int16).Value = 50
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "FavouriteCarID") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Driver ADD COLUMN FavouriteCarID INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Driver SET FavouriteCarID=@FavouriteCarID"
            sqlCmd.Parameters.Add("@FavouriteCarID", DbType.Int16).Value = 0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        ' The Car table gains its chip, throttle mapping and lap sound columns here. ThrottleMax
        ' defaults to 63, the same top value LoadCar scales stored speeds to.
        ColumnList = Connection.GetSchema("Columns", {Nothing, Nothing, "Car"})
        If TestColumn(ColumnList, "ChipType") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Car ADD COLUMN ChipType INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Car SET ChipType=@ChipType"
            sqlCmd.Parameters.Add("@ChipType", DbType.Int16).Value = Car.ChipTypes.Standard
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "ThrottleProfile") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Car ADD COLUMN ThrottleProfile INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Car SET ThrottleProfile=@ThrottleProfile"
            sqlCmd.Parameters.Add("@ThrottleProfile", DbType.Int16).Value = Throttle.ThrottleProfile.Linear
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "ThrottleMid") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Car ADD COLUMN ThrottleMid INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Car SET ThrottleMid=@ThrottleMid"
            sqlCmd.Parameters.Add("@ThrottleMid", DbType.Int16).Value = 25
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "ThrottleSlope") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Car ADD COLUMN ThrottleSlope REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Car SET ThrottleSlope=@ThrottleSlope"
            ' REAL columns receive their defaults through Decimal parameters, here 1.0.
            sqlCmd.Parameters.Add("@ThrottleSlope", DbType.Decimal).Value = 1.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "ThrottleMax") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Car ADD COLUMN ThrottleMax INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Car SET ThrottleMax=@ThrottleMax"
            sqlCmd.Parameters.Add("@ThrottleMax", DbType.Int16).Value = 63
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "LapSound") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Car ADD COLUMN LapSound STRING"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Car SET LapSound=@LapSound"
            sqlCmd.Parameters.Add("@LapSound", DbType.String).Value = ""
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        ' The Series points settings are stored as comma-separated strings of seven numbers each.
        ' Existing series therefore get, for example, "6,3,1,0,0,0,0" for GRPpoints.
        ColumnList = Connection.GetSchema("Columns", {Nothing, Nothing, "Series"})
        If TestColumn(ColumnList, "QLYpoints") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Series ADD COLUMN QLYpoints STRING"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Series SET QLYpoints=@QLYpoints"
            sqlCmd.Parameters.Add("@QLYpoints", DbType.String).Value = "0,0,0,0,0,0,0"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "GRPpoints") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Series ADD COLUMN GRPpoints STRING"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Series SET GRPpoints=@GRPpoints"
            sqlCmd.Parameters.Add("@GRPpoints", DbType.String).Value = "6,3,1,0,0,0,0"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "ENDpoints") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Series ADD COLUMN ENDpoints STRING"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Series SET ENDpoints=@ENDpoints"
            sqlCmd.Parameters.Add("@ENDpoints", DbType.String).Value = "0,0,0,0,0,0,0.1"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If
        If TestColumn(ColumnList, "PSTpoints") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Series ADD COLUMN PSTpoints STRING"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Series SET PSTpoints=@PSTpoints"
            sqlCmd.Parameters.Add("@PSTpoints", DbType.String).Value = "6,5,4,3,2,1,0.02"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        ' Track timing and KERS defaults; both pit entrance bounds start at 0.0.
        ColumnList = Connection.GetSchema("Columns", {Nothing, Nothing, "Track"})
        If TestColumn(ColumnList, "MinLapTime") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Track ADD COLUMN MinLapTime REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Track SET MinLapTime=@MinLapTime"
            sqlCmd.Parameters.Add("@MinLapTime", DbType.Decimal).Value = 1.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If


        If TestColumn(ColumnList, "PitEntranceMin") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Track ADD COLUMN PitEntranceMin REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Track SET PitEntranceMin=@PitEntranceMin"
            sqlCmd.Parameters.Add("@PitEntranceMin", DbType.Decimal).Value = 0.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "PitEntranceMax") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Track ADD COLUMN PitEntranceMax REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Track SET PitEntranceMax=@PitEntranceMax"
            sqlCmd.Parameters.Add("@PitEntranceMax", DbType.Decimal).Value = 0.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "KERSCapacity") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Track ADD COLUMN KERSCapacity REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Track SET KERSCapacity=@KERSCapacity"
            sqlCmd.Parameters.Add("@KERSCapacity", DbType.Decimal).Value = 2.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "KERSAddLap") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Track ADD COLUMN KERSAddLap REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Track SET KERSAddLap=@KERSAddLap"
            sqlCmd.Parameters.Add("@KERSAddLap", DbType.Decimal).Value = 0.5
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "MinPitTime") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Track ADD COLUMN MinPitTime REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Track SET MinPitTime=@MinPitTime"
            sqlCmd.Parameters.Add("@MinPitTime", DbType.Decimal).Value = 0.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        ' Lap rows recorded before these columns existed get 0.0 for TrackCallTime and 0
        ' penalties. SaveRace now writes this same pair of columns for every lap.
        ColumnList = Connection.GetSchema("Columns", {Nothing, Nothing, "Lap"})
        If TestColumn(ColumnList, "TrackCallTime") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Lap ADD COLUMN TrackCallTime REAL"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Lap SET TrackCallTime=@TrackCallTime"
            sqlCmd.Parameters.Add("@TrackCallTime", DbType.Decimal).Value = 0.0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        If TestColumn(ColumnList, "Penalties") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "ALTER TABLE Lap ADD COLUMN Penalties INTEGER"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "UPDATE Lap SET Penalties=@Penalties"
            sqlCmd.Parameters.Add("@Penalties", DbType.Int16).Value = 0
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        ' Add RaceMode table
        If TestTable(TableList, "RaceMode") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "CREATE TABLE RaceMode (RaceModeID INTEGER PRIMARY KEY NOT NULL UNIQUE, Name STRING NOT NULL)"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "INSERT INTO RaceMode VALUES (0, 'Qualify')"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "INSERT INTO RaceMode VALUES (1, 'Grand Prix')"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "INSERT INTO RaceMode VALUES (2, 'Endurance')"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "INSERT INTO RaceMode VALUES (3, 'Pursuit')"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

        ' Add Locator table
        If TestTable(TableList, "Locator") = False Then
            sqlCmd = Connection.CreateCommand
            sqlCmd.CommandText = "CREATE TABLE Locator (ID INTEGER PRIMARY KEY AUTOINCREMENT, Name STRING NOT NULL, LocatorID INTEGER NOT NULL, LocatorType INTEGER NOT NULL)"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.CommandText = "CREATE UNIQUE INDEX idxLocator ON Locator (ID)"
            sqlCmd.ExecuteNonQuery()
            sqlCmd.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Writes pending table edits and pace data, then frees the tables and adapters before closing
    ''' the connection. The order matters: SavePacers looks cars and tracks up in CarTable and
    ''' TrackTable, so those must not be disposed first. Does nothing when no connection is open.
    ''' </summary>
    Public Sub Close()
        If IsOpen Then
            Save()
            SavePacers()
            CarTable.Dispose()
            CarAdapter.Dispose()
            DriverTable.Dispose()
            DriverAdapter.Dispose()
            TrackTable.Dispose()
            TrackAdapter.Dispose()
            LocatorTable.Dispose()
            LocatorAdapter.Dispose()

            Connection.Close()
        End If
    End Sub

    ''' <summary>
    ''' True only when a connection object exists and reports the Open state. Most methods here use
    ''' this as their gate.
    ''' </summary>
    ReadOnly Property IsOpen As Boolean
        Get
            If Connection IsNot Nothing AndAlso Connection.State = ConnectionState.Open Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Pushes each table's pending inserts, updates and deletes through its adapter, in the order
    ''' cars, drivers, tracks, locators. Because ContinueUpdateOnError is on, a failing row is left
    ''' with RowError set and the remaining rows still go through.
    ''' </summary>
    Sub Save()
        If IsOpen Then
            CarAdapter.Update(CarTable)
            DriverAdapter.Update(DriverTable)
            TrackAdapter.Update(TrackTable)
            LocatorAdapter.Update(LocatorTable)
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for all four adapters. When a statement touches no rows, such as an update or
    ''' delete whose key no longer exists in the file, the row is flagged with an error and skipped.
    ''' </summary>
    Sub OnRowUpdated(ByVal sender As Object, ByVal args As System.Data.Common.RowUpdatedEventArgs)
        If args.RecordsAffected = 0 Then
            args.Row.RowError = "Optimistic concurrency violation detected"
            args.Status = UpdateStatus.SkipCurrentRow
        End If
    End Sub

    ''' <summary>
    ''' Replaces the in-memory pace data with the current contents of the PACEDATA table. Clearing
    ''' first stops rows from an earlier load piling up alongside the new ones.
    ''' </summary>
    Sub LoadPacers()
        If IsOpen Then
            Pacers.PaceData.Clear()
            Dim Adapter As New SQLiteDataAdapter("SELECT * FROM PACEDATA", Connection)
            Adapter.Fill(Pacers.PaceData)
            Adapter.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites PACEDATA inside one transaction: every stored row is deleted, then each in-memory
    ''' row is inserted again. A row whose CARID or TRACKID has no match in CarTable or TrackTable
    ''' is dropped, so pace data for a deleted car or track disappears on the next save.
    ''' </summary>
    Sub SavePacers()
        If IsOpen Then
            Dim sqlTransaction As SQLiteTransaction = Connection.BeginTransaction()
            Dim command As SQLiteCommand = Connection.CreateCommand()
            command.CommandText = "DELETE FROM PACEDATA"
            command.ExecuteNonQuery()
            command.Dispose()

            command = Connection.CreateCommand()
            command.CommandText = "INSERT INTO PACEDATA (TRACKID,CARID,RACESTART,ID,LAPID,TIMEOFFSET,THROTTLE,LANECHANGE,BRAKE) VALUES (@TrackID,@CarID,@RaceStart,@ID,@LapID,@TimeOffset,@Throttle,@LaneChange,@Brake)"
            ' Parameters are declared once without values and refilled for each row, so one
            ' command serves the whole loop.
            command.Parameters.Add("@TrackID", DbType.Int16)
            command.Parameters.Add("@CarID", DbType.Int16)
            command.Parameters.Add("@RaceStart", DbType.Date)
            command.Parameters.Add("@ID", DbType.Int16)
            command.Parameters.Add("@LapID", DbType.Int16)
            command.Parameters.Add("@TimeOffset", DbType.Decimal)
            command.Parameters.Add("@Throttle", DbType.Int16)
            command.Parameters.Add("@LaneChange", DbType.Boolean)
            command.Parameters.Add("@Brake", DbType.Boolean)

            Dim row
            For Each row In Pacers.PaceData.Rows
                ' Both lookups use the primary keys set in Open. And evaluates both Find calls
                ' even when the first one fails.
                If CarTable.Rows.Find(row("CARID")) IsNot Nothing And TrackTable.Rows.Find(row("TrackID")) IsNot Nothing Then
                    command.Parameters("@TrackID").Value = row("TRACKID")
                    command.Parameters("@CarID").Value = row("CARID")
                    command.Parameters("@RaceStart").Value = row("RACESTART")
                    command.Parameters("@ID").Value = row("ID")
                    command.Parameters("@LapID").Value = row("LAPID")
                    command.Parameters("@TimeOffset").Value = row("TIMEOFFSET")
                    command.Parameters("@Throttle").Value = row("THROTTLE")
                    command.Parameters("@LaneChange").Value = row("LANECHANGE")
                    command.Parameters("@Brake").Value = row("BRAKE")
                    command.ExecuteNonQuery()
                End If
            Next
            ' Committing only after the loop means the delete and all the inserts land together.
            sqlTransaction.Commit()
        End If
    End Sub

    ''' <summary>
    ''' Records a finished race. It marks the RACE row as run and inactive with its start time, then
    ''' for each car sets the start and finish positions on its ENTRY row and appends one LAP row
    ''' per completed lap. All of this happens in one transaction, and nothing is written when
    ''' RaceID is 0 or less or the connection is closed.
    ''' </summary>
    Sub SaveRace(r As Race)
        If IsOpen And r.RaceID > 0 Then
            Dim sqlTransaction As SQLiteTransaction = Connection.BeginTransaction()
            Dim command As SQLiteCommand = Connection.CreateCommand
            Dim rowid As Integer
            command.CommandText = "UPDATE RACE SET HASRUN=@HasRun,ACTIVE=@Active,RUNDATE=@RunDate WHERE RACEID=@RaceID"
            command.Parameters.Add("@HasRun", DbType.Boolean).Value = True
            command.Parameters.Add("@Active", DbType.Boolean).Value = False
            command.Parameters.Add("@RunDate", DbType.DateTime).Value = r.StartTime
            command.Parameters.Add("@RaceID", DbType.Int16).Value = r.RaceID
            command.ExecuteNonQuery()
            command.Dispose()
            ' Finish position is the car's 1-based place in CarsOrder, counted for every slot,
            ' including skipped ones. For example, if the second slot has CarID -1, the third car
            ' is saved with position 3.
            Dim position As Integer = 0
            For Each c As Car In r.CarsOrder
                position += 1
                ' Slots without both a car and a driver (id -1) have no entry to update and are
                ' skipped.
                If c.CarID <> -1 And c.DriverID <> -1 Then
                    command = Connection.CreateCommand
                    ' ENTRY rows are matched by race and controller, with the car's ID used as the
                    ' controller id.
                    command.CommandText = "UPDATE ENTRY SET STARTPOSITION=@StartPosition,FINISHPOSITION=@FinishPosition WHERE RACEID=@RaceID AND CONTROLLERID=@ControllerID"
                    command.Parameters.Add("@RaceID", DbType.Int16).Value = r.RaceID
                    command.Parameters.Add("@ControllerID", DbType.Int16).Value = c.ID
                    command.Parameters.Add("@StartPosition", DbType.Int16).Value = c.StartPosition
                    command.Parameters.Add("@FinishPosition", DbType.Int16).Value = position
                    command.ExecuteNonQuery()
                    command.Dispose()
                    command = Connection.CreateCommand
                    command.CommandText = "SELECT ENTRYID FROM ENTRY WHERE RACEID=@RaceID AND CONTROLLERID=@ControllerID"
                    command.Parameters.Add("@RaceID", DbType.Int16).Value = r.RaceID
                    command.Parameters.Add("@ControllerID", DbType.Int16).Value = c.ID
                    ' The ENTRYID found here links each LAP row below to this car's entry.
                    rowid = CInt(command.ExecuteScalar)
                    command.Dispose()

                    ' Laps are numbered from 1 to LapCount, and the car's per-lap values are read
                    ' with the same 1-based index.
                    For idx As Integer = 1 To c.LapCount
                        command = Connection.CreateCommand
                        ' LAPID is sent as NULL so SQLite assigns the key.
                        command.CommandText = "INSERT INTO LAP (LAPID,ENTRYID,LAPNUMBER,LAPTIME,LAPFUEL,LAPEND,FUELEND,PITTIME,TRACKCALLTIME,PENALTIES) VALUES(NULL,@EntryID,@LapNumber,@LapTime,@LapFuel,@LapEnd,@FuelEnd,@PitTime,@TrackCallTime,@Penalties)"
                        command.Parameters.Add("@EntryID", DbType.Int16).Value = rowid
                        command.Parameters.Add("@LapNumber", DbType.Int16).Value = idx
                        command.Parameters.Add("@LapTime", DbType.Double).Value = c.LapTime(idx)
                        command.Parameters.Add("@LapFuel", DbType.Double).Value = c.LapFuel(idx)
                        command.Parameters.Add("@LapEnd", DbType.Double).Value = c.LapEnd(idx)
                        command.Parameters.Add("@FuelEnd", DbType.Double).Value = c.FuelEnd(idx)
                        command.Parameters.Add("@PitTime", DbType.Double).Value = c.PitTime(idx)
                        command.Parameters.Add("@TrackCallTime", DbType.Double).Value = c.TrackCallTime(idx)
                        ' The penalty count comes from indexing the car itself with the lap
                        ' number.
                        command.Parameters.Add("@Penalties", DbType.Int16).Value = c(idx)
                        command.ExecuteNonQuery()
                        command.Dispose()
                    Next
                End If
            Next
            sqlTransaction.Commit()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds slots 0 to 31 of Globals.MyLocators from LocatorTable. Each slot is first reset to
    ''' None, then each table row writes its LOCATORTYPE into the slot given by its LOCATORID. Slots
    ''' without a row stay None, and for duplicate LOCATORIDs the later row wins. It does not check
    ''' IsOpen and relies on Open having filled LocatorTable.
    ''' </summary>
    Sub LoadLocators()
        For x As Integer = 0 To 31
            Globals.MyLocators(x) = Globals.LocatorTypes.None
        Next

        Dim Row
        For Each Row In LocatorTable.Rows
            Globals.MyLocators(Row("LOCATORID")) = Row("LOCATORTYPE")
        Next
    End Sub

    ''' <summary>
    ''' Copies the car row with key id onto c. When no such row exists, c is left untouched,
    ''' including its CarID. A NULL column keeps whatever value c already had for that field.
    ''' </summary>
    Sub LoadCar(c As Car, id As Integer)
        If IsOpen Then
            Dim DBrow As DataRow
            Dim cImage As System.Drawing.Bitmap
            Dim cImageMS As System.IO.MemoryStream
            Dim cImageBA As Byte()

            DBrow = CarTable.Rows.Find(id)
            If DBrow IsNot Nothing Then
                c.CarID = id
                If Not IsDBNull(DBrow("NAME")) Then c.CarName = DBrow("NAME")
                If Not IsDBNull(DBrow("COLOUR")) Then c.CarColour = Color.FromArgb(DBrow("COLOUR"))
                If Not IsDBNull(DBrow("FUELBURNRATE")) Then c.BurnRateIndex = DBrow("FUELBURNRATE")
                If Not IsDBNull(DBrow("FUELTANKSIZE")) Then c.TankSize = DBrow("FUELTANKSIZE")
                If Not IsDBNull(DBrow("FULLTANKSPEED")) Then c.FullTankSpeed = DBrow("FULLTANKSPEED")
                ' Scales the stored value by 63/100, so a stored 100 becomes 63 and 50 becomes
                ' 31.5 before conversion to the property's type. LoadDriver applies the same
                ' scaling to STARTSPEED.
                If Not IsDBNull(DBrow("SAFETYSPEED")) Then c.SafetySpeed = DBrow("SAFETYSPEED") * 63 / 100
                If Not IsDBNull(DBrow("LAPSOUND")) Then c.LapSound = DBrow("LAPSOUND")
                If Not IsDBNull(DBrow("CHIPTYPE")) Then c.ChipType = DBrow("CHIPTYPE")
                If Not IsDBNull(DBrow("THROTTLEPROFILE")) Then c.Throttle.MapProfile = DBrow("THROTTLEPROFILE")
                If Not IsDBNull(DBrow("THROTTLEMID")) Then c.Throttle.MapMid = DBrow("THROTTLEMID")
                If Not IsDBNull(DBrow("THROTTLESLOPE")) Then c.Throttle.MapSlope = DBrow("THROTTLESLOPE")
                If Not IsDBNull(DBrow("THROTTLEMAX")) Then c.Throttle.MapMax = DBrow("THROTTLEMAX")

                ' The picture is decoded from the stored bytes and copied into a second Bitmap, so
                ' the result no longer depends on the memory stream, which can then be disposed.
                If Not IsDBNull(DBrow("PICTURE")) Then
                    Try
                        cImageBA = DBrow("PICTURE")
                        cImageMS = New System.IO.MemoryStream(cImageBA)
                        Using cImageTmp As New System.Drawing.Bitmap(cImageMS)
                            cImage = New System.Drawing.Bitmap(cImageTmp)
                        End Using
                        c.CarPicture = cImage
                        cImageMS.Dispose()
                    Catch ex As Exception
                        ' Any decoding failure, such as bytes that are not an image, falls back to
                        ' the blank image resource.
                        c.CarPicture = My.Resources.ImageBlank
                    End Try

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Copies the driver row with key id onto c, covering name, pace car, throttle and brake
    ''' settings. As in LoadCar, a missing row or a NULL column leaves c's existing values in place.
    ''' </summary>
    Sub LoadDriver(c As Car, id As Integer)
        If IsOpen Then
            Dim DBrow As DataRow
            Dim cImage As System.Drawing.Bitmap
            Dim cImageMS As System.IO.MemoryStream
            Dim cImageBA As Byte()

            DBrow = DriverTable.Rows.Find(id)
            If DBrow IsNot Nothing Then
                c.DriverID = id
                If Not IsDBNull(DBrow("NAME")) Then c.DriverName = DBrow("NAME")
                If Not IsDBNull(DBrow("PRONOUNCED")) Then c.DriverPronounced = DBrow("PRONOUNCED")
                If Not IsDBNull(DBrow("COLOUR")) Then c.DriverColour = Color.FromArgb(DBrow("COLOUR"))
                If Not IsDBNull(DBrow("PACECAR")) Then c.PaceCar = DBrow("PACECAR")
                ' Uses the same 63/100 scaling as SAFETYSPEED in LoadCar.
                If Not IsDBNull(DBrow("STARTSPEED")) Then c.PaceCarSpeed = DBrow("STARTSPEED") * 63 / 100
                If Not IsDBNull(DBrow("LANECHANGE")) Then c.PaceCarLaneChange = DBrow("LANECHANGE")
                If Not IsDBNull(DBrow("TARGETLAPTIME")) Then c.PaceCarTargetTime = DBrow("TARGETLAPTIME")
                If Not IsDBNull(DBrow("VARIABLETHROTTLE")) Then c.PaceCarVariableThrottle = DBrow("VARIABLETHROTTLE")
                If Not IsDBNull(DBrow("LANECHANCE")) Then c.PaceCarLaneChangePercentage = DBrow("LANECHANCE")
                If Not IsDBNull(DBrow("POWER")) Then c.Throttle.Power = DBrow("POWER")
                If Not IsDBNull(DBrow("DYNAMICBRAKE")) Then c.Throttle.DynamicBrake = DBrow("DYNAMICBRAKE")
                If Not IsDBNull(DBrow("PROGRESSIVEBRAKE")) Then c.Throttle.ProgressiveBrake = DBrow("PROGRESSIVEBRAKE")
                If Not IsDBNull(DBrow("BRAKESTRENGTH")) Then c.Throttle.BrakeStrength = DBrow("BRAKESTRENGTH")
                If Not IsDBNull(DBrow("BRAKEBUTTON")) Then c.Throttle.BrakeButton = DBrow("BRAKEBUTTON")
                If Not IsDBNull(DBrow("SWITCHBUTTON")) Then c.Throttle.SwitchButton = DBrow("SWITCHBUTTON")

                If Not IsDBNull(DBrow("PICTURE")) Then
                    Try
                        cImageBA = DBrow("PICTURE")
                        cImageMS = New System.IO.MemoryStream(cImageBA)
                        Using cImageTmp As New System.Drawing.Bitmap(cImageMS)
                            cImage = New System.Drawing.Bitmap(cImageTmp)
                        End Using
                        c.DriverPicture = cImage
                        cImageMS.Dispose()
                    Catch ex As Exception
                        c.DriverPicture = My.Resources.ImageBlank
                    End Try

                End If
            End If

        End If
        ' Runs even when the connection is closed or no driver row was found, sending c's current
        ' throttle settings to Globals.MyPB in either case.
        PbPro.SetThrottleConfig(Globals.MyPB, c)
    End Sub

End Class
