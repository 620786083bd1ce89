Imports Xunit

''' <summary>
''' Deliveries: the Delivery adapter (deliveries with their order lines) and reader, the delivery
''' views and reports, vehicles and freight companies.
''' </summary>
Public Class DeliveriesTests

    ''' <summary>
    ''' Shared by every test in the class; each test still asks it for its own adapter and builds
    ''' its rows inside its own FreshDatabase.
    ''' </summary>
    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Two vans and two drivers; delivery 1 (van A, Ann, 5 March) carries orders 1 and 2, delivery 2
    ''' (van B, Bob, 6 March) order 3, delivery 3 (van A, Bob, 6 March) none. Order 1 is for the
    ''' active company Cafe Uno in Carlton, Victoria, and has two lines.
    ''' </summary>
    Private Class Round
        ''' <summary>
        ''' Each field keeps the key returned when its row was put, so tests refer to rows without
        ''' depending on the generated numbers.
        ''' </summary>
        Public VanA, VanB, Ann, Bob, Cafe, Order1, Order2, Order3, Delivery1, Delivery2, Delivery3 As Integer

        Public Sub New(ByVal db As FreshDatabase)
            ' The plates AAA111 and BBB222 are what the report tests select vans by.
            VanA = Put(db, "Vehicle", "CarPlate", "AAA111", "VehicleModel", "Hiace")
            VanB = Put(db, "Vehicle", "CarPlate", "BBB222", "VehicleModel", "Transit")
            Ann = PutEmployee(db, "Ann", "Archer")
            Bob = PutEmployee(db, "Bob", "Baker")
            Dim state As Integer = Put(db, "State", "StateName", "Victoria")
            Dim suburb As Integer = Put(db, "Suburb", "SuburbName", "Carlton", "SuburbPostcode", "3053")
            ' Cafe Uno's code, postcode and delivery priority of 2 are read back by the
            ' priority-details test; Closed Deli, put next, is marked inactive and is the company
            ' that list leaves out.
            Cafe = Put(db, "Company", "CompanyName", "Cafe Uno", "CompanyCode", "UNO", "SuburbID", suburb, "StateID", state, "CompanyDeliveryPriority", 2)
            Put(db, "Company", "CompanyName", "Closed Deli", "SuburbID", suburb, "StateID", state, "CompanyInactive", 1)
            ' Only order 1 names a company; orders 2 and 3 come from PutOrder, and the details
            ' report returns order 2 with no CompanyName.
            Order1 = Put(db, "Orders", "EmployeeID", Ann, "OrderNo", "N1", "CompanyID", Cafe)
            Dim bread As Integer = Put(db, "Product", "ProductDescription", "Bread", "ProductWeight", 0.5)
            Dim ham As Integer = Put(db, "Product", "ProductDescription", "Ham", "ProductWeight", 2)
            ' Bread line: 3 at 2.5 costs 7.5 and weighs 1.5.
            Put(db, "OrdersDetails", "OrderID", Order1, "ProductID", bread, "OrderItemQuantity", 3, "ItemUnitPrice", 2.5, "OrderItemWeight", 1.5)
            ' The ham line is weight-based: 1.2 at 10 gives the 12 that, added to bread's 7.5,
            ' makes the view's expected total of 19.5.
            Put(db, "OrdersDetails", "OrderID", Order1, "ProductID", ham, "OrderItemWeightBased", 1, "OrderItemQuantity", 1, "ItemUnitPrice", 10, "OrderItemWeight", 1.2)
            Order2 = PutOrder(db, Ann, "N2")
            Order3 = PutOrder(db, Bob, "N3")
            ' Dates are stored as text at midnight; delivery 3 shares van A with delivery 1 and
            ' the 6 March date with delivery 2.
            Delivery1 = Put(db, "Delivery", "VehicleID", VanA, "EmployeeID", Ann, "DeliveryDate", "2024-03-05 00:00:00")
            Delivery2 = Put(db, "Delivery", "VehicleID", VanB, "EmployeeID", Bob, "DeliveryDate", "2024-03-06 00:00:00")
            Delivery3 = Put(db, "Delivery", "VehicleID", VanA, "EmployeeID", Bob, "DeliveryDate", "2024-03-06 00:00:00")
            ' Order 2 is put first with priority 1 and order 1 second with priority 2; the report
            ' ordering test depends on these two priorities.
            Put(db, "DeliveryDetails", "DeliveryID", Delivery1, "OrderID", Order2, "DeliveryPriority", 1, "DeliveryInstructions", "Front")
            Put(db, "DeliveryDetails", "DeliveryID", Delivery1, "OrderID", Order1, "DeliveryPriority", 2, "DeliveryInstructions", "Back door")
            Put(db, "DeliveryDetails", "DeliveryID", Delivery2, "OrderID", Order3, "DeliveryPriority", 1, "DeliveryInstructions", "Dock")
        End Sub
    End Class

    ''' <summary>
    ''' Keeps the keys in the order the rows sit in the Delivery table, so array assertions check
    ''' order as well as membership.
    ''' </summary>
    Private Shared Function Ids(ByVal deliveries As DeliveryDataSet) As Integer()
        Dim result As New List(Of Integer)
        For Each row As DeliveryDataSet.DeliveryRow In deliveries.Delivery
            result.Add(row.DeliveryID)
        Next
        Return result.ToArray()
    End Function

    <Fact>
    Public Sub FillLoadsEveryDeliveryWithItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim ds As New DeliveryDataSet()
            Factory.GetDeliveryDataAdapter().Fill(ds)
            ' Fill without a key loads all three deliveries in key order, delivery 3 included
            ' although it has no lines.
            Assert.Equal({r.Delivery1, r.Delivery2, r.Delivery3}, Ids(ds))
            ' The relation from a delivery to its details finds the two lines of delivery 1.
            Dim lines As DeliveryDataSet.DeliveryDetailsRow() = ds.Delivery.FindByDeliveryID(r.Delivery1).GetDeliveryDetailsRows()
            Assert.Equal(2, lines.Length)
            ' Detail rows are keyed by delivery and order together.
            Assert.Equal("Back door", ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order1).DeliveryInstructions)
            Assert.Equal(3, ds.DeliveryDetails.Count)
            Assert.Equal(New Date(2024, 3, 6), ds.Delivery.FindByDeliveryID(r.Delivery2).DeliveryDate)
        End Using
    End Sub

    <Fact>
    Public Sub FillByKeyLoadsOneDeliveryAndReportsAMissingOne()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            ' Filling by key loads only delivery 1, with its two lines.
            Assert.Equal({r.Delivery1}, Ids(ds))
            Assert.Equal(2, ds.DeliveryDetails.Count)
            ' A missing key is reported two ways: FillByDeliveryID returns False, while Fill with
            ' a key throws DeliveryNotFoundException.
            Assert.False(adapter.FillByDeliveryID(New DeliveryDataSet(), 999))
            Assert.Throws(Of DeliveryDataAdapter.DeliveryNotFoundException)(Sub() adapter.Fill(New DeliveryDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub FillByVehicleAndByEmployeeKeepTheirRows()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim byVan As New DeliveryDataSet()
            adapter.FillByVehicleID(byVan, r.VanA)
            ' Van A drove deliveries 1 and 3; only delivery 1 has lines, so two details load.
            Assert.Equal({r.Delivery1, r.Delivery3}, Ids(byVan))
            Assert.Equal(2, byVan.DeliveryDetails.Count)
            Dim byDriver As New DeliveryDataSet()
            adapter.FillByEmployeeID(byDriver, r.Bob)
            Assert.Equal({r.Delivery2, r.Delivery3}, Ids(byDriver))
        End Using
    End Sub

    <Fact>
    Public Sub PagesAndCountsFollowTheKeyOrder()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim page As New DeliveryDataSet()
            ' Paging takes a row offset then a row count: skipping delivery 1 and taking one gives
            ' delivery 2.
            adapter.FillPage(page, 1, 1)
            Assert.Equal({r.Delivery2}, Ids(page))
            Assert.Equal(3, adapter.GetRecordCount())
            Dim vanPage As New DeliveryDataSet()
            ' Van A has deliveries 1 and 3; skipping one leaves delivery 3 though up to 5 were
            ' asked for.
            adapter.FillPageByVehicleID(vanPage, r.VanA, 1, 5)
            Assert.Equal({r.Delivery3}, Ids(vanPage))
            Assert.Equal(2, adapter.GetRecordCountByVehicleID(r.VanA))
            Dim driverPage As New DeliveryDataSet()
            ' Offset 0 with count 1 gives the first of Bob's deliveries, delivery 2.
            adapter.FillPageByEmployeeID(driverPage, r.Bob, 0, 1)
            Assert.Equal({r.Delivery2}, Ids(driverPage))
            ' Ann drove only delivery 1, so her count is 1.
            Assert.Equal(1, adapter.GetRecordCountByEmployeeID(r.Ann))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateInsertsADeliveryWithItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim ds As New DeliveryDataSet()
            ' The new delivery gets a key in the dataset before anything is saved, and each line
            ' copies that key.
            Dim delivery As DeliveryDataSet.DeliveryRow = ds.Delivery.NewDeliveryRow()
            delivery.VehicleID = r.VanB
            delivery.EmployeeID = r.Ann
            delivery.DeliveryDate = New Date(2024, 3, 7, 15, 30, 0)
            delivery.DeliveryInactive = False
            ds.Delivery.AddDeliveryRow(delivery)
            For Each order As Integer In {r.Order1, r.Order3}
                Dim line As DeliveryDataSet.DeliveryDetailsRow = ds.DeliveryDetails.NewDeliveryDetailsRow()
                line.DeliveryID = delivery.DeliveryID
                line.OrderID = order
                ' The priority just reuses the order key as a distinct number for each line.
                line.DeliveryPriority = CShort(order)
                line.DeliveryInstructions = "Line " & order
                ds.DeliveryDetails.AddDeliveryDetailsRow(line)
            Next
            ' After Update the delivery holds the key the database gave it, greater than delivery
            ' 3's, and the count below finds both lines stored under it.
            Factory.GetDeliveryDataAdapter().Update(ds)

            Assert.True(delivery.DeliveryID > r.Delivery3)
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [DeliveryDetails] WHERE [DeliveryID] = @p0", delivery.DeliveryID))
            ' A time of 15:30 was set, but the stored value reads back as midnight on 7 March, so
            ' only the date is kept.
            Assert.Equal(New Date(2024, 3, 7), db.Execute("SELECT [DeliveryDate] FROM [Delivery] WHERE [DeliveryID] = @p0", delivery.DeliveryID))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateWritesChangedAndDeletedLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            ' One dataset carries a changed delivery, an edited line and a deleted line, all
            ' written by a single Update.
            ds.Delivery(0).VehicleID = r.VanB
            ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order1).DeliveryPriority = 7
            ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order2).Delete()
            adapter.Update(ds)

            ' db.Execute returns integer scalars as Long, so the van key is widened with CLng to
            ' compare.
            Assert.Equal(CLng(r.VanB), db.Execute("SELECT [VehicleID] FROM [Delivery] WHERE [DeliveryID] = @p0", r.Delivery1))
            Assert.Equal(7L, db.Execute("SELECT [DeliveryPriority] FROM [DeliveryDetails] WHERE [OrderID] = @p0", r.Order1))
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [DeliveryDetails] WHERE [OrderID] = @p0", r.Order2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateDeletesADeliveryWithItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            ' Deleting delivery 1 removes its two lines as well: deliveries 2 and 3 remain, with
            ' only delivery 2's line.
            ds.Delivery(0).Delete()
            adapter.Update(ds)

            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [Delivery]"))
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [DeliveryDetails]"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRefusesAMissingVehicleOrOrderAndADuplicateLine()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery2)
            ds.Delivery(0).VehicleID = 999
            ' Van 999 does not exist, so Update throws VehicleForeignKeyNotFoundException.
            Assert.Throws(Of DeliveryDataAdapter.VehicleForeignKeyNotFoundException)(Sub() adapter.Update(ds))

            ' A fresh dataset is filled instead of calling RejectChanges, which drops the failed
            ' vehicle change.
            ds = New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery2)
            ds.Delivery(0).DeliveryInactive = True
            ' The new line names order 999, which does not exist, so the next Update fails on the
            ' order.
            Dim line As DeliveryDataSet.DeliveryDetailsRow = ds.DeliveryDetails.NewDeliveryDetailsRow()
            line.DeliveryID = r.Delivery2
            line.OrderID = 999
            line.DeliveryPriority = 2
            line.DeliveryInstructions = ""
            ds.DeliveryDetails.AddDeliveryDetailsRow(line)
            Assert.Throws(Of DeliveryDataAdapter.OrdersForeignKeyNotFoundException)(Sub() adapter.Update(ds))

            ' A line for order 1 on delivery 2 is inserted directly, so pointing the dataset's new
            ' line at order 1 makes it collide.
            db.Execute("INSERT INTO [DeliveryDetails] ([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions]) VALUES (@p0, @p1, 3, '')", r.Delivery2, r.Order1)
            line.OrderID = r.Order1
            Assert.Throws(Of DeliveryDataAdapter.DeliveryDetailsDuplicateKeyException)(Sub() adapter.Update(ds))
            ' Delivery 2 still has van B in the database after the failed Update.
            Assert.Equal(CLng(r.VanB), db.Execute("SELECT [VehicleID] FROM [Delivery] WHERE [DeliveryID] = @p0", r.Delivery2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateRefusesARowChangedOrLockedSinceItWasRead()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryDataAdapter = Factory.GetDeliveryDataAdapter()
            Dim ds As New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery1)
            ' The line for order 1 is changed outside after the read, while the dataset edits both
            ' the delivery and that line; Update refuses on the line.
            db.Execute("UPDATE [DeliveryDetails] SET [DeliveryInstructions] = 'Side' WHERE [OrderID] = @p0", r.Order1)
            ds.Delivery(0).DeliveryInactive = True
            ds.DeliveryDetails.FindByDeliveryIDOrderID(r.Delivery1, r.Order1).DeliveryPriority = 5
            Assert.Throws(Of DeliveryDataAdapter.DeliveryDetailsDataChangedException)(Sub() adapter.Update(ds))

            ' Now the delivery itself is changed outside too; with both rows stale, the delivery's
            ' exception is the one thrown.
            db.Execute("UPDATE [Delivery] SET [EmployeeID] = @p0 WHERE [DeliveryID] = @p1", r.Bob, r.Delivery1)
            Assert.Throws(Of DeliveryDataAdapter.DeliveryDataChangedException)(Sub() adapter.Update(ds))

            ds = New DeliveryDataSet()
            adapter.Fill(ds, r.Delivery2)
            ds.Delivery(0).DeliveryInactive = True
            ' Inside WhileLocked the pending change to delivery 2 must fail with
            ' DeliveryDataLockedException.
            WhileLocked(db, Sub() Assert.Throws(Of DeliveryDataAdapter.DeliveryDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub ReaderOpensAllDeliveriesOrByKeyVehicleOrEmployee()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New DeliveryDataReader()
                ' Column yields the values as strings, which is why keys are compared through
                ' CStr; each open returns its rows in key order.
                Assert.Equal({CStr(r.Delivery1), CStr(r.Delivery2), CStr(r.Delivery3)}, Column(reader.Open(), "DeliveryID"))
                Assert.Equal({CStr(r.VanB)}, Column(reader.OpenByDeliveryID(r.Delivery2), "VehicleID"))
                Assert.Equal({CStr(r.Delivery1), CStr(r.Delivery3)}, Column(reader.OpenByVehicleID(r.VanA), "DeliveryID"))
                Assert.Equal({CStr(r.Delivery2), CStr(r.Delivery3)}, Column(reader.OpenByEmployeeID(r.Bob), "DeliveryID"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryViewLoadsTheDeliveredLinesWithTheirTotals()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            ' A pickup order is added to delivery 3, Bob's otherwise empty round.
            Dim pickup As Integer = Put(db, "Orders", "EmployeeID", r.Bob, "OrderNo", "P1", "OrderPickup", 1)
            Put(db, "DeliveryDetails", "DeliveryID", r.Delivery3, "OrderID", pickup, "DeliveryPriority", 1)
            Dim adapter As IDeliveryViewDataAdapter = Factory.GetDeliveryViewDataAdapter()
            Dim ds As New DeliveryViewDataSet()
            adapter.Fill(ds)
            ' Still 3 lines: the pickup line is left out, leaving the three lines from Round.
            Assert.Equal(3, ds.DeliveryDetails.Count)
            Dim first As DeliveryViewDataSet.DeliveryDetailsRow = ds.DeliveryDetails.Select("OrderID = " & r.Order1)(0)
            ' 19.5 is 3 × 2.5 for bread plus 1.2 × 10 for the weight-based ham; the weight 2.7 is
            ' 1.5 + 1.2. Company, suburb and plate come joined into the same row.
            Assert.Equal(19.5D, first.OrderTotalCost)
            Assert.Equal(2.7D, first.OrderTotalWeight)
            Assert.Equal("Cafe Uno", first.CompanyName)
            Assert.Equal("Carlton", first.SuburbName)
            Assert.Equal("AAA111", first.CarPlate)

            Dim filtered As New DeliveryViewDataSet()
            ' Filter is SQL condition text over the view's table aliases; it stays set on this
            ' adapter for the Fill that follows.
            adapter.Filter = "T6.[EmployeeID] = " & r.Bob
            adapter.Fill(filtered)
            ' Bob's only delivered line is order 3 on delivery 2; his pickup line on delivery 3
            ' stays out, so one row is left.
            Assert.Equal(1, filtered.DeliveryDetails.Count)
            Assert.Equal(r.Order3, filtered.DeliveryDetails(0).OrderID)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryViewPagesAndCountsTheDeliveredLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryViewDataAdapter = Factory.GetDeliveryViewDataAdapter()
            Dim page As New DeliveryViewDataSet()
            ' Skipping one of the three delivered lines leaves 2.
            adapter.FillPage(page, 1, 5)
            Assert.Equal(2, page.DeliveryDetails.Count)
            Assert.Equal(3, adapter.GetRecordCount())
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryViewReaderOpensTheDeliveredLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New DeliveryViewDataReader()
                Dim orders As String() = Column(reader.Open(), "OrderID")
                ' Sorted because the test does not depend on the order in which the reader returns
                ' rows.
                Array.Sort(orders)
                Assert.Equal({CStr(r.Order1), CStr(r.Order2), CStr(r.Order3)}, orders)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryReportLoadsADriversVanOnADay()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryRptViewDataAdapter = Factory.GetDeliveryRptViewDataAdapter()
            Dim ds As New DeliveryRptViewDataSet()
            ' Names are matched as fragments: "nn" finds Ann and an empty last name matches any;
            ' van AAA111 on 5 March is delivery 1, with two lines.
            adapter.Fill(ds, "nn", "", "AAA111", New Date(2024, 3, 5))
            Assert.Equal(2, ds.DeliveryDetails.Count)
            Assert.Equal("Archer", ds.DeliveryDetails(0).EmployeeLastName)
            Dim none As New DeliveryRptViewDataSet()
            ' Bob drove van A only on 6 March, and that delivery has no lines, so nothing matches.
            adapter.Fill(none, "Bob", "", "AAA111", New Date(2024, 3, 5))
            Assert.Equal(0, none.DeliveryDetails.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryReportPagesAndCountsItsLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveryRptViewDataAdapter = Factory.GetDeliveryRptViewDataAdapter()
            Dim page As New DeliveryRptViewDataSet()
            ' Ann's round on van A has two lines; offset 1 leaves one.
            adapter.FillPage(page, "Ann", "Arch", "AAA111", New Date(2024, 3, 5), 1, 5)
            Assert.Equal(1, page.DeliveryDetails.Count)
            Assert.Equal(2, adapter.GetRecordCount("Ann", "Arch", "AAA111", New Date(2024, 3, 5)))
            ' Ann did not drive van B on 5 March, so the count is 0.
            Assert.Equal(0, adapter.GetRecordCount("Ann", "", "BBB222", New Date(2024, 3, 5)))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryReportReaderOpensTheLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New DeliveryRptViewDataReader()
                ' An empty first name and the fragment "Bak" pick Bob's round on van B on 6 March,
                ' which carries only order 3.
                Assert.Equal({CStr(r.Order3)}, Column(reader.Open("", "Bak", "BBB222", New Date(2024, 3, 6)), "OrderID"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryReportPagesInTheOrderItIsGiven()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As New DeliveryRptViewDataAdapter()
            ' Clearing the default ordering and adding DeliveryPriority with False sorts the
            ' highest priority first: order 1 (2) then order 2 (1), so offset 1 yields order 2.
            adapter.Order.Clear()
            adapter.Order.Add(New DeliveryRptViewDataAdapter.OrderAttribute(DeliveryRptViewDataAdapter.Attribute.DeliveryPriority, False))
            Dim page As New DeliveryRptViewDataSet()
            adapter.FillPage(page, "Ann", "", "AAA111", New Date(2024, 3, 5), 1, 1)
            Assert.Equal(r.Order2, page.DeliveryDetails(0).OrderID)
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryViewsCountTheRowsTheirFilterLetsThrough()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            ' A second company joins the priority list, so the priority count of 1 below comes
            ' from the filter alone.
            Put(db, "Company", "CompanyName", "Bakery Due", "SuburbID", 1, "StateID", 1)
            Dim view As IDeliveryViewDataAdapter = Factory.GetDeliveryViewDataAdapter()
            view.Filter = "T6.[EmployeeID] = " & r.Bob
            ' Only Bob's delivered line, order 3, passes the filter.
            Assert.Equal(1, view.GetRecordCount())
            Dim report As IDeliveryRptViewDataAdapter = Factory.GetDeliveryRptViewDataAdapter()
            report.Filter = "T1.[OrderID] = " & r.Order1
            ' With the filter, only order 1's line of Ann's van A round counts; FillPage at offset
            ' 1 then skips that single row, leaving 0.
            Assert.Equal(1, report.GetRecordCount("Ann", "", "AAA111", New Date(2024, 3, 5)))
            Dim page As New DeliveryRptViewDataSet()
            report.FillPage(page, "Ann", "", "AAA111", New Date(2024, 3, 5), 1, 5)
            Assert.Equal(0, page.DeliveryDetails.Count)
            Dim details As New DeliveryDetailsRptViewDataAdapter()
            details.Filter = "T1.[OrderID] = " & r.Order1
            ' The details report applies its filter the same way: of van A's two lines on 5 March,
            ' only order 1's counts.
            Assert.Equal(1, details.GetRecordCount("AAA111", New Date(2024, 3, 5)))
            Dim priority As IDeliveryPriorityDetailsDataAdapter = Factory.GetDeliveryPriorityDetailsDataAdapter()
            priority.Filter = "T1.[CompanyID] = " & r.Cafe
            ' Of the two active companies, only Cafe Uno passes the filter.
            Assert.Equal(1, priority.GetRecordCount())
            Dim range As IDeliveriesDataDataAdapter = Factory.GetDeliveriesDataDataAdapter()
            range.Filter = "T1.[VehicleID] = " & r.VanA
            ' Van A's deliveries on 5 and 6 March both count, so the range includes its end date.
            Assert.Equal(2, range.GetRecordCount(New Date(2024, 3, 1), New Date(2024, 3, 6)))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryDetailsReportLoadsAVanOnADay()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As New DeliveryDetailsRptViewDataAdapter()
            Dim ds As New DeliveryDetailsRptViewDataSet()
            ' Van A on 5 March is delivery 1, with two lines.
            adapter.Fill(ds, "AAA111", New Date(2024, 3, 5))
            Assert.Equal(2, ds.DeliveryDetails.Count)
            Dim line As DeliveryDetailsRptViewDataSet.DeliveryDetailsRow = ds.DeliveryDetails.Select("OrderID = " & r.Order1)(0)
            Assert.Equal("Cafe Uno", line.CompanyName)
            Assert.Equal("Victoria", line.StateName)
            ' Order 2 has no company, yet its line is still returned, with a null CompanyName.
            Assert.True(ds.DeliveryDetails.Select("OrderID = " & r.Order2)(0).IsNull("CompanyName"))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryDetailsReportPagesAndCountsAVansLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As New DeliveryDetailsRptViewDataAdapter()
            Dim page As New DeliveryDetailsRptViewDataSet()
            ' Of van A's two lines on 5 March, a count of 1 returns one.
            adapter.FillPage(page, "AAA111", New Date(2024, 3, 5), 1, 1)
            Assert.Equal(1, page.DeliveryDetails.Count)
            Assert.Equal(2, adapter.GetRecordCount("AAA111", New Date(2024, 3, 5)))
            ' Van A on 6 March is delivery 3, which has no lines, so 0.
            Assert.Equal(0, adapter.GetRecordCount("AAA111", New Date(2024, 3, 6)))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryDetailsReportReaderOpensAVansLines()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New DeliveryDetailsRptViewDataReader()
                ' Van B on 6 March carries only order 3.
                Assert.Equal({CStr(r.Order3)}, Column(reader.Open("BBB222", New Date(2024, 3, 6)), "OrderID"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryPriorityDetailsLoadsTheActiveCompanies()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            ' Bakery Due is a second active company; Closed Deli is inactive and left out, so 2
            ' companies load.
            Dim second As Integer = Put(db, "Company", "CompanyName", "Bakery Due", "SuburbID", 1, "StateID", 1)
            Dim adapter As IDeliveryPriorityDetailsDataAdapter = Factory.GetDeliveryPriorityDetailsDataAdapter()
            Dim ds As New DeliveryPriorityDetailsDataSet()
            adapter.Fill(ds)
            Assert.Equal(2, ds.Company.Count)
            Dim cafe As DeliveryPriorityDetailsDataSet.CompanyRow = ds.Company.Select("CompanyID = " & r.Cafe)(0)
            Assert.Equal("UNO", cafe.CompanyCode)
            ' Code, priority and postcode come from the Cafe Uno and Carlton rows put by Round.
            Assert.Equal(2, cafe.CompanyDeliveryPriority)
            Assert.Equal("3053", cafe.SuburbPostcode)
            Dim page As New DeliveryPriorityDetailsDataSet()
            ' Skipping one of the two companies leaves one.
            adapter.FillPage(page, 1, 1)
            Assert.Equal(1, page.Company.Count)
            Assert.Equal(2, adapter.GetRecordCount())
        End Using
    End Sub

    <Fact>
    Public Sub DeliveryPriorityDetailsReaderOpensTheActiveCompanies()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New DeliveryPriorityDetailsDataReader()
                ' Without Bakery Due here, Cafe Uno is the only active company.
                Assert.Equal({"Cafe Uno"}, Column(reader.Open(), "CompanyName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeliveriesDataLoadsTheDeliveriesOfADateRange()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveriesDataDataAdapter = Factory.GetDeliveriesDataDataAdapter()
            Dim ds As New DeliveriesDataDataSet()
            ' 6 to 31 March covers deliveries 2 and 3; the keys are sorted because the row order
            ' is not under test.
            adapter.Fill(ds, New Date(2024, 3, 6), New Date(2024, 3, 31))
            Dim found As New List(Of Integer)
            For Each row As DeliveriesDataDataSet.DeliveryRow In ds.Delivery
                found.Add(row.DeliveryID)
            Next
            found.Sort()
            Assert.Equal({r.Delivery2, r.Delivery3}, found.ToArray())
            ' The vehicle's plate comes joined onto each delivery row.
            Assert.Equal("BBB222", ds.Delivery.Select("DeliveryID = " & r.Delivery2)(0)("CarPlate"))
            ' Exactly one order line has weight 1.2, the ham line, and it carries its product's
            ' weight of 2.
            Assert.Equal(2D, Assert.Single(ds.OrdersDetails.Select("OrderItemWeight = 1.2"))("ProductWeight"))
        End Using
    End Sub

    <Fact>
    Public Sub DeliveriesDataPagesAndCountsADateRange()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IDeliveriesDataDataAdapter = Factory.GetDeliveriesDataDataAdapter()
            Dim page As New DeliveriesDataDataSet()
            ' 1 to 6 March covers all three deliveries; offset 1 with count 1 returns one.
            adapter.FillPage(page, New Date(2024, 3, 1), New Date(2024, 3, 6), 1, 1)
            Assert.Equal(1, page.Delivery.Count)
            Assert.Equal(3, adapter.GetRecordCount(New Date(2024, 3, 1), New Date(2024, 3, 6)))
            ' A range of the single day 5 March finds only delivery 1, so both ends include their
            ' day.
            Assert.Equal(1, adapter.GetRecordCount(New Date(2024, 3, 5), New Date(2024, 3, 5)))
        End Using
    End Sub

    <Fact>
    Public Sub VehicleFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IVehicleDataAdapter = Factory.GetVehicleDataAdapter()
            Dim all As New VehicleDataSet()
            adapter.Fill(all)
            ' Vehicles load in key order.
            Assert.Equal({"AAA111", "BBB222"}, {all.Vehicle(0).CarPlate, all.Vehicle(1).CarPlate})
            Dim one As New VehicleDataSet()
            adapter.Fill(one, r.VanB)
            Assert.Equal("Transit", one.Vehicle(0).VehicleModel)
            Dim page As New VehicleDataSet()
            adapter.FillPage(page, 1, 1)
            ' Skipping van A leaves van B.
            Assert.Equal(r.VanB, page.Vehicle(0).VehicleID)
            Assert.Equal(2, adapter.GetRecordCount())
            ' A missing key is reported two ways: FillByVehicleID returns False, while Fill with a
            ' key throws VehicleNotFoundException.
            Assert.False(adapter.FillByVehicleID(New VehicleDataSet(), 999))
            Assert.Throws(Of VehicleDataAdapter.VehicleNotFoundException)(Sub() adapter.Fill(New VehicleDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub VehicleUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            ' This test puts only this vehicle, so after Fill it is row 0.
            Dim spare As Integer = Put(db, "Vehicle", "CarPlate", "OLD000")
            Dim adapter As IVehicleDataAdapter = Factory.GetVehicleDataAdapter()
            Dim ds As New VehicleDataSet()
            adapter.Fill(ds)
            ds.Vehicle(0).VehicleCapacity = 900
            ds.Vehicle.AddVehicleRow("NEW123", "Sprinter", "", 1200, False)
            adapter.Update(ds)
            Assert.Equal(900L, db.Execute("SELECT [VehicleCapacity] FROM [Vehicle] WHERE [VehicleID] = @p0", spare))
            ' After Update the added row holds the key the database gave it, which the query below
            ' reads back by.
            Dim added As Integer = ds.Vehicle(1).VehicleID
            Assert.Equal("Sprinter", db.Execute("SELECT [VehicleModel] FROM [Vehicle] WHERE [VehicleID] = @p0", added))

            ' Deleting the old vehicle leaves only the one just added.
            ds.Vehicle.FindByVehicleID(spare).Delete()
            adapter.Update(ds)
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [Vehicle]"))
        End Using
    End Sub

    <Fact>
    Public Sub VehicleUpdateRefusesAChangedOrLockedRowAndADeleteDeliveriesNeed()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim adapter As IVehicleDataAdapter = Factory.GetVehicleDataAdapter()
            Dim ds As New VehicleDataSet()
            adapter.Fill(ds)
            ' Van A carries deliveries 1 and 3, so the delete is refused; RejectChanges then
            ' restores the row for the next case.
            ds.Vehicle.FindByVehicleID(r.VanA).Delete()
            Assert.Throws(Of VehicleDataAdapter.DeliveryInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' Van B is changed outside after the read, so the next Update of van B fails.
            db.Execute("UPDATE [Vehicle] SET [VehicleNote] = 'Serviced' WHERE [VehicleID] = @p0", r.VanB)
            ds.Vehicle.FindByVehicleID(r.VanB).VehicleInactive = True
            Assert.Throws(Of VehicleDataAdapter.VehicleDataChangedException)(Sub() adapter.Update(ds))

            ds = New VehicleDataSet()
            adapter.Fill(ds)
            ' After a fresh fill, row 0 is van A.
            ds.Vehicle(0).VehicleInactive = True
            WhileLocked(db, Sub() Assert.Throws(Of VehicleDataAdapter.VehicleDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub VehicleReaderOpensAllOrOne()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Using reader As New VehicleDataReader()
                Assert.Equal({"AAA111", "BBB222"}, Column(reader.Open(), "CarPlate"))
                Assert.Equal({"BBB222"}, Column(reader.OpenByVehicleID(r.VanB), "CarPlate"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FreightCompanyFillLoadsAllOneOrAPage()
        Using db As New FreshDatabase()
            ' Fast Freight is marked active and Slow Boat is not.
            Dim fast As Integer = Put(db, "FreightCompany", "FreightCompanyDescription", "Fast Freight", "FreightCompanyActive", 1)
            Dim slow As Integer = Put(db, "FreightCompany", "FreightCompanyDescription", "Slow Boat")
            Dim adapter As IFreightCompanyDataAdapter = Factory.GetFreightCompanyDataAdapter()
            Dim all As New FreightCompanyDataSet()
            adapter.Fill(all)
            Assert.Equal(2, all.FreightCompany.Count)
            Assert.True(all.FreightCompany.FindByFreightCompanyID(fast).FreightCompanyActive)
            Dim one As New FreightCompanyDataSet()
            adapter.Fill(one, slow)
            Assert.Equal("Slow Boat", one.FreightCompany(0).FreightCompanyDescription)
            Dim page As New FreightCompanyDataSet()
            adapter.FillPage(page, 1, 1)
            ' Skipping Fast Freight leaves Slow Boat.
            Assert.Equal(slow, page.FreightCompany(0).FreightCompanyID)
            Assert.Equal(2, adapter.GetRecordCount())
            Assert.False(adapter.FillByFreightCompanyID(New FreightCompanyDataSet(), 999))
            ' As with vehicles, FillByFreightCompanyID returns False for a missing key while Fill
            ' with a key throws.
            Assert.Throws(Of FreightCompanyDataAdapter.FreightCompanyNotFoundException)(Sub() adapter.Fill(New FreightCompanyDataSet(), 999))
        End Using
    End Sub

    <Fact>
    Public Sub FreightCompanyUpdateInsertsUpdatesAndDeletes()
        Using db As New FreshDatabase()
            Dim old As Integer = Put(db, "FreightCompany", "FreightCompanyDescription", "Old Carrier")
            Dim adapter As IFreightCompanyDataAdapter = Factory.GetFreightCompanyDataAdapter()
            Dim ds As New FreightCompanyDataSet()
            adapter.Fill(ds)
            ' This test puts only this freight company, so after Fill it is row 0.
            ds.FreightCompany(0).FreightCompanyActive = True
            ds.FreightCompany.AddFreightCompanyRow("New Carrier", True)
            adapter.Update(ds)
            Assert.Equal(True, db.Execute("SELECT [FreightCompanyActive] FROM [FreightCompany] WHERE [FreightCompanyID] = @p0", old))
            Assert.Equal("New Carrier", db.Execute("SELECT [FreightCompanyDescription] FROM [FreightCompany] WHERE [FreightCompanyID] = @p0", ds.FreightCompany(1).FreightCompanyID))

            ds.FreightCompany.FindByFreightCompanyID(old).Delete()
            adapter.Update(ds)
            ' Deleting the old freight company leaves only the one just added.
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [FreightCompany]"))
        End Using
    End Sub

    <Fact>
    Public Sub FreightCompanyUpdateRefusesAChangedOrLockedRowAndADeleteOrdersNeed()
        Using db As New FreshDatabase()
            Dim used As Integer = Put(db, "FreightCompany", "FreightCompanyDescription", "Used")
            ' An order naming this freight company is what makes its delete fail below.
            Put(db, "Orders", "EmployeeID", PutEmployee(db, "Ann", "Archer"), "FreightCompanyID", used)
            Dim adapter As IFreightCompanyDataAdapter = Factory.GetFreightCompanyDataAdapter()
            Dim ds As New FreightCompanyDataSet()
            adapter.Fill(ds)
            ds.FreightCompany(0).Delete()
            Assert.Throws(Of FreightCompanyDataAdapter.OrdersInvalidDeleteException)(Sub() adapter.Update(ds))
            ds.RejectChanges()

            ' The UPDATE has no WHERE, so it renames every freight company; here that is just the
            ' one read above.
            db.Execute("UPDATE [FreightCompany] SET [FreightCompanyDescription] = 'Renamed'")
            ds.FreightCompany(0).FreightCompanyActive = True
            Assert.Throws(Of FreightCompanyDataAdapter.FreightCompanyDataChangedException)(Sub() adapter.Update(ds))

            ds = New FreightCompanyDataSet()
            adapter.Fill(ds)
            ds.FreightCompany(0).FreightCompanyActive = True
            ' Inside WhileLocked the pending change must fail with
            ' FreightCompanyDataLockedException.
            WhileLocked(db, Sub() Assert.Throws(Of FreightCompanyDataAdapter.FreightCompanyDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub FillOfAPlainDataSetMergesTheRows()
        Using db As New FreshDatabase()
            Dim r As New Round(db)
            Dim vehicles As New DataSet()
            ' Given a plain DataSet, Fill still creates a table named Vehicle holding both vans.
            Factory.GetVehicleDataAdapter().Fill(vehicles)
            Assert.Equal(2, vehicles.Tables("Vehicle").Rows.Count)

            Dim adapter As IDeliveriesDataDataAdapter = Factory.GetDeliveriesDataDataAdapter()
            ' For a plain DataSet the date range comes from the adapter's fill parameters; setting
            ' both to 6 March makes Fill load deliveries 2 and 3.
            Dim range As IDataParameter() = CType(adapter, IDataAdapter).GetFillParameters()
            range(0).Value = New Date(2024, 3, 6)
            range(1).Value = New Date(2024, 3, 6)
            Dim deliveries As New DataSet()
            adapter.Fill(deliveries)
            Assert.Equal(2, deliveries.Tables("Delivery").Rows.Count)
            Dim page As New DataSet()
            ' FillPage uses the same range: of the two 6 March deliveries, offset 1 with count 1
            ' returns one.
            adapter.FillPage(page, 1, 1)
            Assert.Equal(1, page.Tables("Delivery").Rows.Count)
        End Using
    End Sub

End Class
