Imports Xunit

''' <summary>
''' The log, its types and view, the settings table (Config) and the cypher codes.
''' </summary>
Public Class LogsTests

    ''' <summary>
    ''' One factory serves every test; the adapters it hands out work on whichever file
    ''' FreshDatabase last pointed AppConfig's ConnectionString at, so each test builds its database
    ''' before it asks for an adapter.
    ''' </summary>
    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Log types 1 Login and 2 Error; Ann logs in on 1 April, Bob on 2 April and Bob's disk fills
    ''' on 3 April.
    ''' </summary>
    Private Class Logs
        ''' <summary>
        ''' Rowids returned by Put; the three log rows go into a fresh table in this order, so
        ''' Login1 &lt; Login2 &lt; Failure, and the ordered id assertions below depend on that.
        ''' </summary>
        Public Ann, Bob, Login1, Login2, Failure As Integer

        Public Sub New(ByVal db As FreshDatabase)
            ' PutEmployee makes a new position for each employee, so Ann and Bob get separate
            ' EmployeePosition rows.
            Ann = PutEmployee(db, "Ann", "Archer")
            Bob = PutEmployee(db, "Bob", "Baker")
            ' The type ids are given explicitly because the tests refer to types 1 and 2 by
            ' number.
            Put(db, "LogType", "fldLogTypeID", 1, "fldLogTypeDescription", "Login")
            Put(db, "LogType", "fldLogTypeID", 2, "fldLogTypeDescription", "Error")
            ' The timestamps fall on different days, so the date-range filters in the view tests
            ' can pick the rows out one at a time.
            Login1 = Put(db, "Log", "fldLogTypeID", 1, "EmployeeID", Ann, "fldLogDescription", "Ann logged in", "fldLogDateTime", "2024-04-01 09:00:00")
            Login2 = Put(db, "Log", "fldLogTypeID", 1, "EmployeeID", Bob, "fldLogDescription", "Bob logged in", "fldLogDateTime", "2024-04-02 09:00:00")
            Failure = Put(db, "Log", "fldLogTypeID", 2, "EmployeeID", Bob, "fldLogDescription", "Disk full", "fldLogDateTime", "2024-04-03 17:30:00")
        End Sub
    End Class

    ''' <summary>
    ''' Keeps the order in which the adapter loaded the rows, so the assertions check both which
    ''' rows came back and their order.
    ''' </summary>
    Private Shared Function Ids(ByVal log As LogDataSet) As Long()
        Dim result As New List(Of Long)
        For Each row As LogDataSet.LogRow In log.Log
            result.Add(row.fldLogID)
        Next
        Return result.ToArray()
    End Function

    <Fact>
    Public Sub LogFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogDataAdapter = Factory.GetLogDataAdapter()
            Dim all As New LogDataSet()
            adapter.Fill(all)
            ' The first CLng makes the literal a Long array to match fldLogID; the other Integer
            ' ids widen to Long.
            Assert.Equal({CLng(l.Login1), l.Login2, l.Failure}, Ids(all))
            ' The log row also carries the type description and the employee's last name, taken
            ' from LogType and Employee; Failure has type 2 and belongs to Bob.
            Assert.Equal("Error", all.Log.FindByfldLogID(l.Failure).fldLogTypeDescription)
            Assert.Equal("Baker", all.Log.FindByfldLogID(l.Failure).EmployeeLastName)
            Dim one As New LogDataSet()
            ' The key is passed as Long, the type of fldLogID; exactly one row is loaded.
            adapter.Fill(one, CLng(l.Failure))
            Assert.Equal("Disk full", one.Log(0).fldLogDescription)
            ' The text stored by Put reads back as a Date with all its parts.
            Assert.Equal(New Date(2024, 4, 3, 17, 30, 0), one.Log(0).fldLogDateTime)
            Dim page As New LogDataSet()
            ' Offset 1 and size 1: the offset counts from zero, so the page holds the second row,
            ' Login2.
            adapter.FillPage(page, 1, 1)
            Assert.Equal({CLng(l.Login2)}, Ids(page))
            ' The count covers the whole table, not the page just filled.
            Assert.Equal(3, adapter.GetRecordCount())
            ' A missing key makes FillByfldLogID return False, while the keyed Fill below throws
            ' LogNotFoundException for the same key.
            Assert.False(adapter.FillByfldLogID(New LogDataSet(), 999))
            Assert.Throws(Of LogDataAdapter.LogNotFoundException)(Sub() adapter.Fill(New LogDataSet(), 999L))
        End Using
    End Sub

    <Fact>
    Public Sub LogFillByTypeOrEmployeeWithPagesAndCounts()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogDataAdapter = Factory.GetLogDataAdapter()
            Dim logins As New LogDataSet()
            adapter.FillByfldLogTypeID(logins, 1)
            Assert.Equal({CLng(l.Login1), l.Login2}, Ids(logins))
            Dim secondLogin As New LogDataSet()
            ' Type 1 matches Login1 and Login2; offset 1 with size 1 leaves only Login2.
            adapter.FillPageByfldLogTypeID(secondLogin, 1, 1, 1)
            Assert.Equal({CLng(l.Login2)}, Ids(secondLogin))
            Assert.Equal(2, adapter.GetRecordCountByfldLogTypeID(1))
            Dim bobs As New LogDataSet()
            ' Bob owns Login2 and Failure, in id order.
            adapter.FillByEmployeeID(bobs, l.Bob)
            Assert.Equal({CLng(l.Login2), l.Failure}, Ids(bobs))
            Dim firstOfBob As New LogDataSet()
            ' Offset 0 and size 1 give Bob's first row, which again shows that the offset counts
            ' from zero.
            adapter.FillPageByEmployeeID(firstOfBob, l.Bob, 0, 1)
            Assert.Equal({CLng(l.Login2)}, Ids(firstOfBob))
            ' Ann has only Login1.
            Assert.Equal(1, adapter.GetRecordCountByEmployeeID(l.Ann))
        End Using
    End Sub

    <Fact>
    Public Sub LogUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogDataAdapter = Factory.GetLogDataAdapter()
            Dim ds As New LogDataSet()
            adapter.Fill(ds)
            Dim entry As LogDataSet.LogRow = ds.Log.NewLogRow()
            entry.fldLogDateTime = New Date(2024, 4, 4, 8, 15, 30, 500)
            entry.fldLogDescription = "Ann logged out"
            entry.fldLogTypeID = 1
            entry.EmployeeID = l.Ann
            ds.Log.AddLogRow(entry)
            ' One Update call carries an insert, an update (Failure from type 2 to type 1) and a
            ' delete (Login1).
            ds.Log.FindByfldLogID(l.Failure).fldLogTypeID = 1
            ds.Log.FindByfldLogID(l.Login1).Delete()
            adapter.Update(ds)

            ' After the insert, the generated key is written back into the row, and it is above
            ' every id already in the table.
            Assert.True(entry.fldLogID > l.Failure)
            ' The joined description is refreshed from LogType as well: type 1 is "Login".
            Assert.Equal("Login", entry.fldLogTypeDescription)
            Assert.Equal(New Date(2024, 4, 4, 8, 15, 30), db.Execute("SELECT [fldLogDateTime] FROM [Log] WHERE [fldLogID] = @p0", entry.fldLogID))
            ' ExecuteScalar returns SQLite integers as Long, hence 1L.
            Assert.Equal(1L, db.Execute("SELECT [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @p0", l.Failure))
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [Log] WHERE [fldLogID] = @p0", l.Login1))
        End Using
    End Sub

    <Fact>
    Public Sub LogUpdateRefusesAMissingTypeOrEmployeeAndAChangedOrLockedRow()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogDataAdapter = Factory.GetLogDataAdapter()
            Dim ds As New LogDataSet()
            adapter.Fill(ds, CLng(l.Login1))
            ' No LogType row has id 9, so the foreign key check refuses the update.
            ds.Log(0).fldLogTypeID = 9
            Assert.Throws(Of LogDataAdapter.LogTypeForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' RejectChanges puts the row back to its filled values, so each case below starts from
            ' an unchanged row.
            ds.RejectChanges()
            ds.Log(0).EmployeeID = 999
            Assert.Throws(Of LogDataAdapter.EmployeeForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            db.Execute("UPDATE [Log] SET [fldLogDescription] = 'Ann logged in twice' WHERE [fldLogID] = @p0", l.Login1)
            ds.Log(0).fldLogTypeID = 2
            Assert.Throws(Of LogDataAdapter.LogDataChangedException)(Sub() adapter.Update(ds))

            ' A new fill of Login2 gives a row that matches the database, so the only thing left
            ' to stop the next update is the lock.
            ds = New LogDataSet()
            adapter.Fill(ds, CLng(l.Login2))
            ds.Log(0).fldLogTypeID = 2
            ' WhileLocked holds the write lock and sets Default Timeout=0, so the update gives up
            ' at once and the adapter reports it as LogDataLockedException.
            WhileLocked(db, Sub() Assert.Throws(Of LogDataAdapter.LogDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub LogReaderOpensAllOrByKeyTypeOrEmployee()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Using reader As New LogDataReader()
                ' Column reads each reader to the end and closes it before the next Open on the
                ' same LogDataReader; rows come in id order.
                Assert.Equal({"Ann logged in", "Bob logged in", "Disk full"}, Column(reader.Open(), "fldLogDescription"))
                ' The keyed reader also returns the joined type description.
                Assert.Equal({"Error"}, Column(reader.OpenByfldLogID(l.Failure), "fldLogTypeDescription"))
                Assert.Equal({"Ann logged in", "Bob logged in"}, Column(reader.OpenByfldLogTypeID(1), "fldLogDescription"))
                Assert.Equal({"Bob logged in", "Disk full"}, Column(reader.OpenByEmployeeID(l.Bob), "fldLogDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub LogTypeFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogTypeDataAdapter = Factory.GetLogTypeDataAdapter()
            Dim all As New LogTypeDataSet()
            adapter.Fill(all)
            ' The rows come in id order: 1 Login, 2 Error.
            Assert.Equal({"Login", "Error"}, {all.LogType(0).fldLogTypeDescription, all.LogType(1).fldLogTypeDescription})
            Dim one As New LogTypeDataSet()
            adapter.Fill(one, 2)
            Assert.Equal("Error", one.LogType(0).fldLogTypeDescription)
            Dim page As New LogTypeDataSet()
            ' Offset 1 and size 1 of the two types give id 2.
            adapter.FillPage(page, 1, 1)
            Assert.Equal(2, page.LogType(0).fldLogTypeID)
            Assert.Equal(2, adapter.GetRecordCount())
            ' FillByfldLogTypeID returns False for an unknown id, while the keyed Fill throws
            ' LogTypeNotFoundException.
            Assert.False(adapter.FillByfldLogTypeID(New LogTypeDataSet(), 9))
            Assert.Throws(Of LogTypeDataAdapter.LogTypeNotFoundException)(Sub() adapter.Fill(New LogTypeDataSet(), 9))
        End Using
    End Sub

    <Fact>
    Public Sub LogTypeUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            Put(db, "LogType", "fldLogTypeID", 1, "fldLogTypeDescription", "Login")
            ' The misspelled description is the value the update below corrects.
            Put(db, "LogType", "fldLogTypeID", 2, "fldLogTypeDescription", "Eror")
            Dim adapter As ILogTypeDataAdapter = Factory.GetLogTypeDataAdapter()
            Dim ds As New LogTypeDataSet()
            adapter.Fill(ds)
            ds.LogType.FindByfldLogTypeID(2).fldLogTypeDescription = "Error"
            ds.LogType.FindByfldLogTypeID(1).Delete()
            ' The id is supplied by the caller (3); LogType keys are not generated.
            ds.LogType.AddLogTypeRow(3, "Warning")
            adapter.Update(ds)
            ' The inner ORDER BY fixes the concatenation order: id 2 then id 3, with id 1 deleted.
            Assert.Equal("Error,Warning", db.Execute("SELECT group_concat([fldLogTypeDescription]) FROM (SELECT [fldLogTypeDescription] FROM [LogType] ORDER BY [fldLogTypeID])"))
        End Using
    End Sub

    <Fact>
    Public Sub LogTypeUpdateRefusesADuplicateAChangedOrLockedRowAndADeleteTheLogNeeds()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogTypeDataAdapter = Factory.GetLogTypeDataAdapter()
            Dim ds As New LogTypeDataSet()
            adapter.Fill(ds)
            ' The Failure log row uses type 2, so deleting type 2 is refused with
            ' LogInvalidDeleteException.
            ds.LogType.FindByfldLogTypeID(2).Delete()
            Assert.Throws(Of LogTypeDataAdapter.LogInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            Dim added As New LogTypeDataSet()
            ' A separate dataset that was never filled adds id 1, which already exists.
            added.LogType.AddLogTypeRow(1, "Sign in")
            Assert.Throws(Of LogTypeDataAdapter.LogTypeDuplicateKeyException)(Sub() adapter.Update(added))

            ' After the RejectChanges, ds still holds type 2 as "Error"; the database now says
            ' "Fault", so the edit below is a conflict.
            db.Execute("UPDATE [LogType] SET [fldLogTypeDescription] = 'Fault' WHERE [fldLogTypeID] = 2")
            ds.LogType.FindByfldLogTypeID(2).fldLogTypeDescription = "Failure"
            Assert.Throws(Of LogTypeDataAdapter.LogTypeDataChangedException)(Sub() adapter.Update(ds))

            ds = New LogTypeDataSet()
            adapter.Fill(ds)
            ' Row 0 is type 1, which was not touched behind the dataset's back, so only the lock
            ' blocks this update.
            ds.LogType(0).fldLogTypeDescription = "Sign in"
            WhileLocked(db, Sub() Assert.Throws(Of LogTypeDataAdapter.LogTypeDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub LogViewFiltersByDatesTypeAndText()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogViewDataAdapter = Factory.GetLogViewDataAdapter()
            Dim days As New LogViewDataSet()
            ' Type 0 and empty text filter nothing here; the range from 2 April to the last second
            ' of 3 April keeps Login2 and Failure, which have different types, so the count is 2.
            adapter.Fill(days, New Date(2024, 4, 2), New Date(2024, 4, 3, 23, 59, 59), 0, "")
            Assert.Equal(2, days.Log.Count)
            Dim errors As New LogViewDataSet()
            ' Date.MinValue as the start admits every earlier row; type 2 leaves only Failure.
            adapter.Fill(errors, Date.MinValue, New Date(2024, 12, 31), 2, "")
            Assert.Equal(CLng(l.Failure), errors.Log(0).fldLogID)
            ' The view row carries the employee's last name as well.
            Assert.Equal("Baker", errors.Log(0).EmployeeLastName)
            Assert.Equal(1, errors.Log.Count)
            Dim text As New LogViewDataSet()
            ' "logged" appears in the two login descriptions, giving 2 of the 3 rows.
            adapter.Fill(text, Date.MinValue, New Date(2024, 12, 31), 0, "logged")
            Assert.Equal(2, text.Log.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LogViewPagesAndCounts()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Dim adapter As ILogViewDataAdapter = Factory.GetLogViewDataAdapter()
            Dim page As New LogViewDataSet()
            ' Offset 1 with size 5 on all 3 matches returns the 2 rows after the first.
            adapter.FillPage(page, Date.MinValue, New Date(2024, 12, 31), 0, "", 1, 5)
            Assert.Equal(2, page.Log.Count)
            ' The count takes the same filter as Fill, but no paging.
            Assert.Equal(3, adapter.GetRecordCount(Date.MinValue, New Date(2024, 12, 31), 0, ""))
            ' Only Login1 falls between 09:00 and noon on 1 April, and it has type 1 and mentions
            ' Ann.
            Assert.Equal(1, adapter.GetRecordCount(New Date(2024, 4, 1), New Date(2024, 4, 1, 12, 0, 0), 1, "Ann"))
        End Using
    End Sub

    <Fact>
    Public Sub LogViewReaderOpensTheMatches()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Using reader As New LogViewDataReader()
                ' The lower-case "disk" still finds "Disk full", and only that row falls in the
                ' 3–4 April range.
                Assert.Equal({"Disk full"}, Column(reader.Open(New Date(2024, 4, 3), New Date(2024, 4, 4), 0, "disk"), "fldLogDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ConfigFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Put(db, "Config", "fldConfigKey", "Printer", "fldConfigValue", "Dock")
            Put(db, "Config", "fldConfigKey", "Company", "fldConfigValue", "Ralbeto")
            Dim adapter As IConfigDataAdapter = Factory.GetConfigDataAdapter()
            Dim all As New ConfigDataSet()
            adapter.Fill(all)
            ' The rows come ordered by key, so Company comes before Printer even though Printer
            ' was inserted first.
            Assert.Equal({"Company", "Printer"}, {all.Config(0).fldConfigKey, all.Config(1).fldConfigKey})
            Dim one As New ConfigDataSet()
            adapter.Fill(one, "Printer")
            Assert.Equal("Dock", one.Config(0).fldConfigValue)
            Dim page As New ConfigDataSet()
            ' Offset 1 in key order is Printer.
            adapter.FillPage(page, 1, 1)
            Assert.Equal("Printer", page.Config(0).fldConfigKey)
            Assert.Equal(2, adapter.GetRecordCount())
            ' Unknown key: FillByfldConfigKey returns False, while the keyed Fill throws
            ' ConfigNotFoundException.
            Assert.False(adapter.FillByfldConfigKey(New ConfigDataSet(), "Scanner"))
            Assert.Throws(Of ConfigDataAdapter.ConfigNotFoundException)(Sub() adapter.Fill(New ConfigDataSet(), "Scanner"))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            Put(db, "Config", "fldConfigKey", "Printer", "fldConfigValue", "Dock")
            Put(db, "Config", "fldConfigKey", "Company", "fldConfigValue", "Ralbeto")
            Dim adapter As IConfigDataAdapter = Factory.GetConfigDataAdapter()
            Dim ds As New ConfigDataSet()
            adapter.Fill(ds)
            ds.Config.FindByfldConfigKey("Printer").fldConfigValue = "Office"
            ds.Config.FindByfldConfigKey("Company").Delete()
            ds.Config.AddConfigRow("Scanner", "Bench")
            adapter.Update(ds)
            ' The ordered subquery fixes the output: Company is gone, Printer is changed and
            ' Scanner is added.
            Assert.Equal("Printer=Office,Scanner=Bench", db.Execute("SELECT group_concat([fldConfigKey] || '=' || [fldConfigValue]) FROM (SELECT * FROM [Config] ORDER BY [fldConfigKey])"))
        End Using
    End Sub

    <Fact>
    Public Sub ConfigUpdateRefusesADuplicateKeyAndAChangedOrLockedRow()
        Using db As New FreshDatabase()
            Put(db, "Config", "fldConfigKey", "Printer", "fldConfigValue", "Dock")
            Dim adapter As IConfigDataAdapter = Factory.GetConfigDataAdapter()
            Dim added As New ConfigDataSet()
            ' A dataset that was never filled adds a key the table already has.
            added.Config.AddConfigRow("Printer", "Office")
            Assert.Throws(Of ConfigDataAdapter.ConfigDuplicateKeyException)(Sub() adapter.Update(added))

            Dim ds As New ConfigDataSet()
            adapter.Fill(ds)
            ' There is no WHERE clause, so every row becomes Hall, including the one ds holds as
            ' Dock.
            db.Execute("UPDATE [Config] SET [fldConfigValue] = 'Hall'")
            ds.Config(0).fldConfigValue = "Office"
            Assert.Throws(Of ConfigDataAdapter.ConfigDataChangedException)(Sub() adapter.Update(ds))

            ds = New ConfigDataSet()
            adapter.Fill(ds)
            ds.Config(0).Delete()
            ' The delete is attempted while another session holds the write lock.
            WhileLocked(db, Sub() Assert.Throws(Of ConfigDataAdapter.ConfigDataLockedException)(Sub() adapter.Update(ds)))
            Assert.Equal("Hall", db.Execute("SELECT [fldConfigValue] FROM [Config]"))
        End Using
    End Sub

    <Fact>
    Public Sub CypherFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            ' The column name CyhperType is used as the schema has it; ZX is put in before AB to
            ' show that the fill sorts by key.
            Put(db, "Cypher", "CyhperType", "ZX")
            Put(db, "Cypher", "CyhperType", "AB")
            Dim adapter As ICypherDataAdapter = Factory.GetCypherDataAdapter()
            Dim all As New CypherDataSet()
            adapter.Fill(all)
            Assert.Equal({"AB", "ZX"}, {all.Cypher(0).CyhperType, all.Cypher(1).CyhperType})
            Dim one As New CypherDataSet()
            adapter.Fill(one, "ZX")
            Assert.Equal(1, one.Cypher.Count)
            Dim page As New CypherDataSet()
            ' Offset 1 in key order is ZX.
            adapter.FillPage(page, 1, 1)
            Assert.Equal("ZX", page.Cypher(0).CyhperType)
            Assert.Equal(2, adapter.GetRecordCount())
            ' Unknown key: FillByCyhperType returns False, while the keyed Fill throws
            ' CypherNotFoundException.
            Assert.False(adapter.FillByCyhperType(New CypherDataSet(), "QQ"))
            Assert.Throws(Of CypherDataAdapter.CypherNotFoundException)(Sub() adapter.Fill(New CypherDataSet(), "QQ"))
        End Using
    End Sub

    <Fact>
    Public Sub CypherUpdateInsertsAndDeletes()
        Using db As New FreshDatabase()
            Put(db, "Cypher", "CyhperType", "AB")
            Dim adapter As ICypherDataAdapter = Factory.GetCypherDataAdapter()
            Dim ds As New CypherDataSet()
            adapter.Fill(ds)
            ds.Cypher(0).Delete()
            ds.Cypher.AddCypherRow("CD")
            adapter.Update(ds)
            ' AB is deleted and CD added, so only CD remains.
            Assert.Equal("CD", db.Execute("SELECT group_concat([CyhperType]) FROM [Cypher]"))
        End Using
    End Sub

    <Fact>
    Public Sub CypherUpdateRefusesADuplicateAMissingOrLockedRowAndADeleteProductsNeed()
        Using db As New FreshDatabase()
            Put(db, "Cypher", "CyhperType", "AB")
            Put(db, "Cypher", "CyhperType", "CD")
            Put(db, "Product", "CyhperType", "AB")
            Dim adapter As ICypherDataAdapter = Factory.GetCypherDataAdapter()
            Dim added As New CypherDataSet()
            added.Cypher.AddCypherRow("AB")
            ' Adding a key that already exists is reported as CypherDuplicateKeyException.
            Assert.Throws(Of CypherDataAdapter.CypherDuplicateKeyException)(Sub() adapter.Update(added))

            Dim ds As New CypherDataSet()
            adapter.Fill(ds)
            ds.Cypher.FindByCyhperType("AB").Delete()
            Assert.Throws(Of CypherDataAdapter.ProductInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' CD is removed behind the dataset's back; deleting it again through ds is reported as
            ' CypherDataChangedException, so a row that has gone counts as changed.
            db.Execute("DELETE FROM [Cypher] WHERE [CyhperType] = 'CD'")
            ds.Cypher.FindByCyhperType("CD").Delete()
            Assert.Throws(Of CypherDataAdapter.CypherDataChangedException)(Sub() adapter.Update(ds))

            ds = New CypherDataSet()
            adapter.Fill(ds)
            ds.Cypher(0).Delete()
            WhileLocked(db, Sub() Assert.Throws(Of CypherDataAdapter.CypherDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub CypherUpdateKeepsItsChangesWhenTheCommitFails()
        Using db As New FreshDatabase()
            Dim adapter As ICypherDataAdapter = Factory.GetCypherDataAdapter()
            Dim ds As New CypherDataSet()
            ' The added row has not been accepted, so the dataset has pending changes.
            ds.Cypher.AddCypherRow("CD")
            ' Another session is reading, so the commit can't take the write lock (and gives up at
            ' once); the row stays pending and the next Update saves it.
            AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName & ";Default Timeout=0"
            Using reading As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db.FileName)
                reading.Open()
                Using cmd As Mono.Data.Sqlite.SqliteCommand = reading.CreateCommand()
                    cmd.CommandText = "BEGIN; SELECT COUNT(*) FROM [Cypher]"
                    cmd.ExecuteScalar()
                End Using
                Assert.Throws(Of Mono.Data.Sqlite.SqliteException)(Sub() adapter.Update(ds))
            End Using
            ' Set only after the reading connection is disposed, so the retry runs without the
            ' zero timeout and without the reader's lock.
            AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName
            ' The failed Update did not accept the added row, so it is still pending.
            Assert.True(ds.HasChanges())
            adapter.Update(ds)
            Assert.Equal("CD", db.Execute("SELECT group_concat([CyhperType]) FROM [Cypher]"))
        End Using
    End Sub

    <Fact>
    Public Sub CypherReaderOpensAllOrOne()
        Using db As New FreshDatabase()
            Put(db, "Cypher", "CyhperType", "ZX")
            Put(db, "Cypher", "CyhperType", "AB")
            Using reader As New CypherDataReader()
                ' The reader returns the codes in key order, just as the adapter fill does.
                Assert.Equal({"AB", "ZX"}, Column(reader.Open(), "CyhperType"))
                Assert.Equal({"ZX"}, Column(reader.OpenByCyhperType("ZX"), "CyhperType"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FillOfAPlainDataSetMergesTheRows()
        Using db As New FreshDatabase()
            Dim l As New Logs(db)
            Put(db, "Config", "fldConfigKey", "Printer", "fldConfigValue", "Dock")
            Dim log As New DataSet()
            ' Filling a plain DataSet creates tables named after the typed ones (Log, LogType,
            ' Config), with the same rows.
            Factory.GetLogDataAdapter().Fill(log)
            Assert.Equal(3, log.Tables("Log").Rows.Count)
            Dim types As New DataSet()
            Factory.GetLogTypeDataAdapter().Fill(types)
            Assert.Equal(2, types.Tables("LogType").Rows.Count)
            Dim settings As New DataSet()
            Factory.GetConfigDataAdapter().Fill(settings)
            Assert.Equal("Dock", settings.Tables("Config").Rows(0)("fldConfigValue"))

            Dim view As ILogViewDataAdapter = Factory.GetLogViewDataAdapter()
            ' The view's Fill without filter arguments uses these fill parameters, in the order
            ' start, end, type, text.
            Dim filter As IDataParameter() = CType(view, IDataAdapter).GetFillParameters()
            filter(0).Value = New Date(2024, 4, 2)
            filter(1).Value = New Date(2024, 4, 30)
            filter(2).Value = 0
            filter(3).Value = ""
            Dim viewed As New DataSet()
            ' From 2 April onward, with no type or text filter, Login2 and Failure remain.
            view.Fill(viewed)
            Assert.Equal(2, viewed.Tables("Log").Rows.Count)
            Dim page As New DataSet()
            ' FillPage uses the same parameters: offset 1 and size 1 of the 2 matches leave 1 row.
            view.FillPage(page, 1, 1)
            Assert.Equal(1, page.Tables("Log").Rows.Count)
        End Using
    End Sub

End Class
