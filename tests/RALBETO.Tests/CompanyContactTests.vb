Imports Xunit

''' <summary>
''' A company's contacts and the calls made to them: each adapter's loads (all, by key and by
''' parent), its saves and refusals, and its reader.
''' </summary>
Public Class CompanyContactTests

    ''' <summary>Two companies, three contacts (two at the first), two employees and three calls.</summary>
    Private Class Calls
        Public Alpha, Beta, Ann, Bob, Cat, Eve, Max, Call1, Call2, Call3 As Integer

        ''' <summary>
        ''' Seeds in dependency order: companies before the contacts that carry their CompanyID, and
        ''' contacts and employees before the calls that refer to both. Cat is added after Bob, so
        ''' Alpha's two contacts, Ann and Cat, do not hold adjacent keys, and any filter by company
        ''' must skip Bob's key between them.
        ''' </summary>
        Public Sub New(ByVal db As FreshDatabase)
            Alpha = Put(db, "Company", "CompanyName", "Alpha")
            Beta = Put(db, "Company", "CompanyName", "Beta")
            Ann = Contact(db, Alpha, "Ann")
            Bob = Contact(db, Beta, "Bob")
            Cat = Contact(db, Alpha, "Cat")
            Eve = PutEmployee(db, "Eve", "Stone")
            Max = PutEmployee(db, "Max", "Payne")
            ' Ann gets two calls (from Eve and Max), Bob gets one and Cat none, while Eve makes
            ' the first and third. The by-contact, by-employee and delete checks below depend on
            ' exactly this spread.
            Call1 = Put(db, "CallTransaction", "CallNote", "first", "CallDate", "2024-03-01 09:00:00", "EmployeeID", Eve, "CompanyContactID", Ann)
            Call2 = Put(db, "CallTransaction", "CallNote", "second", "CallDate", "2024-03-02 09:00:00", "EmployeeID", Max, "CompanyContactID", Ann)
            Call3 = Put(db, "CallTransaction", "CallNote", "third", "CallDate", "2024-03-03 09:00:00", "EmployeeID", Eve, "CompanyContactID", Bob)
        End Sub

        Private Shared Function Contact(ByVal db As FreshDatabase, ByVal companyID As Integer, ByVal firstName As String) As Integer
            ' Every seeded contact has the last name Smith, so only the first name tells them
            ' apart in the assertions.
            Return Put(db, "CompanyContact", "CompanyID", companyID, "CompanyContactFirstName", firstName, "CompanyContactLastName", "Smith")
        End Function
    End Class

    Private Shared Function FirstNames(ByVal contacts As CompanyContactDataSet) As String
        ' Sorts by key with DataTable.Select before joining, so the result does not depend on the
        ' order the adapter added rows. Ann, Bob and Cat give "Ann|Bob|Cat", and an empty table
        ' gives an empty string.
        Return String.Join("|", contacts.CompanyContact.Select("", "CompanyContactID").Select(Function(r) CStr(r("CompanyContactFirstName"))))
    End Function

    Private Shared Function Notes(ByVal calls As CallTransactionDataSet) As String
        ' Works like FirstNames for call notes: key order, joined with "|".
        Return String.Join("|", calls.CallTransaction.Select("", "CallTransactionID").Select(Function(r) CStr(r("CallNote"))))
    End Function

    <Fact>
    Public Sub CompanyContactLoads()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Dim adapter As ICompanyContactDataAdapter = New SimpleDataAdapterFactory().GetCompanyContactDataAdapter()

            Dim all As New CompanyContactDataSet()
            adapter.Fill(all)
            Assert.Equal("Ann|Bob|Cat", FirstNames(all))
            Dim one As New CompanyContactDataSet()
            ' Fill with a key loads that one contact, and its CompanyID must come back as Beta, so
            ' the foreign key column is read as well.
            adapter.Fill(one, c.Bob)
            Assert.Equal(c.Beta, one.CompanyContact.FindByCompanyContactID(c.Bob).CompanyID)
            ' A missing key makes FillByCompanyContactID return False, whereas Fill with a key
            ' throws for the same case (see the refusals below).
            Assert.False(adapter.FillByCompanyContactID(New CompanyContactDataSet(), 99))
            Dim page As New CompanyContactDataSet()
            ' The paging arguments act as a zero-based row offset and a maximum count. Offset 2
            ' over three contacts leaves only Cat, even though two rows are asked for. The
            ' expectation assumes the adapter pages in key order.
            adapter.FillPage(page, 2, 2)
            Assert.Equal("Cat", FirstNames(page))
            Assert.Equal(3, adapter.GetRecordCount())
            ' The set returned by Plain must name its table CompanyContact and hold the same three
            ' rows that GetRecordCount reports.
            Assert.Equal(3, Plain(adapter).Tables("CompanyContact").Rows.Count)

            Dim byCompany As New CompanyContactDataSet()
            adapter.FillByCompanyID(byCompany, c.Alpha)
            Assert.Equal("Ann|Cat", FirstNames(byCompany))
            Dim companyPage As New CompanyContactDataSet()
            ' Offset and count apply within the filtered rows. Alpha's rows are Ann and Cat, so
            ' offset 1 with count 1 gives Cat, not Bob.
            adapter.FillPageByCompanyID(companyPage, c.Alpha, 1, 1)
            Assert.Equal("Cat", FirstNames(companyPage))
            Assert.Equal(2, adapter.GetRecordCountByCompanyID(c.Alpha))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyContactSaves()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Dim adapter As ICompanyContactDataAdapter = New SimpleDataAdapterFactory().GetCompanyContactDataAdapter()
            Dim contacts As New CompanyContactDataSet()
            ' The edits below are made on rows from this load, so a single Update carries one
            ' insert, one modification and one deletion.
            adapter.Fill(contacts)

            ' The positional arguments follow the table's column order. The last assertion reads
            ' back the Sunday to Wednesday flags, the call time and the date and time, to check
            ' that each value reached its own column.
            Dim added As CompanyContactDataSet.CompanyContactRow = contacts.CompanyContact.AddCompanyContactRow(c.Beta, "Dan", "Jones", "9555 0101", "", "0400 000 000", "dan@beta", False, False, True, False, True, False, False, False, "10:30", New DateTime(2024, 3, 4, 11, 0, 0), False)
            contacts.CompanyContact.FindByCompanyContactID(c.Ann).CompanyContactCompleted = True
            ' Cat has no calls, so this delete is allowed. Deleting Bob is refused in the refusals
            ' below.
            contacts.CompanyContact.FindByCompanyContactID(c.Cat).Delete()
            adapter.Update(contacts)

            ' Update must write the database key back into the row. The key is 4, after the three
            ' seeded contacts, so Cat's freed key 3 is not reused.
            Assert.Equal(4, added.CompanyContactID)
            ' Ann's Completed flag reads back as 1 and Cat's row is gone, so the modification and
            ' the delete were saved along with the insert.
            Assert.Equal("Ann 1|Bob 0|Dan 0", Texts(db, "SELECT [CompanyContactFirstName] || ' ' || [CompanyContactCompleted] FROM [CompanyContact] ORDER BY [CompanyContactID]"))
            ' Expected as the flags in 0/1 form (Sunday 0, Monday 1, Tuesday 0, Wednesday 1), the
            ' call time as given, and the DateTime as "yyyy-MM-dd HH:mm:ss" text.
            Assert.Equal("0 1 0 1 10:30 2024-03-04 11:00:00", Texts(db, "SELECT [CompanyContactSunday] || ' ' || [CompanyContactMonday] || ' ' || [CompanyContactTuesday] || ' ' || [CompanyContactWednesday] || ' ' || [CompanyContactCallTime] || ' ' || [CompanyContactAnotherCallDateTime] FROM [CompanyContact] WHERE [CompanyContactID] = 4"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyContactRefusals()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Dim adapter As ICompanyContactDataAdapter = New SimpleDataAdapterFactory().GetCompanyContactDataAdapter()
            Assert.Throws(Of CompanyContactDataAdapter.CompanyContactNotFoundException)(Function() adapter.Fill(New CompanyContactDataSet(), 99))

            Dim contacts As New CompanyContactDataSet()
            adapter.Fill(contacts)
            ' Moving Cat to a company key that doesn't exist must be refused for a modified row.
            contacts.CompanyContact.FindByCompanyContactID(c.Cat).CompanyID = 99
            Assert.Throws(Of CompanyContactDataAdapter.CompanyForeignKeyNotFoundException)(Function() adapter.Update(contacts))
            ' RejectChanges restores Cat's CompanyID, so the next refusal can only come from the
            ' added row: the foreign key check covers inserts as well as updates.
            contacts.RejectChanges()
            contacts.CompanyContact.AddCompanyContactRow(99, "Dan", "Jones", "", "", "", "", False, False, False, False, False, False, False, False, "", Nothing, False)
            Assert.Throws(Of CompanyContactDataAdapter.CompanyForeignKeyNotFoundException)(Function() adapter.Update(contacts))

            contacts = New CompanyContactDataSet()
            adapter.Fill(contacts)
            ' The outside write changes CompanyContactNo, a column the pending edit doesn't touch.
            ' The changed-data check must therefore compare the loaded row as a whole, not only
            ' the edited columns.
            db.Execute("UPDATE [CompanyContact] SET [CompanyContactNo] = '9555' WHERE [CompanyContactID] = @p0", c.Cat)
            contacts.CompanyContact.FindByCompanyContactID(c.Cat).CompanyContactInactive = True
            Assert.Throws(Of CompanyContactDataAdapter.CompanyContactDataChangedException)(Function() adapter.Update(contacts))

            contacts = New CompanyContactDataSet()
            ' The set is reloaded after that outside write, so the row is current and only the
            ' lock can cause this refusal.
            adapter.Fill(contacts)
            contacts.CompanyContact.FindByCompanyContactID(c.Cat).CompanyContactInactive = True
            WhileLocked(db, Sub() Assert.Throws(Of CompanyContactDataAdapter.CompanyContactDataLockedException)(Function() adapter.Update(contacts)))

            contacts = New CompanyContactDataSet()
            adapter.Fill(contacts)
            ' Bob is still referenced by the third call, so his delete must be refused with the
            ' call-specific exception.
            contacts.CompanyContact.FindByCompanyContactID(c.Bob).Delete()
            Assert.Throws(Of CompanyContactDataAdapter.CallTransactionInvalidDeleteException)(Function() adapter.Update(contacts))
            ' Expects one Cat row, with Inactive never set and CompanyID never 99. None of the
            ' refused Updates wrote their changes.
            Assert.Equal("1 0 0", Texts(db, "SELECT COUNT(*) || ' ' || SUM([CompanyContactInactive]) || ' ' || SUM([CompanyID] = 99) FROM [CompanyContact] WHERE [CompanyContactID] = @p0", c.Cat))
            ' There are still three contacts, so Dan's refused insert and Bob's refused delete
            ' left the table as seeded. COUNT comes back as a Long, hence 3L.
            Assert.Equal(3L, db.Execute("SELECT COUNT(*) FROM [CompanyContact]"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyContactReader()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            ' A new reader is used for each open. The full open returns rows in key order, while
            ' the by-key and by-company opens return only the matching contacts.
            Using reader As New CompanyContactDataReader()
                Assert.Equal(New String() {"Ann", "Bob", "Cat"}, Column(reader.Open(), "CompanyContactFirstName"))
            End Using
            Using reader As New CompanyContactDataReader()
                Assert.Equal(New String() {"Bob"}, Column(reader.OpenByCompanyContactID(c.Bob), "CompanyContactFirstName"))
            End Using
            Using reader As New CompanyContactDataReader()
                Assert.Equal(New String() {"Ann", "Cat"}, Column(reader.OpenByCompanyID(c.Alpha), "CompanyContactFirstName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CallTransactionLoads()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Dim adapter As ICallTransactionDataAdapter = New SimpleDataAdapterFactory().GetCallTransactionDataAdapter()

            Dim all As New CallTransactionDataSet()
            adapter.Fill(all)
            Assert.Equal("first|second|third", Notes(all))
            Dim one As New CallTransactionDataSet()
            adapter.Fill(one, c.Call2)
            ' The stored text "2024-03-02 09:00:00" must come back as a DateTime.
            Assert.Equal(New DateTime(2024, 3, 2, 9, 0, 0), one.CallTransaction.FindByCallTransactionID(c.Call2).CallDate)
            Assert.False(adapter.FillByCallTransactionID(New CallTransactionDataSet(), 99))
            Dim page As New CallTransactionDataSet()
            ' Offset 1 with count 1 over the three calls gives the second.
            adapter.FillPage(page, 1, 1)
            Assert.Equal("second", Notes(page))
            Assert.Equal(3, adapter.GetRecordCount())
            Assert.Equal(3, Plain(adapter).Tables("CallTransaction").Rows.Count)

            Dim byContact As New CallTransactionDataSet()
            ' Ann's calls are the first two, and Bob's third call is left out.
            adapter.FillByCompanyContactID(byContact, c.Ann)
            Assert.Equal("first|second", Notes(byContact))
            Dim contactPage As New CallTransactionDataSet()
            ' A count of 5 is more than remains after offset 1 of Ann's two calls, so only the
            ' second comes back. An oversized count is not an error.
            adapter.FillPageByCompanyContactID(contactPage, c.Ann, 1, 5)
            Assert.Equal("second", Notes(contactPage))
            Assert.Equal(2, adapter.GetRecordCountByCompanyContactID(c.Ann))

            Dim byEmployee As New CallTransactionDataSet()
            ' Eve made the first and third calls, so Max's second is skipped.
            adapter.FillByEmployeeID(byEmployee, c.Eve)
            Assert.Equal("first|third", Notes(byEmployee))
            Dim employeePage As New CallTransactionDataSet()
            ' Offset 0 with count 1 takes Eve's first call.
            adapter.FillPageByEmployeeID(employeePage, c.Eve, 0, 1)
            Assert.Equal("first", Notes(employeePage))
            Assert.Equal(2, adapter.GetRecordCountByEmployeeID(c.Eve))
        End Using
    End Sub

    <Fact>
    Public Sub CallTransactionSaves()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Dim adapter As ICallTransactionDataAdapter = New SimpleDataAdapterFactory().GetCallTransactionDataAdapter()
            Dim calls As New CallTransactionDataSet()
            adapter.Fill(calls)

            ' The fields are set on a detached row, which is added only once it is filled, so the
            ' table sees one insert with all its values.
            Dim added As CallTransactionDataSet.CallTransactionRow = calls.CallTransaction.NewCallTransactionRow()
            added.CallDate = New DateTime(2024, 3, 4, 10, 15, 0)
            added.CallNote = "fourth"
            added.CallOrder = True
            added.CallCompleted = False
            added.EmployeeID = c.Max
            ' Cat has no calls yet, so this becomes her first.
            added.CompanyContactID = c.Cat
            calls.CallTransaction.AddCallTransactionRow(added)
            calls.CallTransaction.FindByCallTransactionID(c.Call1).CallCompleted = True
            calls.CallTransaction.FindByCallTransactionID(c.Call3).Delete()
            adapter.Update(calls)

            ' The new key is 4, after three seeded calls, and the deleted key 3 is not reused.
            Assert.Equal(4, added.CallTransactionID)
            Assert.Equal("first 1|second 0|fourth 0", Texts(db, "SELECT [CallNote] || ' ' || [CallCompleted] FROM [CallTransaction] ORDER BY [CallTransactionID]"))
            ' CallDate is stored as "yyyy-MM-dd HH:mm:ss" text and CallOrder as 1.
            Assert.Equal("2024-03-04 10:15:00 1", Texts(db, "SELECT [CallDate] || ' ' || [CallOrder] FROM [CallTransaction] WHERE [CallTransactionID] = 4"))
        End Using
    End Sub

    <Fact>
    Public Sub CallTransactionRefusals()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Dim adapter As ICallTransactionDataAdapter = New SimpleDataAdapterFactory().GetCallTransactionDataAdapter()
            ' As with contacts, Fill with a missing key throws rather than returning False.
            Assert.Throws(Of CallTransactionDataAdapter.CallTransactionNotFoundException)(Function() adapter.Fill(New CallTransactionDataSet(), 99))

            Dim calls As New CallTransactionDataSet()
            adapter.Fill(calls)
            Dim first As CallTransactionDataSet.CallTransactionRow = calls.CallTransaction.FindByCallTransactionID(c.Call1)
            ' An unknown employee key must be refused by Update.
            first.EmployeeID = 99
            Assert.Throws(Of CallTransactionDataAdapter.EmployeeForeignKeyNotFoundException)(Function() adapter.Update(calls))
            ' The employee is set to a valid key (Max, not the original Eve), so the next refusal
            ' can only come from the unknown contact key.
            first.EmployeeID = c.Max
            first.CompanyContactID = 99
            Assert.Throws(Of CallTransactionDataAdapter.CompanyContactForeignKeyNotFoundException)(Function() adapter.Update(calls))

            calls = New CallTransactionDataSet()
            adapter.Fill(calls)
            ' The outside write changes CallNote while the edit only changes CallCompleted, so the
            ' changed-data check has to cover columns the edit leaves alone.
            db.Execute("UPDATE [CallTransaction] SET [CallNote] = 'changed' WHERE [CallTransactionID] = @p0", c.Call1)
            calls.CallTransaction.FindByCallTransactionID(c.Call1).CallCompleted = True
            Assert.Throws(Of CallTransactionDataAdapter.CallTransactionDataChangedException)(Function() adapter.Update(calls))

            calls = New CallTransactionDataSet()
            ' This is a fresh load after the outside write, so only the lock remains to refuse the
            ' save.
            adapter.Fill(calls)
            calls.CallTransaction.FindByCallTransactionID(c.Call1).CallCompleted = True
            WhileLocked(db, Sub() Assert.Throws(Of CallTransactionDataAdapter.CallTransactionDataLockedException)(Function() adapter.Update(calls)))
            ' Call1 keeps the outside note along with its seeded Completed 0, Eve and Ann. The
            ' refused Max, contact 99 and Completed edits never reached the table.
            Assert.Equal("changed 0 " & c.Eve & " " & c.Ann, Texts(db, "SELECT [CallNote] || ' ' || [CallCompleted] || ' ' || [EmployeeID] || ' ' || [CompanyContactID] FROM [CallTransaction] WHERE [CallTransactionID] = @p0", c.Call1))
        End Using
    End Sub

    <Fact>
    Public Sub CallTransactionReader()
        Using db As New FreshDatabase()
            Dim c As New Calls(db)
            Using reader As New CallTransactionDataReader()
                ' Each open returns notes in key order: all calls, one call by key, Eve's calls,
                ' and then Ann's calls.
                Assert.Equal(New String() {"first", "second", "third"}, Column(reader.Open(), "CallNote"))
            End Using
            Using reader As New CallTransactionDataReader()
                Assert.Equal(New String() {"third"}, Column(reader.OpenByCallTransactionID(c.Call3), "CallNote"))
            End Using
            Using reader As New CallTransactionDataReader()
                Assert.Equal(New String() {"first", "third"}, Column(reader.OpenByEmployeeID(c.Eve), "CallNote"))
            End Using
            Using reader As New CallTransactionDataReader()
                Assert.Equal(New String() {"first", "second"}, Column(reader.OpenByCompanyContactID(c.Ann), "CallNote"))
            End Using
        End Using
    End Sub

End Class
