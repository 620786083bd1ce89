Imports Xunit

''' <summary>
''' The order views and reports: each adapter's load by its arguments, by page, and into a plain
''' DataSet by the fill parameters, its count, and its reader, on the orders of OrdersTests.Shop.
''' </summary>
Public Class OrderViewsTests

    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()
    ''' <summary>
    ''' The other tests show that Shop's orders N1, N2 and N3 are checked out on March 5, 6 and 7
    ''' respectively. For example, March 5 to 6 gives N1 and N2, March 6 to 7 gives N2 and N3, and
    ''' March 7 alone gives N3.
    ''' </summary>
    Private Shared ReadOnly March5 As Date = #3/5/2024#
    Private Shared ReadOnly March6 As Date = #3/6/2024#
    Private Shared ReadOnly March7 As Date = #3/7/2024#

    ''' <summary>One column of every row of the table, in row order, joined with "|" (amounts as 0.##).</summary>
    Private Shared Function Values(ByVal table As DataTable, ByVal column As String) As String
        ' Decimals are formatted as "0.##" in the invariant culture, so 7.50 prints as "7.5",
        ' 12.00 as "12" and 18.00 as "18". Other values go through Convert.ToString in the
        ' invariant culture, which turns DBNull into an empty string.
        Return String.Join("|", table.Rows.Cast(Of DataRow)().Select(Function(r) If(TypeOf r(column) Is Decimal, CDec(r(column)).ToString("0.##", Globalization.CultureInfo.InvariantCulture), Convert.ToString(r(column), Globalization.CultureInfo.InvariantCulture))))
    End Function

    ''' <summary>
    ''' Fills a plain DataSet, which the adapter fills through its own typed set and the fill
    ''' parameters, and gives one column of the table merged into it.
    ''' </summary>
    Private Shared Function Plain(ByVal fill As Action(Of DataSet), ByVal column As String) As String
        ' Each call starts from a new untyped DataSet and reads its first table, which is the
        ' table the adapter's fill created.
        Dim ds As New DataSet()
        fill(ds)
        Return Values(ds.Tables(0), column)
    End Function

    Private Shared Function Read(ByVal reader As IDataReader, ByVal name As String) As String
        ' Joins, in reader order, the values that Column reads from each record, so the result can
        ' be compared with the same "|" strings that Values produces.
        Return String.Join("|", Column(reader, name))
    End Function

    <Fact>
    Public Sub OrderViewLoadsTheOrdersItsFiltersLetThrough()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            Dim adapter As IOrderViewDataAdapter = Factory.GetOrderViewDataAdapter()
            Dim ds As New OrderViewDataSet()
            ' Order id 0 and empty text arguments select no single order, and the six False flags
            ' and trailing zeros leave the result to the date range. March 5 to 6 gives N1 and N2.
            adapter.Fill(ds, 0, "", "", March5, March6, False, False, False, False, False, False, 0, "", 0)
            Assert.Equal("N1|N2", Values(ds.Orders, "OrderNo"))
            ' N1's total of 19.5 is the sum of its line totals, 7.5 and 12, which the report test
            ' shows.
            Assert.Equal(19.5D, ds.Orders(0).OrderTotalCost)
            ds = New OrderViewDataSet()
            ' The last two arguments are the start row and the row count, as in every FillPage
            ' here. The reader call below shows that "Cafe" in the third argument keeps only Cafe
            ' Uno's orders, N1 and N3.
            adapter.FillPage(ds, 0, "N%", "Cafe", March5, March7, False, False, False, False, False, False, 3, "", s.Fridge, 1, 1)
            Assert.Equal("N3", Values(ds.Orders, "OrderNo"))
            ' A nonzero order id narrows the count to that one order.
            Assert.Equal(1, adapter.GetRecordCount(s.Order2, "", "", March5, March7, False, False, False, False, False, False, 0, "", 0))
            ' Plain Fill and FillPage take no filter arguments. They use the fill parameters that
            ' SetFillParameters sets, here Order3's id, so only N3 comes back, and FillPage(p, 0,
            ' 1) is its first row.
            SetFillParameters(adapter, s.Order3, "", "", March5, March7, False, False, False, False, False, False, 0, "", 0)
            Assert.Equal("N3", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N3", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderViewDataReader()
                Assert.Equal("N1|N3", Read(reader.Open(0, "", "Cafe", March5, March7, False, False, False, False, False, False, 0, "", 0), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderReportLoadsAnOrdersLines()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            Dim adapter As IOrderReportDataAdapter = Factory.GetOrderReportDataAdapter()
            Dim ds As New OrderReportDataSet()
            ' Loads one order's lines: Bread at 7.5 and Ham at 12, which add up to the 19.5 total
            ' shown by the order view. Each line also carries the suburb name.
            adapter.Fill(ds, s.Order1)
            Assert.Equal("Bread|Ham", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal("7.5|12", Values(ds.OrdersDetails, "ItemTotalPrice"))
            Assert.Equal("Carlton", ds.OrdersDetails(0).SuburbName)
            ds = New OrderReportDataSet()
            ' Start row 1 with one row is N1's second line, Ham. GetRecordCount counts both lines.
            adapter.FillPage(ds, s.Order1, 1, 1)
            Assert.Equal("Ham", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal(2, adapter.GetRecordCount(s.Order1))
            SetFillParameters(adapter, s.Order2)
            Assert.Equal("N2", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N2", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderReportDataReader()
                Assert.Equal("Bread|Ham", Read(reader.Open(s.Order1), "ProductDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderRptViewLoadsACompanysLinesOrderedOnADay()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            Dim adapter As IOrderRptViewDataAdapter = Factory.GetOrderRptViewDataAdapter()
            Dim ds As New OrderRptViewDataSet()
            ' Selects a company's lines by the day they were ordered. Cafe on March 4 gives N1's
            ' two lines, and Cafe on March 6 counts one line, which belongs to N3. Deli on March 5
            ' gives N2.
            adapter.Fill(ds, s.Cafe, #3/4/2024#)
            Assert.Equal("Bread|Ham", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal("7.5|12", Values(ds.OrdersDetails, "ItemTotalPrice"))
            ds = New OrderRptViewDataSet()
            adapter.FillPage(ds, s.Cafe, #3/4/2024#, 1, 1)
            Assert.Equal("Ham", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal(1, adapter.GetRecordCount(s.Cafe, #3/6/2024#))
            SetFillParameters(adapter, s.Deli, #3/5/2024#)
            Assert.Equal("N2", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N2", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderRptViewDataReader()
                Assert.Equal("Bread|Ham", Read(reader.Open(s.Cafe, #3/4/2024#), "ProductDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderListRptViewLoadsTheLinesOfActiveOrdersOrderedInARange()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' Marking Order2 inactive drops its lines. From March 4 to 6 that leaves N1's two
            ' lines and N3's single line, whose total is 0. N3 is included although it is checked
            ' out on March 7, so the range applies to the ordered day.
            db.Execute("UPDATE [Orders] SET [OrderInactive] = 1 WHERE [OrderID] = @p0", s.Order2)
            Dim adapter As IOrderListRptViewDataAdapter = Factory.GetOrderListRptViewDataAdapter()
            Dim ds As New OrderListRptViewDataSet()
            adapter.Fill(ds, #3/4/2024#, #3/6/2024#)
            Assert.Equal("N1|N1|N3", Values(ds.OrdersDetails, "OrderNo"))
            Assert.Equal("7.5|12|0", Values(ds.OrdersDetails, "ItemTotalPrice"))
            ds = New OrderListRptViewDataSet()
            ' The three rows are numbered 0 to 2, so start 2 with up to 5 rows leaves only N3's
            ' line.
            adapter.FillPage(ds, #3/4/2024#, #3/6/2024#, 2, 5)
            Assert.Equal("N3", Values(ds.OrdersDetails, "OrderNo"))
            Assert.Equal(3, adapter.GetRecordCount(#3/4/2024#, #3/6/2024#))
            SetFillParameters(adapter, #3/6/2024#, #3/6/2024#)
            Assert.Equal("N3", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N3", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderListRptViewDataReader()
                Assert.Equal("N1|N1|N3", Read(reader.Open(#3/4/2024#, #3/6/2024#), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderDataDateRangeLoadsTheOrdersCheckedOutInARangeWithTheirTotals()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            Dim adapter As IOrderDataDateRangeDataAdapter = Factory.GetOrderDataDateRangeDataAdapter()
            Dim ds As New OrderDataDateRangeDataSet()
            ' Orders are selected by checkout day. N2's total of 5 comes from its single bread
            ' line, and N1's total is 19.5.
            adapter.Fill(ds, March5, March6)
            Assert.Equal("N1|N2", Values(ds.Orders, "OrderNo"))
            Assert.Equal("19.5|5", Values(ds.Orders, "OrderTotalCost"))
            ds = New OrderDataDateRangeDataSet()
            ' From March 5 to 7 there are three orders: N1(0), N2(1), N3(2). Start 1 with 1 row
            ' gives N2.
            adapter.FillPage(ds, March5, March7, 1, 1)
            Assert.Equal("N2", Values(ds.Orders, "OrderNo"))
            Assert.Equal(3, adapter.GetRecordCount(March5, March7))
            SetFillParameters(adapter, March7, March7)
            Assert.Equal("N3", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N3", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderDataDateRangeDataReader()
                Assert.Equal("N2|N3", Read(reader.Open(March6, March7), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderCompanyDataDateRangeLoadsACompanysOrdersCheckedOutInARange()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            Dim adapter As IOrderCompanyDataDateRangeDataAdapter = Factory.GetOrderCompanyDataDateRangeDataAdapter()
            Dim ds As New OrderCompanyDataDateRangeDataSet()
            ' The company argument comes after the date range. Cafe's orders in range are N1 at
            ' 19.5 and N3 at 0, and Deli has only N2.
            adapter.Fill(ds, March5, March7, s.Cafe)
            Assert.Equal("N1|N3", Values(ds.Orders, "OrderNo"))
            Assert.Equal("19.5|0", Values(ds.Orders, "OrderTotalCost"))
            ds = New OrderCompanyDataDateRangeDataSet()
            adapter.FillPage(ds, March5, March7, s.Cafe, 1, 1)
            Assert.Equal("N3", Values(ds.Orders, "OrderNo"))
            Assert.Equal(1, adapter.GetRecordCount(March5, March7, s.Deli))
            SetFillParameters(adapter, March5, March7, s.Deli)
            Assert.Equal("N2", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N2", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderCompanyDataDateRangeDataReader()
                Assert.Equal("N1|N3", Read(reader.Open(March5, March7, s.Cafe), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderDataDetailsDateRangeLoadsTheLinesOfOrdersCheckedOutInARange()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            Dim adapter As IOrderDataDetailsDateRangeDataAdapter = Factory.GetOrderDataDetailsDateRangeDataAdapter()
            Dim ds As New OrderDataDetailsDateRangeDataSet()
            ' Loads the lines of orders checked out in the range: N1's bread and ham, then N2's
            ' bread. Each line carries its product type, which is Bakery for bread.
            adapter.Fill(ds, March5, March6)
            Assert.Equal("Bread|Ham|Bread", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal("Bakery", ds.OrdersDetails(0).ProductType)
            ds = New OrderDataDetailsDateRangeDataSet()
            ' From March 5 to 7 there are four lines. Start 2 gives rows 2 and 3, the lines of
            ' Order2 and Order3, compared here by OrderID.
            adapter.FillPage(ds, March5, March7, 2, 5)
            Assert.Equal(s.Order2 & "|" & s.Order3, Values(ds.OrdersDetails, "OrderID"))
            Assert.Equal(4, adapter.GetRecordCount(March5, March7))
            SetFillParameters(adapter, March7, March7)
            Assert.Equal("Ham", Plain(Sub(p) adapter.Fill(p), "ProductDescription"))
            Assert.Equal("Ham", Plain(Sub(p) adapter.FillPage(p, 0, 1), "ProductDescription"))
            Using reader As New OrderDataDetailsDateRangeDataReader()
                Assert.Equal("Bread|Ham", Read(reader.Open(March6, March7), "ProductDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderShortagesLoadTheLinesGivenShortOfWhatWasAsked()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' Setting N1's ham quantity to 0 makes that line short. With it, N1's ham and N2's
            ' bread are the two shortages from March 5 to 7, and N3 has none.
            db.Execute("UPDATE [OrdersDetails] SET [OrderItemQuantity] = 0 WHERE [OrderID] = @p0 AND [ProductID] = @p1", s.Order1, s.Ham)
            Dim adapter As IOrderShortagesDataAdapter = Factory.GetOrderShortagesDataAdapter()
            Dim ds As New OrderShortagesDataSet()
            ' Company 0 and an empty order number select no single company or order. A company id
            ' or an order number such as "N1" each narrow the count to one line.
            adapter.Fill(ds, March5, March7, 0, "")
            Assert.Equal("N1|N2", Values(ds.OrdersDetails, "OrderNo"))
            Assert.Equal("Ham|Bread", Values(ds.OrdersDetails, "ProductDescription"))
            ds = New OrderShortagesDataSet()
            adapter.FillPage(ds, March5, March7, 0, "", 1, 1)
            Assert.Equal("N2", Values(ds.OrdersDetails, "OrderNo"))
            Assert.Equal(1, adapter.GetRecordCount(March5, March7, s.Deli, ""))
            Assert.Equal(1, adapter.GetRecordCount(March5, March7, 0, "N1"))
            SetFillParameters(adapter, March5, March7, s.Cafe, "")
            Assert.Equal("N1", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N1", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderShortagesDataReader()
                Assert.Equal("N2", Read(reader.Open(March6, March7, 0, "N2"), "OrderNo"))
            End Using

            Dim byCompany As IOrderShortagesByCompanyDataAdapter = Factory.GetOrderShortagesByCompanyDataAdapter()
            Dim shortages As New OrderShortagesByCompanyDataSet()
            ' Groups the shortages by company, in the order Cafe Uno (N1) then Deli Duo (N2). The
            ' range March 6 to 7 leaves only N2, which is checked out on March 6.
            byCompany.Fill(shortages, March5, March7)
            Assert.Equal("Cafe Uno|Deli Duo", Values(shortages.OrdersDetails, "CompanyName"))
            shortages = New OrderShortagesByCompanyDataSet()
            byCompany.FillPage(shortages, March5, March7, 1, 1)
            Assert.Equal("Deli Duo", Values(shortages.OrdersDetails, "CompanyName"))
            Assert.Equal(1, byCompany.GetRecordCount(March6, March7))
            SetFillParameters(byCompany, March6, March7)
            Assert.Equal("N2", Plain(Sub(p) byCompany.Fill(p), "OrderNo"))
            Assert.Equal("N2", Plain(Sub(p) byCompany.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New OrderShortagesByCompanyDataReader()
                Assert.Equal("N1|N2", Read(reader.Open(March5, March7), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub ZeroProductsAndZeroValueOrdersAreFound()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' N3's line gets the note 'N/A: Not Available'. N4 is a second Deli order checked out
            ' on March 7, with one bread line added through PutLine.
            db.Execute("UPDATE [OrdersDetails] SET [OrderItemNote] = 'N/A: Not Available' WHERE [OrderID] = @p0", s.Order3)
            Dim order4 As Integer = Put(db, "Orders", "OrderNo", "N4", "EmployeeID", s.Bob, "CompanyID", s.Deli, "OrderCheckoutDate", "2024-03-07 00:00:00")
            OrdersTests.Shop.PutLine(db, order4, s.Bread, 2, 0, 2.5, 0, False)

            Dim zero As IOrderZeroProductsDataAdapter = Factory.GetOrderZeroProductsDataAdapter()
            Dim lines As New OrderZeroProductsDataSet()
            ' N3 and N4, both checked out on March 7, are the orders found here, and the plain
            ' fill limited to March 7 finds the same two. Start 1 with one row gives N4.
            zero.Fill(lines, March5, March7)
            Assert.Equal("N3|N4", Values(lines.OrdersDetails, "OrderNo"))
            lines = New OrderZeroProductsDataSet()
            zero.FillPage(lines, March5, March7, 1, 1)
            Assert.Equal("N4", Values(lines.OrdersDetails, "OrderNo"))
            Assert.Equal(2, zero.GetRecordCount(March5, March7))
            SetFillParameters(zero, March7, March7)
            Assert.Equal("N3|N4", Plain(Sub(p) zero.Fill(p), "OrderNo"))
            Assert.Equal("N4", Plain(Sub(p) zero.FillPage(p, 1, 1), "OrderNo"))
            Using reader As New OrderZeroProductsDataReader()
                Assert.Equal("N3|N4", Read(reader.Open(March5, March7), "OrderNo"))
            End Using

            Dim noNA As IOrderZeroProductsNoNADataAdapter = Factory.GetOrderZeroProductsNoNADataAdapter()
            Dim marked As New OrderZeroProductsNoNADataSet()
            ' This adapter returns only N3, the order whose line note was set to 'N/A: Not
            ' Available'.
            noNA.Fill(marked, March5, March7)
            Assert.Equal("N3", Values(marked.OrdersDetails, "OrderNo"))
            marked = New OrderZeroProductsNoNADataSet()
            ' Start row 1 lies past the single matching row, so FillPage returns an empty table
            ' rather than failing.
            noNA.FillPage(marked, March5, March7, 1, 5)
            Assert.Equal(0, marked.OrdersDetails.Count)
            Assert.Equal(1, noNA.GetRecordCount(March5, March7))
            SetFillParameters(noNA, March7, March7)
            Assert.Equal("Ham", Plain(Sub(p) noNA.Fill(p), "ProductDescription"))
            Assert.Equal("Ham", Plain(Sub(p) noNA.FillPage(p, 0, 1), "ProductDescription"))
            Using reader As New OrderZeroProductsNoNADataReader()
                Assert.Equal("N3", Read(reader.Open(March5, March7), "OrderNo"))
            End Using

            Dim zeroValue As IOrdersZeroValueDataAdapter = Factory.GetOrdersZeroValueDataAdapter()
            Dim orders As New OrdersZeroValueDataSet()
            ' Both N3 and N4 come back as zero-value orders, and N1 and N2 do not.
            zeroValue.Fill(orders, March5, March7)
            Assert.Equal("N3|N4", Values(orders.Orders, "OrderNo"))
            orders = New OrdersZeroValueDataSet()
            zeroValue.FillPage(orders, March5, March7, 2, 1)
            Assert.Equal("N3", Values(orders.Orders, "OrderNo"))
            Assert.Equal(4, zeroValue.GetRecordCount(March5, March7))
            SetFillParameters(zeroValue, March7, March7)
            Assert.Equal("N3|N4", Plain(Sub(p) zeroValue.Fill(p), "OrderNo"))
            Assert.Equal("N4", Plain(Sub(p) zeroValue.FillPage(p, 1, 1), "OrderNo"))
            Using reader As New OrdersZeroValueDataReader()
                Assert.Equal("N3|N4", Read(reader.Open(March7, March7), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SearchOrderItemsFindsLinesByNoteAndProductCode()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' Only bread lines get the note 'sliced thin'. A note search for "sliced" therefore
            ' finds N1 and N2, which have bread, and not N3, which has only ham.
            db.Execute("UPDATE [OrdersDetails] SET [OrderItemNote] = 'sliced thin' WHERE [ProductID] = @p0", s.Bread)
            Dim adapter As ISearchOrderItemsDataAdapter = Factory.GetSearchOrderItemsDataAdapter()
            Dim ds As New SearchOrderItemsDataSet()
            adapter.Fill(ds, "sliced", "", March5, March7)
            Assert.Equal("N1|N2", Values(ds.OrdersDetails, "OrderNo"))
            ds = New SearchOrderItemsDataSet()
            ' An empty note and product code "H1" match the ham lines of N1(0) and N3(1), so start
            ' 1 with one row gives N3.
            adapter.FillPage(ds, "", "H1", March5, March7, 1, 1)
            Assert.Equal("N3", Values(ds.OrdersDetails, "OrderNo"))
            ' Product code "B" still matches bread's code "B1". With "thin" over March 6 to 7,
            ' only N2's bread line is counted.
            Assert.Equal(1, adapter.GetRecordCount("thin", "B", March6, March7))
            SetFillParameters(adapter, "", "H", March7, March7)
            Assert.Equal("Ham", Plain(Sub(p) adapter.Fill(p), "ProductDescription"))
            Assert.Equal("Ham", Plain(Sub(p) adapter.FillPage(p, 0, 1), "ProductDescription"))
            Using reader As New SearchOrderItemsDataReader()
                Assert.Equal("N1|N3", Read(reader.Open("", "H1", March5, March7), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub PickingSlipViewLoadsAnOrdersLinesOrACompanysForADay()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' Only N1's bread line is marked as being in the picking list. With the third argument
            ' False both of N1's lines load, and with True only ham is left, so the flag leaves
            ' out lines already in the picking list.
            db.Execute("UPDATE [OrdersDetails] SET [InPickingList] = 1 WHERE [OrderID] = @p0 AND [ProductID] = @p1", s.Order1, s.Bread)
            Dim adapter As IPickingSlipViewDataAdapter = Factory.GetPickingSlipViewDataAdapter()
            Dim ds As New PickingSlipViewDataSet()
            adapter.Fill(ds, s.Cafe, #3/4/2024#, False, s.Order1)
            Assert.Equal("Bread|Ham", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal("7.5|12", Values(ds.OrdersDetails, "ItemTotalPrice"))
            Assert.Equal(9300001L, ds.OrdersDetails(0).ProductEANBarcode)
            ds = New PickingSlipViewDataSet()
            adapter.FillPage(ds, s.Cafe, #3/4/2024#, True, s.Order1, 0, 5)
            Assert.Equal("Ham", Values(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal(1, adapter.GetRecordCount(s.Cafe, #3/4/2024#, True, s.Order1))
            SetFillParameters(adapter, s.Deli, #3/5/2024#, False, s.Order2)
            Assert.Equal("N2", Plain(Sub(p) adapter.Fill(p), "OrderNo"))
            Assert.Equal("N2", Plain(Sub(p) adapter.FillPage(p, 0, 1), "OrderNo"))
            Using reader As New PickingSlipViewDataReader()
                Assert.Equal("Bread|Ham", Read(reader.Open(s.Cafe, #3/4/2024#, False, s.Order1), "ProductDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub TotalsWithDiscountAreNotCarriedToTheNextOrder()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' A discount of 1.5 on N1 gives 19.5 - 1.5 = 18. The orders after it must show 0
            ' rather than a total carried over from N1, which is checked here in three adapters
            ' that each return OrderTotalCostWithDiscount.
            db.Execute("UPDATE [Orders] SET [OrderDiscount] = 1.5 WHERE [OrderID] = @p0", s.Order1)
            Dim company As New OrderCompanyDataDateRangeDataSet()
            Factory.GetOrderCompanyDataDateRangeDataAdapter().Fill(company, March5, March7, s.Cafe)
            Assert.Equal("18|0", Values(company.Orders, "OrderTotalCostWithDiscount"))
            Dim range As New OrderDataDateRangeDataSet()
            Factory.GetOrderDataDateRangeDataAdapter().Fill(range, March5, March7)
            Assert.Equal("18|0|0", Values(range.Orders, "OrderTotalCostWithDiscount"))
            Dim view As New OrderViewDataSet()
            Factory.GetOrderViewDataAdapter().Fill(view, 0, "", "", March5, March7, False, False, False, False, False, False, 0, "", 0)
            Assert.Equal("18|0|0", Values(view.Orders, "OrderTotalCostWithDiscount"))
        End Using
    End Sub

    <Fact>
    Public Sub IdsAbove99999AreFound()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' The company, the location and the order each get the six-digit id 100000. The order
            ' is ordered on March 6 and checked out on March 7, so both the view's range and the
            ' picking slip's day find it by these ids.
            Dim big As Integer = Put(db, "Company", "CompanyID", 100000, "CompanyName", "Big Bistro", "CompanyCode", "BIG")
            Dim shelf As Integer = Put(db, "OrdersLocation", "OrdersLocationID", 100000, "OrdersLocationDescription", "Shelf", "OrdersLocationActive", 1)
            Dim order As Integer = Put(db, "Orders", "OrderID", 100000, "OrderNo", "N5", "EmployeeID", s.Ann, "CompanyID", big, "OrdersLocationID", shelf, "OrderedDate", "2024-03-06 00:00:00", "OrderCheckoutDate", "2024-03-07 00:00:00")
            OrdersTests.Shop.PutLine(db, order, s.Bread, 2, 1, 2.5, 0, False)

            Using reader As New OrderViewDataReader()
                Assert.Equal("N5", Read(reader.Open(order, "", "", March5, March7, False, False, False, False, False, False, 0, "", shelf), "OrderNo"))
            End Using
            Dim view As IOrderViewDataAdapter = Factory.GetOrderViewDataAdapter()
            Dim orders As New OrderViewDataSet()
            view.Fill(orders, order, "", "", March5, March7, False, False, False, False, False, False, 0, "", shelf)
            Assert.Equal("N5", Values(orders.Orders, "OrderNo"))
            Assert.Equal(1, view.GetRecordCount(order, "", "", March5, March7, False, False, False, False, False, False, 0, "", shelf))

            Using reader As New PickingSlipViewDataReader()
                Assert.Equal("Bread", Read(reader.Open(big, #3/6/2024#, False, order), "ProductDescription"))
            End Using
            Dim slip As IPickingSlipViewDataAdapter = Factory.GetPickingSlipViewDataAdapter()
            Dim lines As New PickingSlipViewDataSet()
            slip.Fill(lines, big, #3/6/2024#, False, order)
            Assert.Equal("Bread", Values(lines.OrdersDetails, "ProductDescription"))
            Assert.Equal(1, slip.GetRecordCount(big, #3/6/2024#, False, order))

            Dim shortages As IOrderShortagesDataAdapter = Factory.GetOrderShortagesDataAdapter()
            Dim given As New OrderShortagesDataSet()
            shortages.Fill(given, March5, March7, big, "")
            Assert.Equal("N5", Values(given.OrdersDetails, "OrderNo"))
            Assert.Equal(1, shortages.GetRecordCount(March5, March7, big, ""))
            Using reader As New OrderShortagesDataReader()
                Assert.Equal("N5", Read(reader.Open(March5, March7, big, ""), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CountsApplyTheFilterAndTheWholeSecondsOfTheFill()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            db.Execute("UPDATE [OrdersDetails] SET [OrderItemNote] = 'N/A: Not Available' WHERE [OrderID] = @p0", s.Order3)
            Dim list As IOrderListRptViewDataAdapter = Factory.GetOrderListRptViewDataAdapter()
            ' Here Order2 is still active, so March 4 to 6 has four lines. A start 500 ms past
            ' midnight of March 4 still counts N1's two lines, and so does the report count for
            ' Cafe with the same time.
            Assert.Equal(4, list.GetRecordCount(#3/4/2024#.AddMilliseconds(500), #3/6/2024#))
            ' Filter is SQL that each adapter adds to its count query, so it has to use that
            ' adapter's own alias for the table: T1, T2, T3, T5 or T10 below.
            list.Filter = "T5.[OrderNo] = 'N1'"
            Assert.Equal(2, list.GetRecordCount(#3/4/2024#, #3/6/2024#))
            Dim rpt As IOrderRptViewDataAdapter = Factory.GetOrderRptViewDataAdapter()
            Assert.Equal(2, rpt.GetRecordCount(s.Cafe, #3/4/2024#.AddMilliseconds(500)))
            rpt.Filter = "T2.[ProductDescription] = 'Bread'"
            Assert.Equal(1, rpt.GetRecordCount(s.Cafe, #3/4/2024#))

            Dim zero As IOrderZeroProductsDataAdapter = Factory.GetOrderZeroProductsDataAdapter()
            zero.Filter = "T3.[OrderNo] = 'N1'"
            ' With N1's ham quantity left as it is in this test, N1 has no zero lines and no
            ' shortage, so the counts filtered to N1 are 0. The other filtered counts are N1's two
            ' lines or its one order.
            Assert.Equal(0, zero.GetRecordCount(March5, March7))
            Dim noNA As IOrderZeroProductsNoNADataAdapter = Factory.GetOrderZeroProductsNoNADataAdapter()
            noNA.Filter = "T3.[OrderNo] = 'N1'"
            Assert.Equal(0, noNA.GetRecordCount(March5, March7))
            Dim search As ISearchOrderItemsDataAdapter = Factory.GetSearchOrderItemsDataAdapter()
            search.Filter = "T3.[OrderNo] = 'N1'"
            Assert.Equal(2, search.GetRecordCount("", "", March5, March7))
            Dim company As IOrderCompanyDataDateRangeDataAdapter = Factory.GetOrderCompanyDataDateRangeDataAdapter()
            company.Filter = "T1.[OrderNo] = 'N1'"
            Assert.Equal(1, company.GetRecordCount(March5, March7, s.Cafe))
            Dim range As IOrderDataDateRangeDataAdapter = Factory.GetOrderDataDateRangeDataAdapter()
            range.Filter = "T1.[OrderNo] = 'N1'"
            Assert.Equal(1, range.GetRecordCount(March5, March7))
            Dim details As IOrderDataDetailsDateRangeDataAdapter = Factory.GetOrderDataDetailsDateRangeDataAdapter()
            details.Filter = "T5.[OrderNo] = 'N1'"
            Assert.Equal(2, details.GetRecordCount(March5, March7))
            Dim report As IOrderReportDataAdapter = Factory.GetOrderReportDataAdapter()
            report.Filter = "T10.[ProductDescription] = 'Bread'"
            Assert.Equal(1, report.GetRecordCount(s.Order1))
            Dim byCompany As IOrderShortagesByCompanyDataAdapter = Factory.GetOrderShortagesByCompanyDataAdapter()
            byCompany.Filter = "T3.[OrderNo] = 'N1'"
            Assert.Equal(0, byCompany.GetRecordCount(March5, March7))
            Dim zeroValue As IOrdersZeroValueDataAdapter = Factory.GetOrdersZeroValueDataAdapter()
            zeroValue.Filter = "T1.[OrderNo] = 'N1'"
            Assert.Equal(1, zeroValue.GetRecordCount(March5, March7))
        End Using
    End Sub

End Class
