Imports Xunit

''' <summary>
''' Credits with their lines, and credit reasons.
''' </summary>
Public Class CreditsTests

    ''' <summary>
    ''' Shared by every test in the class; each test still asks it for its own adapter and builds
    ''' its rows inside its own FreshDatabase.
    ''' </summary>
    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Orders A (for company Cafe Uno, reason Damaged) and B; credit 1 on order A approved by Ann
    ''' with lines 1 and 2, credit 2 on order B approved by Bob, credit 3 on order A approved by Bob.
    ''' </summary>
    Private Class Credits
        ''' <summary>
        ''' Each field keeps the key returned when its row was put, so the tests can name rows
        ''' without depending on the generated numbers.
        ''' </summary>
        Public Ann, Bob, Damaged, Late, Cafe, OrderA, OrderB, Bread, Credit1, Credit2, Credit3 As Integer

        Public Sub New(ByVal db As FreshDatabase)
            Ann = PutEmployee(db, "Ann", "Archer")
            Bob = PutEmployee(db, "Bob", "Baker")
            ' Damaged is the only reason flagged active; the reason tests check that flag only on
            ' Damaged.
            Damaged = Put(db, "CreditReason", "CreditReasonDescription", "Damaged", "CreditReasonActive", 1)
            Late = Put(db, "CreditReason", "CreditReasonDescription", "Late")
            Cafe = Put(db, "Company", "CompanyName", "Cafe Uno")
            ' Only order A names a company and a reason, and the credits are given neither, so the
            ' CompanyID and CreditReasonID later found on credit 1 and credit 3 can only come from
            ' order A.
            OrderA = Put(db, "Orders", "EmployeeID", Ann, "OrderNo", "A", "CompanyID", Cafe, "CreditReasonID", Damaged)
            OrderB = Put(db, "Orders", "EmployeeID", Ann, "OrderNo", "B")
            Bread = Put(db, "Product", "ProductDescription", "Bread")
            ' The requested date is stored as text with a midnight time, and the fill test expects
            ' it back as the Date 1 April 2024.
            Credit1 = Put(db, "Credits", "OrderID", OrderA, "ApprovedByID", Ann, "CustomerReference", "R1", "RequestedDate", "2024-04-01 00:00:00")
            Credit2 = Put(db, "Credits", "OrderID", OrderB, "ApprovedByID", Bob, "CustomerReference", "R2")
            Credit3 = Put(db, "Credits", "OrderID", OrderA, "ApprovedByID", Bob, "CustomerReference", "R3")
            ' Both lines are for the same product and differ only by CreditLineID, which together
            ' with CreditID is the key FindByCreditIDCreditLineID looks up; credits 2 and 3 get no
            ' lines.
            Put(db, "CreditsLines", "CreditID", Credit1, "CreditLineID", 1, "ProductID", Bread, "RequestedQuantity", 2, "Notes", "Squashed")
            Put(db, "CreditsLines", "CreditID", Credit1, "CreditLineID", 2, "ProductID", Bread, "RequestedQuantity", 1)
        End Sub
    End Class

    ''' <summary>
    ''' Keeps the keys in the order the rows sit in the Credits table, so array assertions check
    ''' both which credits were loaded and in what order.
    ''' </summary>
    Private Shared Function Ids(ByVal credits As CreditsDataSet) As Integer()
        Dim result As New List(Of Integer)
        For Each row As CreditsDataSet.CreditsRow In credits.Credits
            result.Add(row.CreditID)
        Next
        Return result.ToArray()
    End Function

    ''' <summary>
    ''' Adds an unsaved line for the given credit, line number and product; every other column gets
    ''' the same fixed values, so tests vary only the key and the product.
    ''' </summary>
    Private Shared Function NewLine(ByVal ds As CreditsDataSet, ByVal credit As Integer, ByVal line As Integer, ByVal product As Integer) As CreditsDataSet.CreditsLinesRow
        Return ds.CreditsLines.AddCreditsLinesRow(credit, line, product, 1D, 2.5D, 1D, 2.5D, "", False)
    End Function

    <Fact>
    Public Sub FillLoadsCreditsWithTheirLinesAndOrder()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditsDataAdapter = Factory.GetCreditsDataAdapter()
            Dim all As New CreditsDataSet()
            ' With no key, Fill loads all three credits in key order, together with both lines of
            ' credit 1.
            adapter.Fill(all)
            Assert.Equal({c.Credit1, c.Credit2, c.Credit3}, Ids(all))
            Assert.Equal(2, all.CreditsLines.Count)
            ' Credit 1 was put without a company or reason, so the two values asserted here show
            ' the loaded credit carrying order A's.
            Dim first As CreditsDataSet.CreditsRow = all.Credits.FindByCreditID(c.Credit1)
            Assert.Equal(c.Cafe, first.CompanyID)
            Assert.Equal(c.Damaged, first.CreditReasonID)
            Assert.Equal("Squashed", all.CreditsLines.FindByCreditIDCreditLineID(c.Credit1, 1).Notes)
            Dim one As New CreditsDataSet()
            ' Filling by key loads only credit 1, and both of its lines come with it.
            adapter.Fill(one, c.Credit1)
            Assert.Equal("R1", one.Credits(0).CustomerReference)
            Assert.Equal(New Date(2024, 4, 1), one.Credits(0).RequestedDate)
            Assert.Equal(2, one.CreditsLines.Count)
            ' A missing key is reported two ways: FillByCreditID returns False, while Fill with a
            ' key throws CreditsNotFoundException.
            Assert.False(adapter.FillByCreditID(New CreditsDataSet(), 999))
            Assert.Throws(Of CreditsDataAdapter.CreditsNotFoundException)(Sub() adapter.Fill(New CreditsDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub FillByOrderOrApproverWithPagesAndCounts()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditsDataAdapter = Factory.GetCreditsDataAdapter()
            Dim byOrder As New CreditsDataSet()
            adapter.FillByOrderID(byOrder, c.OrderA)
            Assert.Equal({c.Credit1, c.Credit3}, Ids(byOrder))
            Dim orderPage As New CreditsDataSet()
            ' Paging takes a row offset then a row count: order A has credits 1 and 3, so skipping
            ' one and taking one leaves credit 3.
            adapter.FillPageByOrderID(orderPage, c.OrderA, 1, 1)
            Assert.Equal({c.Credit3}, Ids(orderPage))
            Assert.Equal(2, adapter.GetRecordCountByOrderID(c.OrderA))
            Dim byApprover As New CreditsDataSet()
            adapter.FillByApprovedByID(byApprover, c.Bob)
            Assert.Equal({c.Credit2, c.Credit3}, Ids(byApprover))
            Dim approverPage As New CreditsDataSet()
            ' Offset 0 with count 1 gives the first of Bob's two credits, credit 2.
            adapter.FillPageByApprovedByID(approverPage, c.Bob, 0, 1)
            Assert.Equal({c.Credit2}, Ids(approverPage))
            ' Ann approved only credit 1, so her count is 1.
            Assert.Equal(1, adapter.GetRecordCountByApprovedByID(c.Ann))
            Dim page As New CreditsDataSet()
            ' Skipping 2 of the 3 credits leaves only credit 3, even though up to 5 rows were
            ' asked for.
            adapter.FillPage(page, 2, 5)
            Assert.Equal({c.Credit3}, Ids(page))
            Assert.Equal(3, adapter.GetRecordCount())
        End Using
    End Sub

    <Fact>
    Public Sub UpdateInsertsACreditWithItsLines()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim ds As New CreditsDataSet()
            Dim credit As CreditsDataSet.CreditsRow = ds.Credits.AddCreditsRow(New Date(2024, 4, 2), "R4", c.OrderA, False, "", False, c.Ann)
            NewLine(ds, credit.CreditID, 1, c.Bread)
            NewLine(ds, credit.CreditID, 2, c.Bread)
            ' After Update the credit holds the key the database gave it, greater than credit 3's,
            ' and the count below finds both new lines stored under that same key.
            Factory.GetCreditsDataAdapter().Update(ds)

            Assert.True(credit.CreditID > c.Credit3)
            ' No company was set on the new credit; after Update it carries order A's company.
            Assert.Equal(c.Cafe, credit.CompanyID)
            ' db.Execute returns the COUNT(*) scalar as a Long, hence the 2L.
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [CreditsLines] WHERE [CreditID] = @p0", credit.CreditID))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateWritesChangedLinesAndDeletesACreditWithItsLines()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditsDataAdapter = Factory.GetCreditsDataAdapter()
            Dim ds As New CreditsDataSet()
            ' One dataset now carries an edited credit, an edited line, a deleted line and a new
            ' line, and a single Update writes them all.
            adapter.Fill(ds, c.Credit1)
            ds.Credits(0).CreditApproved = True
            ds.CreditsLines.FindByCreditIDCreditLineID(c.Credit1, 1).AcceptedQuantity = 2
            ds.CreditsLines.FindByCreditIDCreditLineID(c.Credit1, 2).Delete()
            NewLine(ds, c.Credit1, 3, c.Bread)
            adapter.Update(ds)
            Assert.Equal(True, db.Execute("SELECT [CreditApproved] FROM [Credits] WHERE [CreditID] = @p0", c.Credit1))
            Assert.Equal(2D, db.Execute("SELECT [AcceptedQuantity] FROM [CreditsLines] WHERE [CreditLineID] = 1"))
            Assert.Equal("1,3", db.Execute("SELECT group_concat([CreditLineID]) FROM (SELECT [CreditLineID] FROM [CreditsLines] ORDER BY 1)"))
            ' A second Update on the same dataset must succeed, so rows saved by the first one
            ' still pass the changed-since-read check.
            ds.CreditsLines.FindByCreditIDCreditLineID(c.Credit1, 1).AcceptedQuantity = 3
            adapter.Update(ds)
            Assert.Equal(3D, db.Execute("SELECT [AcceptedQuantity] FROM [CreditsLines] WHERE [CreditLineID] = 1"))

            ' Deleting the credit removes its lines as well: credit 1 owned every remaining line,
            ' so none are left, while credits 2 and 3 stay.
            ds.Credits(0).Delete()
            adapter.Update(ds)
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [CreditsLines]"))
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [Credits]"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRefusesAMissingOrderApproverOrProductAndADuplicateLine()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditsDataAdapter = Factory.GetCreditsDataAdapter()
            Dim ds As New CreditsDataSet()
            ' Credit 2 has no lines, so the first two failures come only from the credit's own
            ' foreign keys; RejectChanges puts the row back before each next case.
            adapter.Fill(ds, c.Credit2)
            ds.Credits(0).OrderID = 999
            Assert.Throws(Of CreditsDataAdapter.OrdersForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds.RejectChanges()
            ds.Credits(0).ApprovedByID = 999
            Assert.Throws(Of CreditsDataAdapter.EmployeeForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' The credit change travels with a new line naming product 999, so this Update must
            ' fail on the line.
            ds.Credits(0).Comment = "Checked"
            Dim line As CreditsDataSet.CreditsLinesRow = NewLine(ds, c.Credit2, 1, 999)
            Assert.Throws(Of CreditsDataAdapter.ProductForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            line.ProductID = c.Bread
            db.Execute("INSERT INTO [CreditsLines] ([CreditID], [CreditLineID], [RequestedQuantity], [AcceptedQuantity], [AcceptedItemPrice], [Notes], [CreditLineApproved], [ProductID]) VALUES (@p0, 1, 1, 1, 1, '', 0, @p1)", c.Credit2, c.Bread)
            Assert.Throws(Of CreditsDataAdapter.CreditsLinesDuplicateKeyException)(Sub() adapter.Update(ds))
            ' The comment was not written: when the line fails, the credit change in the same
            ' Update is not kept either.
            Assert.Equal("", db.Execute("SELECT [Comment] FROM [Credits] WHERE [CreditID] = @p0", c.Credit2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRefusesACreditOrLineChangedOrLockedSinceItWasRead()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditsDataAdapter = Factory.GetCreditsDataAdapter()
            Dim ds As New CreditsDataSet()
            adapter.Fill(ds, c.Credit1)
            ' The line is changed outside the dataset after the read, while the dataset edits both
            ' the credit and that line; Update refuses on the line.
            db.Execute("UPDATE [CreditsLines] SET [Notes] = 'Torn' WHERE [CreditLineID] = 1")
            ds.Credits(0).Imported = True
            ds.CreditsLines.FindByCreditIDCreditLineID(c.Credit1, 1).CreditLineApproved = True
            Assert.Throws(Of CreditsDataAdapter.CreditsLinesDataChangedException)(Sub() adapter.Update(ds))

            ' Now the credit itself is changed outside as well; with both rows stale, the credit's
            ' exception is the one thrown.
            db.Execute("UPDATE [Credits] SET [CustomerReference] = 'R1b' WHERE [CreditID] = @p0", c.Credit1)
            Assert.Throws(Of CreditsDataAdapter.CreditsDataChangedException)(Sub() adapter.Update(ds))

            ds = New CreditsDataSet()
            adapter.Fill(ds, c.Credit3)
            ' A line appears for credit 3 after it was read, so deleting the credit fails and, as
            ' the count shows, the credit stays.
            db.Execute("INSERT INTO [CreditsLines] ([CreditID], [CreditLineID], [RequestedQuantity], [AcceptedQuantity], [AcceptedItemPrice], [Notes], [CreditLineApproved], [ProductID]) VALUES (@p0, 1, 1, 1, 1, '', 0, @p1)", c.Credit3, c.Bread)
            ds.Credits(0).Delete()
            Assert.Throws(Of CreditsDataAdapter.CreditsLinesDataChangedException)(Sub() adapter.Update(ds))
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [Credits] WHERE [CreditID] = @p0", c.Credit3))

            ds = New CreditsDataSet()
            adapter.Fill(ds, c.Credit2)
            ds.Credits(0).Imported = True
            ' Inside WhileLocked the pending change to credit 2 must fail with
            ' CreditsDataLockedException.
            WhileLocked(db, Sub() Assert.Throws(Of CreditsDataAdapter.CreditsDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub ReaderOpensAllCreditsOrByKeyApproverOrOrder()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Using reader As New CreditsDataReader()
                ' Column yields the values as strings, which is why keys are compared through
                ' CStr; each open returns its rows in key order.
                Assert.Equal({"R1", "R2", "R3"}, Column(reader.Open(), "CustomerReference"))
                ' Credit 1 has no company of its own, yet the reader returns order A's company for
                ' it.
                Assert.Equal({CStr(c.Cafe)}, Column(reader.OpenByCreditID(c.Credit1), "CompanyID"))
                Assert.Equal({"R2", "R3"}, Column(reader.OpenByApprovedByID(c.Bob), "CustomerReference"))
                Assert.Equal({"R1", "R3"}, Column(reader.OpenByOrderID(c.OrderA), "CustomerReference"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CreditReasonFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditReasonDataAdapter = Factory.GetCreditReasonDataAdapter()
            Dim all As New CreditReasonDataSet()
            adapter.Fill(all)
            Assert.Equal(2, all.CreditReason.Count)
            Assert.True(all.CreditReason.FindByCreditReasonID(c.Damaged).CreditReasonActive)
            Dim one As New CreditReasonDataSet()
            adapter.Fill(one, c.Late)
            Assert.Equal("Late", one.CreditReason(0).CreditReasonDescription)
            Dim page As New CreditReasonDataSet()
            adapter.FillPage(page, 1, 1)
            ' Skipping Damaged, the first of the two reasons, leaves Late.
            Assert.Equal(c.Late, page.CreditReason(0).CreditReasonID)
            Assert.Equal(2, adapter.GetRecordCount())
            ' As with credits, FillByCreditReasonID returns False for a missing key while Fill
            ' with a key throws.
            Assert.False(adapter.FillByCreditReasonID(New CreditReasonDataSet(), 999))
            Assert.Throws(Of CreditReasonDataAdapter.CreditReasonNotFoundException)(Sub() adapter.Fill(New CreditReasonDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub CreditReasonUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            ' This test builds only its two reasons and no orders, so deleting one meets nothing
            ' that refers to it.
            Dim late As Integer = Put(db, "CreditReason", "CreditReasonDescription", "Late")
            Dim wrong As Integer = Put(db, "CreditReason", "CreditReasonDescription", "Wrong item")
            Dim adapter As ICreditReasonDataAdapter = Factory.GetCreditReasonDataAdapter()
            Dim ds As New CreditReasonDataSet()
            adapter.Fill(ds)
            ds.CreditReason.FindByCreditReasonID(late).CreditReasonActive = True
            ds.CreditReason.FindByCreditReasonID(wrong).Delete()
            ' The new row gets its key during Update; the assertion reads the description back
            ' with that key.
            Dim row As CreditReasonDataSet.CreditReasonRow = ds.CreditReason.NewCreditReasonRow()
            row.CreditReasonDescription = "Short"
            row.CreditReasonActive = True
            ds.CreditReason.AddCreditReasonRow(row)
            adapter.Update(ds)
            Assert.Equal(True, db.Execute("SELECT [CreditReasonActive] FROM [CreditReason] WHERE [CreditReasonID] = @p0", late))
            Assert.Equal("Short", db.Execute("SELECT [CreditReasonDescription] FROM [CreditReason] WHERE [CreditReasonID] = @p0", row.CreditReasonID))
            ' Late and Wrong item were there, Wrong item was deleted and Short added, leaving 2
            ' rows.
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [CreditReason]"))
        End Using
    End Sub

    <Fact>
    Public Sub CreditReasonUpdateRefusesAChangedOrLockedRowAndADeleteOrdersNeed()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Dim adapter As ICreditReasonDataAdapter = Factory.GetCreditReasonDataAdapter()
            Dim ds As New CreditReasonDataSet()
            adapter.Fill(ds)
            ' Order A refers to Damaged, so the delete is refused; RejectChanges then restores the
            ' row for the next case.
            ds.CreditReason.FindByCreditReasonID(c.Damaged).Delete()
            Assert.Throws(Of CreditReasonDataAdapter.OrdersInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' Late is changed outside after the read, so the following Update of Late fails.
            db.Execute("UPDATE [CreditReason] SET [CreditReasonDescription] = 'Very late' WHERE [CreditReasonID] = @p0", c.Late)
            ds.CreditReason.FindByCreditReasonID(c.Late).CreditReasonActive = True
            Assert.Throws(Of CreditReasonDataAdapter.CreditReasonDataChangedException)(Sub() adapter.Update(ds))

            ds = New CreditReasonDataSet()
            adapter.Fill(ds)
            ' After a fresh fill the first row is Damaged, the one changed while locked.
            ds.CreditReason(0).CreditReasonActive = False
            WhileLocked(db, Sub() Assert.Throws(Of CreditReasonDataAdapter.CreditReasonDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub CreditReasonReaderOpensAllOrOne()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            Using reader As New CreditReasonDataReader()
                Assert.Equal({"Damaged", "Late"}, Column(reader.Open(), "CreditReasonDescription"))
                Assert.Equal({"Late"}, Column(reader.OpenByCreditReasonID(c.Late), "CreditReasonDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FillOfAPlainDataSetMergesTheCreditsAndLines()
        Using db As New FreshDatabase()
            Dim c As New Credits(db)
            ' Given a plain DataSet, Fill still creates tables named Credits and CreditsLines
            ' holding all three credits and both lines.
            Dim credits As New DataSet()
            Factory.GetCreditsDataAdapter().Fill(credits)
            Assert.Equal(3, credits.Tables("Credits").Rows.Count)
            Assert.Equal(2, credits.Tables("CreditsLines").Rows.Count)
        End Using
    End Sub

End Class
