Imports Xunit

''' <summary>
''' Orders: the Orders adapter (orders with their lines) and reader: loads by key, by page and by
''' each parent, saves of orders and lines, and the refusals the adapter checks.
''' </summary>
Public Class OrdersTests

    ''' <summary>
    ''' One factory is shared by every test, while each test builds its own FreshDatabase, so no
    ''' rows carry over from one test to the next.
    ''' </summary>
    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Orders N1 and N3 of Ann for Cafe Uno (sales rep Bob, location Fridge, reason Damaged, freight
    ''' Fast), N2 of Bob for Deli Duo. N1 has bread (3 at 2.50) and ham (weighed 1.2 at 10.00), N2
    ''' bread (4 asked, 2 given), N3 ham (none at all). Checked out on 5, 6 and 7 March 2024.
    ''' </summary>
    Friend Class Shop
        ''' <summary>
        ''' Keys returned by the inserts below; the tests use them to find rows and to pass as
        ''' parent keys to the adapter and reader.
        ''' </summary>
        Public Ann, Bob, Cafe, Deli, Fridge, Damaged, Fast, Bread, Ham, Order1, Order2, Order3 As Integer

        ''' <summary>
        ''' Inserts parents before the rows that refer to them: employees, then place, companies and
        ''' lookups, then products, then orders, then lines.
        ''' </summary>
        Public Sub New(ByVal db As FreshDatabase)
            Ann = PutEmployee(db, "Ann", "Archer")
            Bob = PutEmployee(db, "Bob", "Baker")
            ' Each Put call passes the table name and then column and value pairs; the Integer it
            ' returns is taken as the new row's key.
            Dim state As Integer = Put(db, "State", "StateName", "Victoria")
            Dim suburb As Integer = Put(db, "Suburb", "SuburbName", "Carlton", "SuburbPostcode", "3053")
            Cafe = Put(db, "Company", "CompanyName", "Cafe Uno", "CompanyCode", "UNO", "SuburbID", suburb, "StateID", state, "CompanyTruckRunNo", 3, "CompanyTel", "555 1000")
            Deli = Put(db, "Company", "CompanyName", "Deli Duo", "CompanyCode", "DUO", "SuburbID", suburb, "StateID", state, "CompanyTruckRunNo", 1)
            Fridge = Put(db, "OrdersLocation", "OrdersLocationDescription", "Fridge", "OrdersLocationActive", 1)
            Damaged = Put(db, "CreditReason", "CreditReasonDescription", "Damaged", "CreditReasonActive", 1)
            Fast = Put(db, "FreightCompany", "FreightCompanyDescription", "Fast", "FreightCompanyActive", 1)
            Dim bakery As Integer = Put(db, "ProductType", "ProductType", "Bakery")
            Dim box As Integer = Put(db, "ProductPackaging", "ProductPackaging", "Box")
            ' The product inserts that follow name the same CyhperType value, so this row is put
            ' in before them.
            Put(db, "Cypher", "CyhperType", "A")
            Bread = Put(db, "Product", "ProductPLUCode", "B1", "ProductDescription", "Bread", "ProductCost", 1, "ProductTypeID", bakery, "ProductPackagingID", box, "CyhperType", "A", "ProductEANBarcode", 9300001)
            Ham = Put(db, "Product", "ProductPLUCode", "H1", "ProductDescription", "Ham", "ProductCost", 5, "ProductTypeID", bakery, "ProductPackagingID", box, "CyhperType", "A")
            ' Order1 and Order3 get the same four optional parents and Order2 gets none, so every
            ' by-parent load of those four parents returns N1 and N3 and never N2.
            Order1 = PutOrder(db, "N1", Ann, Cafe, "2024-03-05 00:00:00", "SalesRepID", Bob, "OrdersLocationID", Fridge, "CreditReasonID", Damaged, "FreightCompanyID", Fast)
            Order2 = PutOrder(db, "N2", Bob, Deli, "2024-03-06 00:00:00")
            Order3 = PutOrder(db, "N3", Ann, Cafe, "2024-03-07 00:00:00", "SalesRepID", Bob, "OrdersLocationID", Fridge, "CreditReasonID", Damaged, "FreightCompanyID", Fast)
            ' Line totals follow from these numbers: bread is 3 at 2.50, which is 7.50; ham is
            ' weight based, so 1.2 times 10.00 gives 12.00; together these make the 19.5 asserted
            ' for Order1.
            PutLine(db, Order1, Bread, 3, 3, 2.5, 1.5, False)
            PutLine(db, Order1, Ham, 1, 1, 10, 1.2, True)
            PutLine(db, Order2, Bread, 4, 2, 2.5, 0, False)
            ' An all-zero line, so Order3 exists with a line but totals 0 in cost and weight.
            PutLine(db, Order3, Ham, 0, 0, 0, 0, False)
        End Sub

        ''' <summary>
        ''' Builds the column and value list for an order with the required columns first, then
        ''' appends any extra pairs from the caller.
        ''' </summary>
        Private Shared Function PutOrder(ByVal db As FreshDatabase, ByVal orderNo As String, ByVal employee As Integer, ByVal company As Integer, ByVal checkout As String, ByVal ParamArray more() As Object) As Integer
            ' OrderedDate is the day before the checkout text, written back in the same
            ' "yyyy-MM-dd HH:mm:ss" form as the checkout value.
            Dim values As New List(Of Object) From {"OrderNo", orderNo, "EmployeeID", employee, "CompanyID", company, "OrderCheckoutDate", checkout, "OrderedDate", CDate(checkout).AddDays(-1).ToString("yyyy-MM-dd HH:mm:ss")}
            values.AddRange(more)
            Return Put(db, "Orders", values.ToArray())
        End Function

        ''' <summary>
        ''' asked goes to ItemQuantity and given to OrderItemQuantity; byWeight is stored as 1 or 0,
        ''' and the remaining columns get fixed filler values.
        ''' </summary>
        Friend Shared Sub PutLine(ByVal db As FreshDatabase, ByVal order As Integer, ByVal product As Integer, ByVal asked As Decimal, ByVal given As Decimal, ByVal price As Decimal, ByVal weight As Decimal, ByVal byWeight As Boolean)
            Put(db, "OrdersDetails", "OrderID", order, "ProductID", product, "ItemQuantity", asked, "OrderItemQuantity", given, "ItemUnitPrice", price, "OrderItemWeight", weight, "OrderItemWeightBased", If(byWeight, 1, 0), "OrderItemType", "Unit", "OrderDetailsID", 0, "OrderItemPickInfo", "", "OrderItemStatusCode", "", "OrderItemReady", 0)
        End Sub
    End Class

    ''' <summary>
    ''' Sorts the loaded orders by OrderID before joining their numbers with "|", so the result does
    ''' not depend on load order; an empty set gives an empty string.
    ''' </summary>
    Private Shared Function OrderNos(ByVal orders As OrdersDataSet) As String
        Return String.Join("|", orders.Orders.Select("", "OrderID").Select(Function(r) CStr(r("OrderNo"))))
    End Function

    <Fact>
    Public Sub OrdersLoadWithTheirLinesAndTotals()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim adapter As IOrdersDataAdapter = Factory.GetOrdersDataAdapter()

            Dim all As New OrdersDataSet()
            ' Loading without a key brings in every order together with its lines and the
            ' descriptions of its parents.
            adapter.Fill(all)
            Assert.Equal("N1|N2|N3", OrderNos(all))
            Dim first As OrdersDataSet.OrdersRow = all.Orders.FindByOrderID(s.Order1)
            Assert.Equal({"Bread", "Ham"}, first.GetOrdersDetailsRows().Select(Function(l) l.ProductDescription).ToArray())
            Assert.Equal(19.5D, first.OrderTotalCost)
            Assert.Equal("Cafe Uno Fast Fridge Damaged", String.Join(" ", first.CompanyName, first.FreightCompanyDescription, first.OrdersLocationDescription, first.CreditReasonDescription))

            Dim one As New OrdersDataSet()
            adapter.Fill(one, s.Order1)
            Dim order As OrdersDataSet.OrdersRow = one.Orders.FindByOrderID(s.Order1)
            Assert.Equal("N1 Cafe Uno Fast Fridge Damaged", String.Join(" ", order.OrderNo, order.CompanyName, order.FreightCompanyDescription, order.OrdersLocationDescription, order.CreditReasonDescription))
            Assert.Equal(19.5D, order.OrderTotalCost)
            ' Total weight adds the line weights, 1.5 plus 1.2; items ordered adds the quantities,
            ' 3 plus 1.
            Assert.Equal(2.7D, order.OrderTotalWeight)
            Assert.Equal(4, order.OrderTotalItemOrdered)
            Dim ham As OrdersDataSet.OrdersDetailsRow = one.OrdersDetails.FindByOrderIDProductID(s.Order1, s.Ham)
            ' ItemTotalPrice for the weight-based ham line is 1.2 times 10, which is 12, not its
            ' quantity of 1 times 10.
            Assert.Equal("H1 Bakery Box 12", String.Join(" ", ham.ProductPLUCode, ham.ProductType, ham.ProductPackaging, ham.ItemTotalPrice.ToString("0.##")))
            ' An unknown key is reported in two ways: FillByOrderID returns False, while Fill by
            ' key throws OrdersNotFoundException.
            Assert.False(adapter.FillByOrderID(New OrdersDataSet(), 99))
            Assert.Throws(Of OrdersDataAdapter.OrdersNotFoundException)(Sub() adapter.Fill(New OrdersDataSet(), 99))

            Dim plain As New DataSet()
            ' An untyped DataSet still gets tables named Orders and OrdersDetails, with three
            ' orders and all four lines.
            adapter.Fill(plain)
            Assert.Equal("3/4", plain.Tables("Orders").Rows.Count & "/" & plain.Tables("OrdersDetails").Rows.Count)

            Dim page As New OrdersDataSet()
            ' The page arguments act as a start offset and a row count: skipping one order and
            ' taking one gives N2, along with only N2's single line.
            adapter.FillPage(page, 1, 1)
            Assert.Equal("N2", OrderNos(page))
            Assert.Equal(1, page.OrdersDetails.Count)
            Assert.Equal(3, adapter.GetRecordCount())
        End Using
    End Sub

    <Fact>
    Public Sub OrdersLoadByEachParent()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim adapter As IOrdersDataAdapter = Factory.GetOrdersDataAdapter()
            Dim loads As New List(Of String)
            ' Each load goes into a new OrdersDataSet, so the results of one load never pile onto
            ' the next.
            Dim fill = Sub(load As Action(Of OrdersDataSet))
                           Dim ds As New OrdersDataSet()
                           load(ds)
                           loads.Add(OrderNos(ds))
                       End Sub

            fill(Sub(ds) adapter.FillByCompanyID(ds, s.Cafe))
            ' The offset applies within Cafe's own orders: N1 and N3, with one skipped and up to
            ' five taken, leave only N3.
            fill(Sub(ds) adapter.FillPageByCompanyID(ds, s.Cafe, 1, 5))
            ' As employee Bob has only N2, but as sales rep he has N1 and N3, so the two parent
            ' keys are checked separately.
            fill(Sub(ds) adapter.FillByEmployeeID(ds, s.Bob))
            fill(Sub(ds) adapter.FillPageByEmployeeID(ds, s.Ann, 0, 1))
            fill(Sub(ds) adapter.FillBySalesRepID(ds, s.Bob))
            fill(Sub(ds) adapter.FillPageBySalesRepID(ds, s.Bob, 1, 1))
            fill(Sub(ds) adapter.FillByOrdersLocationID(ds, s.Fridge))
            fill(Sub(ds) adapter.FillPageByOrdersLocationID(ds, s.Fridge, 1, 1))
            fill(Sub(ds) adapter.FillByCreditReasonID(ds, s.Damaged))
            fill(Sub(ds) adapter.FillPageByCreditReasonID(ds, s.Damaged, 0, 1))
            fill(Sub(ds) adapter.FillByFreightCompanyID(ds, s.Fast))
            fill(Sub(ds) adapter.FillPageByFreightCompanyID(ds, s.Fast, 1, 1))
            Assert.Equal({"N1|N3", "N3", "N2", "N1", "N1|N3", "N3", "N1|N3", "N3", "N1|N3", "N1", "N1|N3", "N3"}, loads.ToArray())

            ' The counts ignore paging and match the unpaged loads: 2 for each parent shared by N1
            ' and N3, and 1 for Bob as employee.
            Assert.Equal({2, 1, 2, 2, 2, 2}, {adapter.GetRecordCountByCompanyID(s.Cafe), adapter.GetRecordCountByEmployeeID(s.Bob), adapter.GetRecordCountBySalesRepID(s.Bob),
                                              adapter.GetRecordCountByOrdersLocationID(s.Fridge), adapter.GetRecordCountByCreditReasonID(s.Damaged), adapter.GetRecordCountByFreightCompanyID(s.Fast)})
        End Using
    End Sub

    <Fact>
    Public Sub OrdersLoadTheirCostAfterDiscount()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim adapter As IOrdersDataAdapter = Factory.GetOrdersDataAdapter()
            Dim ds As New OrdersDataSet()
            Dim order As OrdersDataSet.OrdersRow = NewOrder(ds, "N4", s.Ann)
            ' The new order has one line of 2 at 10, which is 20; a discount of 5 leaves the 15
            ' asserted below.
            order.OrderDiscount = 5
            NewLine(ds, order, s.Bread, 2, 10)
            ' After Update, order.OrderID holds the key the database assigned, which the load by
            ' key below relies on.
            adapter.Update(ds)

            Dim byKey As New OrdersDataSet()
            adapter.Fill(byKey, order.OrderID)
            Dim byEmployee As New OrdersDataSet()
            adapter.FillByEmployeeID(byEmployee, s.Ann)
            Assert.Equal(15D, byKey.Orders(0).OrderTotalCostWithDiscount)
            ' Ann's orders in key order are N1 with no discount (19.5), N3 at zero (0) and the new
            ' N4 (15).
            Assert.Equal({19.5D, 0D, 15D}, byEmployee.Orders.Select("", "OrderID").Select(Function(r) CDec(r("OrderTotalCostWithDiscount"))).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Quantity is used for both the asked and the given quantity; the line is not weight based and
    ''' has zero weight.
    ''' </summary>
    Private Shared Function NewLine(ByVal ds As OrdersDataSet, ByVal order As OrdersDataSet.OrdersRow, ByVal product As Integer, ByVal quantity As Decimal, ByVal price As Decimal) As OrdersDataSet.OrdersDetailsRow
        Dim line As OrdersDataSet.OrdersDetailsRow = ds.OrdersDetails.NewOrdersDetailsRow()
        ' The line takes its OrderID from the order row, so for an order that is not yet saved it
        ' is tied to that row's pending key.
        line.OrderID = order.OrderID
        line.ProductID = product
        line.ItemQuantity = quantity
        line.OrderItemQuantity = quantity
        line.ItemUnitPrice = price
        line.OrderItemWeight = 0
        line.OrderItemWeightBased = False
        line.OrderItemType = "Unit"
        line.ProductPick = False
        line.PriceChangeReason = ""
        line.OrderItemNote = ""
        line.InPickingList = False
        ds.OrdersDetails.AddOrdersDetailsRow(line)
        Return line
    End Function

    ''' <summary>
    ''' CompanyID and the other optional parents are left at whatever a new row holds; inserting
    ''' such an order still succeeds.
    ''' </summary>
    Private Shared Function NewOrder(ByVal ds As OrdersDataSet, ByVal orderNo As String, ByVal employee As Integer) As OrdersDataSet.OrdersRow
        Dim order As OrdersDataSet.OrdersRow = ds.Orders.NewOrdersRow()
        order.OrderNo = orderNo
        order.EmployeeID = employee
        order.OrderedDate = #3/8/2024#
        order.OrderCheckoutDate = #3/9/2024#
        order.OrderInstructions = ""
        order.OrderNote = ""
        order.OrderHalfPackaged = False
        order.OrderPackaged = False
        order.OrderPickup = False
        order.OrderDelivery = True
        order.OrderInactive = False
        ds.Orders.AddOrdersRow(order)
        Return order
    End Function

    <Fact>
    Public Sub OrdersUpdateInsertsUpdatesAndDeletesOrdersWithTheirLines()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim adapter As IOrdersDataAdapter = Factory.GetOrdersDataAdapter()

            Dim ds As New OrdersDataSet()
            Dim order As OrdersDataSet.OrdersRow = NewOrder(ds, "N4", s.Ann)
            NewLine(ds, order, s.Bread, 2, 2.5D)
            NewLine(ds, order, s.Ham, 1, 10)
            ' One Update saves the new order and both of its lines together.
            adapter.Update(ds)
            Dim id As Integer = order.OrderID
            ' The key now in the row is a real database key, newer than any order the Shop
            ' inserted.
            Assert.True(id > s.Order3)
            Assert.Equal("N4", Texts(db, "SELECT [OrderNo] FROM [Orders] WHERE [OrderID] = @p0", id))
            Assert.Equal(s.Bread & "|" & s.Ham, Texts(db, "SELECT [ProductID] FROM [OrdersDetails] WHERE [OrderID] = @p0 ORDER BY [ProductID]", id))

            ds = New OrdersDataSet()
            adapter.Fill(ds, id)
            ' Bread at 2 times 2.5 plus ham at 1 times 10 gives 15.
            Assert.Equal(15D, ds.Orders(0).OrderTotalCost)
            ds.Orders(0).OrderNote = "Leave at the back"
            ds.OrdersDetails.FindByOrderIDProductID(id, s.Bread).ItemQuantity = 5
            ds.OrdersDetails.FindByOrderIDProductID(id, s.Ham).Delete()
            ' A single Update carries an order change, a line change and a line delete together.
            adapter.Update(ds)
            Assert.Equal("Leave at the back", Texts(db, "SELECT [OrderNote] FROM [Orders] WHERE [OrderID] = @p0", id))
            Assert.Equal(s.Bread & ":5", Texts(db, "SELECT [ProductID] || ':' || CAST([ItemQuantity] AS INT) FROM [OrdersDetails] WHERE [OrderID] = @p0", id))

            ds = New OrdersDataSet()
            adapter.Fill(ds, s.Order2)
            ds.Orders(0).OrderNote = "More ham"
            NewLine(ds, ds.Orders(0), s.Ham, 1, 10)
            ' Only the note and the new line are pending; the existing bread line of Order2 must
            ' be left as it is.
            adapter.Update(ds)
            Assert.Equal(s.Bread & "|" & s.Ham, Texts(db, "SELECT [ProductID] FROM [OrdersDetails] WHERE [OrderID] = @p0 ORDER BY [ProductID]", s.Order2))

            ds = New OrdersDataSet()
            adapter.Fill(ds, s.Order2)
            ds.OrdersDetails.FindByOrderIDProductID(s.Order2, s.Ham).Delete()
            adapter.Update(ds)
            Assert.Equal(CStr(s.Bread), Texts(db, "SELECT [ProductID] FROM [OrdersDetails] WHERE [OrderID] = @p0", s.Order2))

            ds = New OrdersDataSet()
            adapter.Fill(ds, id)
            ' Only the order row is deleted; the check below shows its remaining line is also gone
            ' from the database.
            ds.Orders(0).Delete()
            adapter.Update(ds)
            Assert.Equal("0|0", Texts(db, "SELECT COUNT(*) FROM [Orders] WHERE [OrderID] = @p0 UNION ALL SELECT COUNT(*) FROM [OrdersDetails] WHERE [OrderID] = @p0", id))
        End Using
    End Sub

    <Fact>
    Public Sub OrdersUpdateRefusesMissingParentsAndDuplicateLines()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim adapter As IOrdersDataAdapter = Factory.GetOrdersDataAdapter()

            Dim ds As New OrdersDataSet()
            ' Employee 99 does not exist, so saving is refused with the employee exception.
            NewOrder(ds, "N5", 99)
            Assert.Throws(Of OrdersDataAdapter.EmployeeForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds = New OrdersDataSet()
            NewOrder(ds, "N5", s.Ann).CompanyID = 99
            Assert.Throws(Of OrdersDataAdapter.CompanyForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds = New OrdersDataSet()
            ' The order's parents are valid here, so the refusal comes from the line's product 99.
            NewLine(ds, NewOrder(ds, "N5", s.Ann), 99, 1, 1)
            Assert.Throws(Of OrdersDataAdapter.ProductForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' None of the three refused saves left an order row behind; the count is still the
            ' Shop's three.
            Assert.Equal("3", Texts(db, "SELECT COUNT(*) FROM [Orders]"))

            ds = New OrdersDataSet()
            adapter.Fill(ds, s.Order2)
            ' Inserts a ham line for Order2 directly, after the fill, so the data set does not
            ' know about it and its own new ham line clashes with it on Update.
            Shop.PutLine(db, s.Order2, s.Ham, 1, 1, 1, 0, False)
            ds.Orders(0).OrderNote = "More ham"
            NewLine(ds, ds.Orders(0), s.Ham, 1, 10)
            Assert.Throws(Of OrdersDataAdapter.OrdersDetailsDuplicateKeyException)(Sub() adapter.Update(ds))
        End Using
    End Sub

    <Fact>
    Public Sub OrdersUpdateRefusesChangedOrLockedRowsAndADeleteCreditsOrDeliveriesNeed()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim adapter As IOrdersDataAdapter = Factory.GetOrdersDataAdapter()

            Dim ds As New OrdersDataSet()
            adapter.Fill(ds, s.Order1)
            ' The row is changed behind the loaded copy, so updating that copy throws the
            ' changed-data exception rather than overwriting the change.
            db.Execute("UPDATE [Orders] SET [OrderNote] = 'changed' WHERE [OrderID] = @p0", s.Order1)
            ds.Orders(0).OrderInstructions = "Ring"
            Assert.Throws(Of OrdersDataAdapter.OrdersDataChangedException)(Sub() adapter.Update(ds))

            ds = New OrdersDataSet()
            adapter.Fill(ds, s.Order1)
            db.Execute("UPDATE [OrdersDetails] SET [ItemUnitPrice] = 3 WHERE [OrderID] = @p0 AND [ProductID] = @p1", s.Order1, s.Bread)
            ' The order row change alone would save; the refusal comes from the bread line, whose
            ' price changed in the database after the fill.
            ds.Orders(0).OrderNote = "Six"
            ds.OrdersDetails.FindByOrderIDProductID(s.Order1, s.Bread).ItemQuantity = 6
            Assert.Throws(Of OrdersDataAdapter.OrdersDetailsDataChangedException)(Sub() adapter.Update(ds))

            ds = New OrdersDataSet()
            adapter.Fill(ds, s.Order2)
            ds.Orders(0).OrderNote = "Ring"
            WhileLocked(db, Sub() Assert.Throws(Of OrdersDataAdapter.OrdersDataLockedException)(Sub() adapter.Update(ds)))
            ' Points the shared configured connection string at this test's database file before
            ' the delete checks that follow.
            AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName

            Dim credit As Integer = Put(db, "Credits", "OrderID", s.Order2, "ApprovedByID", s.Ann, "RequestedDate", "2024-03-08 00:00:00")
            ds = New OrdersDataSet()
            adapter.Fill(ds, s.Order2)
            ' A credit that refers to Order2 blocks deleting that order.
            ds.Orders(0).Delete()
            Assert.Throws(Of OrdersDataAdapter.CreditsInvalidDeleteException)(Sub() adapter.Update(ds))
            ' With the credit gone, the same pending delete is tried again and is now blocked by a
            ' delivery detail that refers to Order2.
            db.Execute("DELETE FROM [Credits] WHERE [CreditID] = @p0", credit)
            Dim van As Integer = Put(db, "Vehicle", "CarPlate", "AAA111")
            Dim delivery As Integer = Put(db, "Delivery", "VehicleID", van, "EmployeeID", s.Ann, "DeliveryDate", "2024-03-08 00:00:00")
            Put(db, "DeliveryDetails", "DeliveryID", delivery, "OrderID", s.Order2)
            Assert.Throws(Of OrdersDataAdapter.DeliveryDetailsInvalidDeleteException)(Sub() adapter.Update(ds))
            ' Neither refused delete removed Order2's bread line.
            Assert.Equal("1", Texts(db, "SELECT COUNT(*) FROM [OrdersDetails] WHERE [OrderID] = @p0", s.Order2))
        End Using
    End Sub

    <Fact>
    Public Sub OrdersReaderOpensAllOrByKeyOrParent()
        Using db As New FreshDatabase()
            Dim s As New Shop(db)
            Dim opened As New List(Of String)
            ' Each reader is opened, its OrderNo column is joined with "|", and the reader is then
            ' disposed by Using before the next call.
            Dim open = Sub(read As Func(Of OrdersDataReader, IDataReader))
                           Using reader As New OrdersDataReader()
                               opened.Add(String.Join("|", Column(read(reader), "OrderNo")))
                           End Using
                       End Sub
            open(Function(r) r.Open())
            open(Function(r) r.OpenByOrderID(s.Order2))
            open(Function(r) r.OpenByCompanyID(s.Cafe))
            open(Function(r) r.OpenByEmployeeID(s.Bob))
            open(Function(r) r.OpenBySalesRepID(s.Bob))
            open(Function(r) r.OpenByOrdersLocationID(s.Fridge))
            open(Function(r) r.OpenByCreditReasonID(s.Damaged))
            open(Function(r) r.OpenByFreightCompanyID(s.Fast))
            ' The reader's results for each key match the adapter's: Bob as employee gives only
            ' N2, while each shared optional parent gives N1 and N3.
            Assert.Equal({"N1|N2|N3", "N2", "N1|N3", "N2", "N1|N3", "N1|N3", "N1|N3", "N1|N3"}, opened.ToArray())
        End Using
    End Sub

End Class
