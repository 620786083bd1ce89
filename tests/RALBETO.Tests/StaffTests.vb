Imports Xunit

''' <summary>
''' Staff: employees, their positions and view, and security levels with their detail lines.
''' </summary>
Public Class StaffTests

    ''' <summary>
    ''' Shared by every test in the class; each test builds its own FreshDatabase and Staff rows
    ''' first and only then takes adapters from it.
    ''' </summary>
    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Positions Driver and Packer, security levels Admin (two forms) and Guest; Ann drives with
    ''' Admin, Bob drives with no level, Cy packs with Guest and is an inactive master.
    ''' </summary>
    Private Class Staff
        ''' <summary>
        ''' Keys of the rows the constructor writes, kept so tests can filter by them and compare
        ''' results against them; Bob's row gets no SecurityLevelID, so he belongs to no level.
        ''' </summary>
        Public Driver, Packer, Admin, Guest, Ann, Bob, Cy As Integer

        ''' <summary>
        ''' Positions and levels are written before the employees and detail lines, because those
        ''' rows carry the returned Driver, Packer, Admin and Guest values as foreign keys.
        ''' </summary>
        Public Sub New(ByVal db As FreshDatabase)
            Driver = Put(db, "EmployeePosition", "EmployeePosition", "Driver")
            Packer = Put(db, "EmployeePosition", "EmployeePosition", "Packer")
            ' Only Admin gets SecurityLevelActive set; the fill test expects it to read back as
            ' True, and later tests make Guest active as their pending change.
            Admin = Put(db, "SecurityLevel", "SecurityLevelDescription", "Admin", "SecurityLevelActive", 1)
            Guest = Put(db, "SecurityLevel", "SecurityLevelDescription", "Guest")
            ' Both detail lines belong to Admin and Guest gets none, so a level page holding only
            ' Guest carries no lines; Orders is written before Credits, yet the fill test expects
            ' Credits first.
            Put(db, "SecurityLevelDetails", "SecurityLevelID", Admin, "SecurityLevelForm", "Orders", "SecurityLevelFieldsEnabled", "All")
            Put(db, "SecurityLevelDetails", "SecurityLevelID", Admin, "SecurityLevelForm", "Credits", "SecurityLevelFieldsEnabled", "Notes")
            ' EmployeeCode 11 is the value the single-row fill is expected to read back.
            Ann = Put(db, "Employee", "EmployeeFirstName", "Ann", "EmployeeLastName", "Archer", "EmployeePositionID", Driver, "SecurityLevelID", Admin, "EmployeeCode", 11)
            ' Bob is left without a security level, so the refused-update test can check that his
            ' stored SecurityLevelID is still NULL afterwards.
            Bob = Put(db, "Employee", "EmployeeFirstName", "Bob", "EmployeeLastName", "Baker", "EmployeePositionID", Driver)
            ' Cy is the only inactive and the only master employee, so the view's flag filters
            ' pick him alone; he is also the only employee at Guest, which blocks Guest's delete.
            Cy = Put(db, "Employee", "EmployeeFirstName", "Cy", "EmployeeLastName", "Cooper", "EmployeePositionID", Packer, "SecurityLevelID", Guest, "EmployeeInactive", 1, "EmployeeMaster", 1)
        End Sub
    End Class

    ''' <summary>
    ''' Collects keys in the table's row order, so comparing against an array checks both which
    ''' employees came back and in what order; it is called only on freshly filled sets, where no
    ''' row is deleted.
    ''' </summary>
    Private Shared Function Ids(ByVal employees As EmployeeDataSet) As Integer()
        Dim result As New List(Of Integer)
        For Each row As EmployeeDataSet.EmployeeRow In employees.Employee
            result.Add(row.EmployeeID)
        Next
        Return result.ToArray()
    End Function

    <Fact>
    Public Sub EmployeeFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeDataAdapter = Factory.GetEmployeeDataAdapter()
            Dim all As New EmployeeDataSet()
            adapter.Fill(all)
            ' Rows are expected in the order Staff inserted them: Ann, Bob, Cy.
            Assert.Equal({s.Ann, s.Bob, s.Cy}, Ids(all))
            ' The fill also supplies each employee's level description and position name, looked
            ' up through the keys Staff stored.
            Assert.Equal("Admin", all.Employee.FindByEmployeeID(s.Ann).SecurityLevelDescription)
            Assert.Equal("Packer", all.Employee.FindByEmployeeID(s.Cy).EmployeePosition)
            Dim one As New EmployeeDataSet()
            ' Passing a key narrows the fill to that one employee, so row 0 is Ann.
            adapter.Fill(one, s.Ann)
            Assert.Equal(11, one.Employee(0).EmployeeCode)
            Assert.Equal("Driver", one.Employee(0).EmployeePosition)
            Dim page As New EmployeeDataSet()
            ' With 1 and 1 the page skips the first of the three employees and holds one row, so
            ' only Bob is expected.
            adapter.FillPage(page, 1, 1)
            Assert.Equal({s.Bob}, Ids(page))
            ' The count covers every employee, not just the page filled above.
            Assert.Equal(3, adapter.GetRecordCount())
            ' A missing key is reported two ways: FillByEmployeeID answers False, while Fill with
            ' a key throws EmployeeNotFoundException.
            Assert.False(adapter.FillByEmployeeID(New EmployeeDataSet(), 999))
            Assert.Throws(Of EmployeeDataAdapter.EmployeeNotFoundException)(Sub() adapter.Fill(New EmployeeDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeFillByPositionOrSecurityLevel()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeDataAdapter = Factory.GetEmployeeDataAdapter()
            Dim drivers As New EmployeeDataSet()
            adapter.FillByEmployeePositionID(drivers, s.Driver)
            ' Ann and Bob share Driver; Cy packs, so he is left out.
            Assert.Equal({s.Ann, s.Bob}, Ids(drivers))
            Dim secondDriver As New EmployeeDataSet()
            ' The page is taken within the drivers: skipping one of the two leaves Bob.
            adapter.FillPageByEmployeePositionID(secondDriver, s.Driver, 1, 1)
            Assert.Equal({s.Bob}, Ids(secondDriver))
            Assert.Equal(2, adapter.GetRecordCountByEmployeePositionID(s.Driver))
            Dim guests As New EmployeeDataSet()
            adapter.FillBySecurityLevelID(guests, s.Guest)
            Assert.Equal({s.Cy}, Ids(guests))
            Dim admins As New EmployeeDataSet()
            ' A page of five from offset 0 still returns only the single Admin employee; Bob, with
            ' no level, never matches a level filter.
            adapter.FillPageBySecurityLevelID(admins, s.Admin, 0, 5)
            Assert.Equal({s.Ann}, Ids(admins))
            Assert.Equal(1, adapter.GetRecordCountBySecurityLevelID(s.Admin))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeDataAdapter = Factory.GetEmployeeDataAdapter()
            Dim ds As New EmployeeDataSet()
            adapter.Fill(ds)
            ' The new row gets a value for every column before it is added, so the insert has
            ' nothing unset.
            Dim dee As EmployeeDataSet.EmployeeRow = ds.Employee.NewEmployeeRow()
            dee.EmployeeFirstName = "Dee"
            dee.EmployeeLastName = "Dawson"
            dee.EmployeeMaster = False
            dee.EmployeeCode = 14
            dee.EmployeePassword = "pw"
            dee.EmployeePhone = ""
            dee.EmployeeNote = ""
            dee.EmployeeDomainUser = "dee"
            dee.EmployeeInactive = False
            dee.EmployeePositionID = s.Packer
            dee.SecurityLevelID = s.Guest
            ' The data set now holds one added, one modified and one deleted row, all sent by the
            ' single Update below.
            ds.Employee.AddEmployeeRow(dee)
            ds.Employee.FindByEmployeeID(s.Bob).EmployeePhone = "555"
            ds.Employee.FindByEmployeeID(s.Cy).Delete()
            adapter.Update(ds)

            ' After Update the new row's description is filled in from the Guest level it points
            ' at, though the test never set it.
            Assert.Equal("Guest", dee.SecurityLevelDescription)
            ' EmployeeID is read after Update, so it is the key the insert ended with, and it
            ' finds the stored row.
            Assert.Equal("dee", db.Execute("SELECT [EmployeeDomainUser] FROM [Employee] WHERE [EmployeeID] = @p0", dee.EmployeeID))
            Assert.Equal("555", db.Execute("SELECT [EmployeePhone] FROM [Employee] WHERE [EmployeeID] = @p0", s.Bob))
            ' SQLite returns COUNT(*) as a 64-bit integer, hence the Long literal; zero means the
            ' delete reached the database.
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [Employee] WHERE [EmployeeID] = @p0", s.Cy))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeUpdateRefusesAMissingPositionOrSecurityLevel()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeDataAdapter = Factory.GetEmployeeDataAdapter()
            Dim ds As New EmployeeDataSet()
            adapter.Fill(ds, s.Bob)
            ' No position has key 999, so the save is refused.
            ds.Employee(0).EmployeePositionID = 999
            Assert.Throws(Of EmployeeDataAdapter.EmployeePositionForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' RejectChanges puts back Bob's filled values, so the second check changes only the
            ' level.
            ds.RejectChanges()
            ds.Employee(0).SecurityLevelID = 999
            Assert.Throws(Of EmployeeDataAdapter.SecurityLevelForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' SQLite's IS NULL gives 0 or 1, which CBool turns into a Boolean; Bob's level staying
            ' NULL shows the refused saves wrote nothing.
            Assert.True(CBool(db.Execute("SELECT [SecurityLevelID] IS NULL FROM [Employee] WHERE [EmployeeID] = @p0", s.Bob)))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeUpdateRefusesAChangedOrLockedRowAndADeleteChildrenNeed()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            ' Log rows point at a log type, so type 1 is made before the log line.
            Put(db, "LogType", "fldLogTypeID", 1, "fldLogTypeDescription", "Login")
            ' A log line for Ann makes her delete fail with LogInvalidDeleteException.
            Put(db, "Log", "fldLogTypeID", 1, "EmployeeID", s.Ann)
            ' The inner Put writes a vehicle whose returned key becomes the delivery's VehicleID;
            ' the delivery ties Bob to it, blocking his delete.
            Put(db, "Delivery", "VehicleID", Put(db, "Vehicle", "CarPlate", "AAA111"), "EmployeeID", s.Bob)
            Dim adapter As IEmployeeDataAdapter = Factory.GetEmployeeDataAdapter()
            Dim ds As New EmployeeDataSet()
            adapter.Fill(ds)
            ds.Employee.FindByEmployeeID(s.Ann).Delete()
            Assert.Throws(Of EmployeeDataAdapter.LogInvalidDeleteException)(Sub() adapter.Update(ds))
            ' Each refused delete is undone with RejectChanges, so the next check starts from the
            ' filled rows.
            ds.RejectChanges()
            ds.Employee.FindByEmployeeID(s.Bob).Delete()
            Assert.Throws(Of EmployeeDataAdapter.DeliveryInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' Cy's stored phone changes behind the data set, so the values it filled no longer
            ' match the database.
            db.Execute("UPDATE [Employee] SET [EmployeePhone] = '555' WHERE [EmployeeID] = @p0", s.Cy)
            ds.Employee.FindByEmployeeID(s.Cy).EmployeeInactive = False
            Assert.Throws(Of EmployeeDataAdapter.EmployeeDataChangedException)(Sub() adapter.Update(ds))

            ds = New EmployeeDataSet()
            adapter.Fill(ds, s.Ann)
            ds.Employee(0).EmployeeNote = "Locked out"
            ' Ann's note change is sent while WhileLocked runs the assertion, which expects
            ' EmployeeDataLockedException.
            WhileLocked(db, Sub() Assert.Throws(Of EmployeeDataAdapter.EmployeeDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeUpdateWhoseCommitFailsKeepsTheEditForARetry()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeDataAdapter = Factory.GetEmployeeDataAdapter()
            Dim ds As New EmployeeDataSet()
            adapter.Fill(ds, s.Bob)
            ' One pending edit, Bob's phone, is the change whose commit is made to fail.
            ds.Employee(0).EmployeePhone = "555"
            ' Another session's open read keeps the commit from taking the write lock.
            AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName & ";Default Timeout=0"
            ' A second connection straight on the database file, outside the adapters.
            Using reader As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & db.FileName)
                reader.Open()
                Using cmd As Mono.Data.Sqlite.SqliteCommand = reader.CreateCommand()
                    ' BEGIN opens a transaction, and the SELECT inside it reads the Employee table
                    ' while that transaction stays open until this connection is disposed at the
                    ' end of the Using block.
                    cmd.CommandText = "BEGIN; SELECT COUNT(*) FROM [Employee]"
                    cmd.ExecuteScalar()
                End Using
                ' Any exception type is accepted, since only the failure itself matters here.
                Assert.ThrowsAny(Of Exception)(Sub() adapter.Update(ds))
            End Using
            ' The failed save left Bob's row marked as changed, so the same data set can be sent
            ' again.
            Assert.True(ds.HasChanges())
            ' The reading connection is closed by now, so this second Update commits the same
            ' edit.
            adapter.Update(ds)
            Assert.Equal("555", db.Execute("SELECT [EmployeePhone] FROM [Employee] WHERE [EmployeeID] = @p0", s.Bob))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeReaderOpensAllOrByKeyPositionOrSecurityLevel()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Using reader As New EmployeeDataReader()
                ' One reader serves all four opens in turn, and each open's names are checked
                ' before the next open.
                Assert.Equal({"Ann", "Bob", "Cy"}, Column(reader.Open(), "EmployeeFirstName"))
                Assert.Equal({"Bob"}, Column(reader.OpenByEmployeeID(s.Bob), "EmployeeFirstName"))
                ' Only Cy holds Guest; Bob's missing level never matches.
                Assert.Equal({"Cy"}, Column(reader.OpenBySecurityLevelID(s.Guest), "EmployeeFirstName"))
                Assert.Equal({"Ann", "Bob"}, Column(reader.OpenByEmployeePositionID(s.Driver), "EmployeeFirstName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EmployeePositionFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeePositionDataAdapter = Factory.GetEmployeePositionDataAdapter()
            Dim all As New EmployeePositionDataSet()
            adapter.Fill(all)
            ' Positions are expected in insertion order, Driver then Packer.
            Assert.Equal({"Driver", "Packer"}, {all.EmployeePosition(0).EmployeePosition, all.EmployeePosition(1).EmployeePosition})
            Dim one As New EmployeePositionDataSet()
            adapter.Fill(one, s.Packer)
            Assert.Equal("Packer", one.EmployeePosition(0).EmployeePosition)
            Dim page As New EmployeePositionDataSet()
            adapter.FillPage(page, 1, 1)
            ' Page 1 of size 1 skips Driver and holds Packer.
            Assert.Equal(s.Packer, page.EmployeePosition(0).EmployeePositionID)
            Assert.Equal(2, adapter.GetRecordCount())
            ' A missing key is reported the same two ways as with employees: False from
            ' FillByEmployeePositionID, an exception from Fill.
            Assert.False(adapter.FillByEmployeePositionID(New EmployeePositionDataSet(), 999))
            Assert.Throws(Of EmployeePositionDataAdapter.EmployeePositionNotFoundException)(Sub() adapter.Fill(New EmployeePositionDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeePositionUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            ' Only positions are written here, with no employees, so deleting Packer is not
            ' blocked as deleting Driver is in the next test.
            Dim driver As Integer = Put(db, "EmployeePosition", "EmployeePosition", "Driver")
            Dim packer As Integer = Put(db, "EmployeePosition", "EmployeePosition", "Packer")
            Dim adapter As IEmployeePositionDataAdapter = Factory.GetEmployeePositionDataAdapter()
            Dim ds As New EmployeePositionDataSet()
            adapter.Fill(ds)
            ds.EmployeePosition.FindByEmployeePositionID(driver).EmployeePosition = "Courier"
            ds.EmployeePosition.FindByEmployeePositionID(packer).Delete()
            ' The typed add takes the position name and adds the row at once; its key is read
            ' after Update to find the stored row.
            Dim sales As EmployeePositionDataSet.EmployeePositionRow = ds.EmployeePosition.AddEmployeePositionRow("Sales")
            adapter.Update(ds)
            Assert.Equal("Courier", db.Execute("SELECT [EmployeePosition] FROM [EmployeePosition] WHERE [EmployeePositionID] = @p0", driver))
            Assert.Equal("Sales", db.Execute("SELECT [EmployeePosition] FROM [EmployeePosition] WHERE [EmployeePositionID] = @p0", sales.EmployeePositionID))
            ' Courier and Sales remain: one renamed, one added, Packer deleted.
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [EmployeePosition]"))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeePositionUpdateRefusesAChangedOrLockedRowAndADeleteEmployeesNeed()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeePositionDataAdapter = Factory.GetEmployeePositionDataAdapter()
            Dim ds As New EmployeePositionDataSet()
            adapter.Fill(ds)
            ds.EmployeePosition.FindByEmployeePositionID(s.Driver).Delete()
            ' Ann and Bob still point at Driver, so its delete is refused with
            ' EmployeeInvalidDeleteException.
            Assert.Throws(Of EmployeePositionDataAdapter.EmployeeInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' Packer's stored name changes behind the data set before the edit below is sent.
            db.Execute("UPDATE [EmployeePosition] SET [EmployeePosition] = 'Wrapper' WHERE [EmployeePositionID] = @p0", s.Packer)
            ds.EmployeePosition.FindByEmployeePositionID(s.Packer).EmployeePosition = "Boxer"
            Assert.Throws(Of EmployeePositionDataAdapter.EmployeePositionDataChangedException)(Sub() adapter.Update(ds))

            ds = New EmployeePositionDataSet()
            adapter.Fill(ds)
            ' Row 0 of a full fill is Driver, given insertion order.
            ds.EmployeePosition(0).EmployeePosition = "Rider"
            WhileLocked(db, Sub() Assert.Throws(Of EmployeePositionDataAdapter.EmployeePositionDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeePositionReaderOpensAllOrOne()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Using reader As New EmployeePositionDataReader()
                Assert.Equal({"Driver", "Packer"}, Column(reader.Open(), "EmployeePosition"))
                Assert.Equal({"Packer"}, Column(reader.OpenByEmployeePositionID(s.Packer), "EmployeePosition"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeViewFindsByNamePositionAndFlags()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeViewDataAdapter = Factory.GetEmployeeViewDataAdapter()
            Dim drivers As New EmployeeViewDataSet()
            ' "riv" matches inside Driver, so both drivers come back; with both flags False the
            ' flags filter nothing.
            adapter.Fill(drivers, "", "", "riv", False, False)
            Assert.Equal(2, drivers.Employee.Count)
            Dim ann As New EmployeeViewDataSet()
            ' "An" and "Arch" must both match, which only Ann's first and last names do.
            adapter.Fill(ann, "An", "Arch", "", False, False)
            Assert.Equal(s.Ann, ann.Employee(0).EmployeeID)
            Assert.Equal(1, ann.Employee.Count)
            Dim masters As New EmployeeViewDataSet()
            ' Both flags True leave only Cy, the one inactive master.
            adapter.Fill(masters, "", "", "", True, True)
            Assert.Equal(s.Cy, masters.Employee(0).EmployeeID)
            Assert.Equal(1, masters.Employee.Count)
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeViewPagesAndCounts()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As IEmployeeViewDataAdapter = Factory.GetEmployeeViewDataAdapter()
            Dim page As New EmployeeViewDataSet()
            ' Offset 1 with room for five leaves two of the three employees.
            adapter.FillPage(page, "", "", "", False, False, 1, 5)
            Assert.Equal(2, page.Employee.Count)
            ' With every filter empty or False, all three employees count.
            Assert.Equal(3, adapter.GetRecordCount("", "", "", False, False))
            Assert.Equal(2, adapter.GetRecordCount("", "", "Driver", False, False))
            ' The first flag True on its own narrows the count to Cy.
            Assert.Equal(1, adapter.GetRecordCount("", "", "", True, False))
        End Using
    End Sub

    <Fact>
    Public Sub EmployeeViewReaderOpensTheMatches()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Using reader As New EmployeeViewDataReader()
                ' "Bak" matches only Baker among the last names.
                Assert.Equal({"Bob"}, Column(reader.Open("", "Bak", "", False, False), "EmployeeFirstName"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Lists the forms of one level in table order, skipping deleted lines.
    ''' </summary>
    Private Shared Function Forms(ByVal levels As SecurityLevelDataSet, ByVal level As Integer) As String()
        Dim result As New List(Of String)
        For Each line As SecurityLevelDataSet.SecurityLevelDetailsRow In levels.SecurityLevelDetails
            ' RowState is tested first, and AndAlso stops there for deleted lines, whose field
            ' values cannot be read.
            If line.RowState <> DataRowState.Deleted AndAlso line.SecurityLevelID = level Then
                result.Add(line.SecurityLevelForm)
            End If
        Next
        Return result.ToArray()
    End Function

    <Fact>
    Public Sub SecurityLevelFillLoadsLevelsWithTheirLines()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As ISecurityLevelDataAdapter = Factory.GetSecurityLevelDataAdapter()
            Dim all As New SecurityLevelDataSet()
            adapter.Fill(all)
            Assert.Equal(2, all.SecurityLevel.Count)
            ' Orders was written before Credits, yet Credits comes first, so the lines are
            ' expected sorted by form.
            Assert.Equal({"Credits", "Orders"}, Forms(all, s.Admin))
            Assert.True(all.SecurityLevel.FindBySecurityLevelID(s.Admin).SecurityLevelActive)
            Dim one As New SecurityLevelDataSet()
            adapter.Fill(one, s.Admin)
            Assert.Equal("Admin", one.SecurityLevel(0).SecurityLevelDescription)
            ' Filling one level brings its two detail lines with it.
            Assert.Equal(2, one.SecurityLevelDetails.Count)
            Dim page As New SecurityLevelDataSet()
            adapter.FillPage(page, 1, 1)
            Assert.Equal(s.Guest, page.SecurityLevel(0).SecurityLevelID)
            ' The page holds only Guest, which has no lines, so none are filled.
            Assert.Equal(0, page.SecurityLevelDetails.Count)
            Assert.Equal(2, adapter.GetRecordCount())
            Assert.False(adapter.FillBySecurityLevelID(New SecurityLevelDataSet(), 999))
            Assert.Throws(Of SecurityLevelDataAdapter.SecurityLevelNotFoundException)(Sub() adapter.Fill(New SecurityLevelDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub SecurityLevelUpdateInsertsALevelWithItsLines()
        Using db As New FreshDatabase()
            Dim ds As New SecurityLevelDataSet()
            Dim level As SecurityLevelDataSet.SecurityLevelRow = ds.SecurityLevel.AddSecurityLevelRow("Clerk", True)
            ' The lines take the level's key as it stands before the save.
            ds.SecurityLevelDetails.AddSecurityLevelDetailsRow(level.SecurityLevelID, "Orders", "Notes")
            ds.SecurityLevelDetails.AddSecurityLevelDetailsRow(level.SecurityLevelID, "Credits", "All")
            Factory.GetSecurityLevelDataAdapter().Update(ds)

            ' After Update the level holds a positive key, and the count below finds both lines
            ' stored under it, so the lines were saved with the level's final key.
            Assert.True(level.SecurityLevelID > 0)
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @p0", level.SecurityLevelID))
        End Using
    End Sub

    <Fact>
    Public Sub SecurityLevelUpdateWritesChangedLinesAndDeletesALevelWithItsLines()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As ISecurityLevelDataAdapter = Factory.GetSecurityLevelDataAdapter()
            Dim ds As New SecurityLevelDataSet()
            adapter.Fill(ds, s.Admin)
            ds.SecurityLevel(0).SecurityLevelDescription = "Administrator"
            ' Detail lines are found by their three-part key of level, form and fields enabled.
            ds.SecurityLevelDetails.FindBySecurityLevelIDSecurityLevelFormSecurityLevelFieldsEnabled(s.Admin, "Orders", "All").Delete()
            ds.SecurityLevelDetails.AddSecurityLevelDetailsRow(s.Admin, "Products", "Prices")
            ' One Update sends the level's rename, a deleted line and an added line together.
            adapter.Update(ds)
            Assert.Equal("Administrator", db.Execute("SELECT [SecurityLevelDescription] FROM [SecurityLevel] WHERE [SecurityLevelID] = @p0", s.Admin))
            ' The forms are sorted before group_concat joins them; Guest has no lines, so the
            ' whole table is just Admin's remaining two.
            Assert.Equal("Credits,Products", db.Execute("SELECT group_concat([SecurityLevelForm]) FROM (SELECT [SecurityLevelForm] FROM [SecurityLevelDetails] ORDER BY 1)"))

            ' Ann points at Admin; clearing every employee's level leaves nothing referring to
            ' Admin when it is deleted, unlike the refused Guest delete below.
            db.Execute("UPDATE [Employee] SET [SecurityLevelID] = NULL")
            ds.SecurityLevel(0).Delete()
            adapter.Update(ds)
            ' Deleting the level took its remaining lines with it, leaving the table empty.
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [SecurityLevelDetails]"))
            ' Guest is the one level left.
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [SecurityLevel]"))
        End Using
    End Sub

    <Fact>
    Public Sub SecurityLevelUpdateRefusesADuplicateOrChangedLine()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As ISecurityLevelDataAdapter = Factory.GetSecurityLevelDataAdapter()
            Dim ds As New SecurityLevelDataSet()
            adapter.Fill(ds, s.Guest)
            ' The level change is sent in the same Update as the added line.
            ds.SecurityLevel(0).SecurityLevelActive = True
            ds.SecurityLevelDetails.AddSecurityLevelDetailsRow(s.Guest, "Orders", "None")
            ' The same line is written straight into the table, so the added row's key already
            ' exists there.
            db.Execute("INSERT INTO [SecurityLevelDetails] VALUES (@p0, 'Orders', 'None')", s.Guest)
            Assert.Throws(Of SecurityLevelDataAdapter.SecurityLevelDetailsDuplicateKeyException)(Sub() adapter.Update(ds))

            ds = New SecurityLevelDataSet()
            adapter.Fill(ds, s.Admin)
            ds.SecurityLevel(0).SecurityLevelActive = False
            ds.SecurityLevelDetails.FindBySecurityLevelIDSecurityLevelFormSecurityLevelFieldsEnabled(s.Admin, "Orders", "All").Delete()
            ' The line the data set deletes is removed from the table first, so its delete finds
            ' nothing to match.
            db.Execute("DELETE FROM [SecurityLevelDetails] WHERE [SecurityLevelForm] = 'Orders'")
            Assert.Throws(Of SecurityLevelDataAdapter.SecurityLevelDetailsDataChangedException)(Sub() adapter.Update(ds))
            ' The refused save did not keep the level's SecurityLevelActive change either; it
            ' still reads true.
            Assert.True(CBool(db.Execute("SELECT [SecurityLevelActive] FROM [SecurityLevel] WHERE [SecurityLevelID] = @p0", s.Admin)))
        End Using
    End Sub

    <Fact>
    Public Sub SecurityLevelUpdateRefusesAChangedOrLockedLevelAndADeleteEmployeesNeed()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim adapter As ISecurityLevelDataAdapter = Factory.GetSecurityLevelDataAdapter()
            Dim ds As New SecurityLevelDataSet()
            adapter.Fill(ds, s.Guest)
            ds.SecurityLevel(0).Delete()
            ' Cy still holds Guest, so deleting the level is refused.
            Assert.Throws(Of SecurityLevelDataAdapter.EmployeeInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' Guest's stored description changes behind the data set, so the activation below is
            ' refused.
            db.Execute("UPDATE [SecurityLevel] SET [SecurityLevelDescription] = 'Visitor' WHERE [SecurityLevelID] = @p0", s.Guest)
            ds.SecurityLevel(0).SecurityLevelActive = True
            Assert.Throws(Of SecurityLevelDataAdapter.SecurityLevelDataChangedException)(Sub() adapter.Update(ds))

            ds = New SecurityLevelDataSet()
            adapter.Fill(ds, s.Admin)
            ds.SecurityLevel(0).SecurityLevelActive = False
            ' Admin's change is sent while WhileLocked runs the assertion, which expects
            ' SecurityLevelDataLockedException.
            WhileLocked(db, Sub() Assert.Throws(Of SecurityLevelDataAdapter.SecurityLevelDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub SecurityLevelReaderOpensAllOrOne()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Using reader As New SecurityLevelDataReader()
                Assert.Equal({"Admin", "Guest"}, Column(reader.Open(), "SecurityLevelDescription"))
                Assert.Equal({"Guest"}, Column(reader.OpenBySecurityLevelID(s.Guest), "SecurityLevelDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub EmployeePositionFillOfAPlainDataSetMergesTheRows()
        Using db As New FreshDatabase()
            Dim s As New Staff(db)
            Dim positions As New DataSet()
            ' An untyped DataSet receives the rows in a table named EmployeePosition, with both
            ' positions in it.
            Factory.GetEmployeePositionDataAdapter().Fill(positions)
            Assert.Equal(2, positions.Tables("EmployeePosition").Rows.Count)
        End Using
    End Sub

End Class
