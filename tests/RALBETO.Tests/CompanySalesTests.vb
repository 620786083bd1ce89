Imports Xunit

''' <summary>
''' The sales reports over companies' orders (a group's sales, the government sales, the customer
''' sales summary and report, an order's lines for the call list): each adapter's filtered loads
''' with the totals it works out, its page and count, its fill from the fill parameters, and its
''' reader.
''' </summary>
Public Class CompanySalesTests

    ''' <summary>
    ''' March runs from midnight on 1 March to 23:59:59 on 31 March, so it takes orders A-1, A-2,
    ''' A-3 and A-5 and leaves out A-4 of 10 April.
    ''' </summary>
    Private Shared ReadOnly March As New DateTime(2024, 3, 1), EndOfMarch As New DateTime(2024, 3, 31, 23, 59, 59)

    ''' <summary>
    ''' Groups North (1) and South (2); Alpha and Gamma in North, Beta in South. Rump is sold by
    ''' weight (cost 5), Mince by the piece (cost 2). Orders 1 (Alpha, 1 March), 2 (Beta, 2 March),
    ''' 3 (Gamma, 3 March), 4 (Alpha, 10 April) and 5 (Alpha, 4 March, inactive).
    ''' </summary>
    Private Shared Sub PutSales(ByVal db As FreshDatabase)
        Dim eve As Integer = PutEmployee(db, "Eve", "Stone")
        Dim north As Integer = Put(db, "Group", "GroupName", "North", "GroupActive", 1)
        Dim south As Integer = Put(db, "Group", "GroupName", "South", "GroupActive", 1)
        Dim alpha As Integer = Put(db, "Company", "CompanyName", "Alpha", "GroupID", north, "CompanyTel", "9555 0101")
        Dim beta As Integer = Put(db, "Company", "CompanyName", "Beta", "GroupID", south)
        Dim gamma As Integer = Put(db, "Company", "CompanyName", "Gamma", "GroupID", north)
        Dim beef As Integer = Put(db, "ProductType", "ProductType", "Beef")
        Dim tray As Integer = Put(db, "ProductPackaging", "ProductPackaging", "Tray")
        Dim rump As Integer = Put(db, "Product", "ProductPLUCode", "100", "ProductDescription", "Rump", "ProductCost", 5, "ProductEANBarcode", 9300000000017L, "ProductTypeID", beef, "ProductPackagingID", tray, "CyhperType", "A")
        Dim mince As Integer = Put(db, "Product", "ProductPLUCode", "200", "ProductDescription", "Mince", "ProductCost", 2, "ProductTypeID", beef, "ProductPackagingID", tray, "CyhperType", "B")
        Dim orders As New List(Of Integer)
        ' Each entry holds a company, one time used as both the ordered and the checkout date, and
        ' the inactive flag; only the last, A-5, is inactive.
        For Each o As Object() In New Object()() {
                New Object() {alpha, "2024-03-01 10:00:00", 0}, New Object() {beta, "2024-03-02 10:00:00", 0},
                New Object() {gamma, "2024-03-03 10:00:00", 0}, New Object() {alpha, "2024-04-10 10:00:00", 0},
                New Object() {alpha, "2024-03-04 10:00:00", 1}}
            ' orders.Count is read before the add, so the numbers run A-1 to A-5 and orders(i)
            ' holds A-(i+1).
            orders.Add(Put(db, "Orders", "OrderNo", "A-" & (orders.Count + 1), "CompanyID", o(0), "EmployeeID", eve, "OrderedDate", o(1), "OrderCheckoutDate", o(1), "OrderInactive", o(2)))
        Next
        ' A-1's weighed Rump line has a price of 2.5 × 10 = 25 and a cost of 2.5 × 5 = 12.5, as
        ' the group sales expect.
        PutLine(db, orders(0), rump, True, 2.5, 1, 10)
        ' A-1's Mince line goes by quantity, with a price of 3 × 4 = 12 and a cost of 3 × 2 = 6,
        ' so A-1 totals 25 + 12 = 37.
        PutLine(db, orders(0), mince, False, 0, 3, 4)
        PutLine(db, orders(1), rump, True, 1, 1, 10)
        ' A-3's Mince line carries a weight of 0.5 though it is not weighed. Its price goes by
        ' quantity (2 × 4 = 8), while the summary still adds the 0.5 to the order's weight.
        PutLine(db, orders(2), mince, False, 0.5, 2, 4)
        PutLine(db, orders(3), rump, True, 1, 1, 10)
        ' Order A-5 is inactive. The group, government and summary reports keep its line, and the
        ' report view filtered by company name drops it.
        PutLine(db, orders(4), mince, False, 0, 1, 4)
    End Sub

    Private Shared Sub PutLine(ByVal db As FreshDatabase, ByVal orderID As Integer, ByVal productID As Integer, ByVal weightBased As Boolean, ByVal weight As Double, ByVal quantity As Double, ByVal price As Double)
        ' The quantity goes into both quantity columns. The item type is KG for a weighed line and
        ' EA otherwise, which the call list reads back.
        Put(db, "OrdersDetails", "OrderID", orderID, "ProductID", productID, "OrderItemWeightBased", weightBased, "OrderItemWeight", weight,
            "OrderItemQuantity", quantity, "ItemQuantity", quantity, "ItemUnitPrice", price, "OrderItemType", If(weightBased, "KG", "EA"))
    End Sub

    ''' <summary>
    ''' Each row's values of the columns (amounts without trailing zeros), joined with spaces, the
    ''' rows sorted and joined with "|".
    ''' </summary>
    Private Shared Function Rows(ByVal table As DataTable, ByVal ParamArray columns() As String) As String
        ' Sorting ordinally lets each assertion ignore the order the adapter returns rows in; a
        ' test that indexes a row directly still depends on that order.
        Return String.Join("|", table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", columns.Select(Function(c) Text(r(c))))).OrderBy(Function(s) s, StringComparer.Ordinal))
    End Function

    Private Shared Function Text(ByVal value As Object) As String
        ' Decimals print with up to four places and no trailing zeros, so 12.5000 reads 12.5 and
        ' 25.0000 reads 25. Anything else, such as the Long barcode, goes through the invariant
        ' culture.
        If TypeOf value Is Decimal Then Return CDec(value).ToString("0.####", Globalization.CultureInfo.InvariantCulture)
        Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub CompanyGroupSalesLoads()
        Using db As New FreshDatabase()
            PutSales(db)
            Dim adapter As ICompanyGroupSalesDataAdapter = New SimpleDataAdapterFactory().GetCompanyGroupSalesDataAdapter()

            ' Price and cost go by weight for a weighed line, by quantity for the others.
            Dim north As New CompanyGroupSalesDataSet()
            ' Group 1 is North, so Alpha's and Gamma's lines from March come back, inactive A-5
            ' included, while Beta's A-2 and April's A-4 do not.
            adapter.Fill(north, March, EndOfMarch, 1)
            Assert.Equal("A-1 Alpha Mince 12 6|A-1 Alpha Rump 25 12.5|A-3 Gamma Mince 8 4|A-5 Alpha Mince 4 2",
                         Rows(north.OrdersDetails, "OrderNo", "CompanyName", "ProductDescription", "ItemTotalPrice", "ItemtotalCost"))
            ' Only Alpha has a phone number, so this line relies on the first row the fill returns
            ' being one of Alpha's. The group name and employee are the same on every North row.
            Assert.Equal("North Eve Stone 9555 0101", String.Join(" ", north.OrdersDetails(0).GroupName, north.OrdersDetails(0).EmployeeFirstName, north.OrdersDetails(0).EmployeeLastName, north.OrdersDetails(0).CompanyTel))

            Dim page As New CompanyGroupSalesDataSet()
            ' The two numbers act as rows skipped and most rows kept: skipping 1 of the 4 North
            ' lines and keeping up to 2 gives 2.
            adapter.FillPage(page, March, EndOfMarch, 1, 1, 2)
            Assert.Equal(2, page.OrdersDetails.Count)
            ' The count takes the same dates and group as Fill. It gives 4 lines for North, and 1
            ' for South, whose only March line is A-2's Rump.
            Assert.Equal(4, adapter.GetRecordCount(March, EndOfMarch, 1))
            Assert.Equal(1, adapter.GetRecordCount(March, EndOfMarch, 2))

            ' Going by the fill parameters into a plain DataSet still fills a table named
            ' OrdersDetails, here with South's single line.
            Assert.Equal("A-2 Rump", Rows(FillPlain(adapter, March, EndOfMarch, 2).Tables("OrdersDetails"), "OrderNo", "ProductDescription"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyGroupSalesReader()
        Using db As New FreshDatabase()
            PutSales(db)
            Using reader As New CompanyGroupSalesDataReader()
                ' The reader takes the same dates and group as the adapter and yields the same
                ' South order.
                Assert.Equal(New String() {"A-2"}, DeliveryRows.Column(reader.Open(March, EndOfMarch, 2), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub GovermentSalesLoads()
        Using db As New FreshDatabase()
            PutSales(db)
            Dim adapter As IGovermentSalesDataAdapter = New SimpleDataAdapterFactory().GetGovermentSalesDataAdapter()

            Dim north As New GovermentSalesDataSet()
            adapter.Fill(north, March, EndOfMarch, 1)
            ' Here each line keeps its product's PLU code and its unit price as put, 10 for Rump
            ' and 4 for Mince, rather than a line total.
            Assert.Equal("A-1 Alpha 100 10|A-1 Alpha 200 4|A-3 Gamma 200 4|A-5 Alpha 200 4",
                         Rows(north.OrdersDetails, "OrderNo", "CompanyName", "ProductPLUCode", "ItemUnitPrice"))

            Dim page As New GovermentSalesDataSet()
            ' Skipping 3 of the 4 North lines leaves 1, even though up to 5 are asked for.
            adapter.FillPage(page, March, EndOfMarch, 1, 3, 5)
            Assert.Equal(1, page.OrdersDetails.Count)
            Assert.Equal(4, adapter.GetRecordCount(March, EndOfMarch, 1))

            Assert.Equal("A-2 Beta", Rows(FillPlain(adapter, March, EndOfMarch, 2).Tables("OrdersDetails"), "OrderNo", "CompanyName"))
        End Using
    End Sub

    <Fact>
    Public Sub GovermentSalesReader()
        Using db As New FreshDatabase()
            PutSales(db)
            Using reader As New GovermentSalesDataReader()
                Assert.Equal(New String() {"A-2"}, DeliveryRows.Column(reader.Open(March, EndOfMarch, 2), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CustomerSaleSummaryLoads()
        Using db As New FreshDatabase()
            PutSales(db)
            Dim adapter As ICustomerSaleSummaryDataAdapter = New SimpleDataAdapterFactory().GetCustomerSaleSummaryDataAdapter()

            ' An order's cost adds up its lines' prices; its weight adds up every line's weight.
            Dim march As New CustomerSaleSummaryDataSet()
            ' VB names ignore case, so the local march hides the shared March field; the date
            ' therefore has to be named through the class.
            adapter.Fill(march, CompanySalesTests.March, EndOfMarch)
            Assert.Equal("A-1 Alpha 37 2.5|A-2 Beta 10 1|A-3 Gamma 8 0.5|A-5 Alpha 4 0",
                         Rows(march.Orders, "OrderNo", "CompanyName", "OrderTotalCost", "OrderTotalWeight"))

            Dim page As New CustomerSaleSummaryDataSet()
            ' With no group, skipping 1 of the 4 March orders and keeping 2 gives A-2 and A-3.
            adapter.FillPage(page, CompanySalesTests.March, EndOfMarch, 1, 2)
            Assert.Equal("A-2|A-3", Rows(page.Orders, "OrderNo"))
            Assert.Equal(4, adapter.GetRecordCount(CompanySalesTests.March, EndOfMarch))

            ' April holds only A-4, whose one weighed Rump line comes to 1 × 10 = 10.
            Assert.Equal("A-4 10", Rows(FillPlain(adapter, New DateTime(2024, 4, 1), New DateTime(2024, 4, 30)).Tables("Orders"), "OrderNo", "OrderTotalCost"))
        End Using
    End Sub

    <Fact>
    Public Sub CustomerSaleSummaryReader()
        Using db As New FreshDatabase()
            PutSales(db)
            Using reader As New CustomerSaleSummaryDataReader()
                Assert.Equal(New String() {"A-4"}, DeliveryRows.Column(reader.Open(New DateTime(2024, 4, 1), New DateTime(2024, 4, 30)), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CustomerSalesRptViewLoads()
        Using db As New FreshDatabase()
            PutSales(db)
            Dim adapter As ICustomerSalesRptViewDataAdapter = New SimpleDataAdapterFactory().GetCustomerSalesRptViewDataAdapter()

            ' Only active orders, of companies whose name holds the text.
            Dim alpha As New CustomerSalesRptViewDataSet()
            ' The text matches without regard to case, so alp finds Alpha. Alpha's March orders
            ' are A-1 and the inactive A-5, so only A-1 stays.
            adapter.Fill(alpha, "alp", March, EndOfMarch)
            Assert.Equal("A-1 Alpha 37 2.5", Rows(alpha.Orders, "OrderNo", "CompanyName", "OrderTotalCost", "OrderTotalWeight"))
            Dim all As New CustomerSalesRptViewDataSet()
            ' An empty text matches every company, giving all three active March orders.
            adapter.Fill(all, "", March, EndOfMarch)
            Assert.Equal("A-1|A-2|A-3", Rows(all.Orders, "OrderNo"))

            Dim page As New CustomerSalesRptViewDataSet()
            ' All three names hold an a, so the text matches A-1, A-2 and A-3; skipping 2 and
            ' keeping up to 2 leaves A-3.
            adapter.FillPage(page, "a", March, EndOfMarch, 2, 2)
            Assert.Equal("A-3", Rows(page.Orders, "OrderNo"))
            ' Beta and Gamma hold only a lowercase a, so a count of 3 for A shows the count
            ' matches case the same way the fill does.
            Assert.Equal(3, adapter.GetRecordCount("A", March, EndOfMarch))
            Assert.Equal(1, adapter.GetRecordCount("Gam", March, EndOfMarch))

            ' Lowercase beta still finds Beta, giving A-2's Rump line at 1 × 10 = 10.
            Assert.Equal("A-2 10", Rows(FillPlain(adapter, "beta", March, EndOfMarch).Tables("Orders"), "OrderNo", "OrderTotalCost"))
        End Using
    End Sub

    <Fact>
    Public Sub CustomerSalesRptViewReader()
        Using db As New FreshDatabase()
            PutSales(db)
            Using reader As New CustomerSalesRptViewDataReader()
                Assert.Equal(New String() {"A-1"}, DeliveryRows.Column(reader.Open("Alpha", March, EndOfMarch), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DailyCallsOrderDetailsViewLoads()
        Using db As New FreshDatabase()
            PutSales(db)
            Dim adapter As IDailyCallsOrderDetailsViewDataAdapter = New SimpleDataAdapterFactory().GetDailyCallsOrderDetailsViewDataAdapter()

            Dim first As New DailyCallsOrderDetailsViewDataSet()
            ' Order ID 1 is A-1, with 25 for the weighed Rump and 3 × 4 = 12 for the Mince. Mince
            ' was put without a barcode and reads back as 0.
            adapter.Fill(first, 1)
            Assert.Equal("100 9300000000017 A Beef Tray KG 25|200 0 B Beef Tray EA 12",
                         Rows(first.OrdersDetails, "ProductPLUCode", "ProductEANBarcode", "CyhperType", "ProductType", "ProductPackaging", "OrderItemType", "ItemTotalPrice"))

            ' Order 0 lists the lines of every order.
            Dim page As New DailyCallsOrderDetailsViewDataSet()
            adapter.FillPage(page, 0, 2, 3)
            Assert.Equal(3, page.OrdersDetails.Count)
            Assert.Equal(2, adapter.GetRecordCount(1))
            ' Order 0 counts every line of all five orders with no date or active filter, which
            ' makes 6.
            Assert.Equal(6, adapter.GetRecordCount(0))

            ' Order 3 is A-3, whose only line is Mince.
            Assert.Equal("Mince", Rows(FillPlain(adapter, 3).Tables("OrdersDetails"), "ProductDescription"))
        End Using
    End Sub

    <Fact>
    Public Sub DailyCallsOrderDetailsViewReader()
        Using db As New FreshDatabase()
            PutSales(db)
            Using reader As New DailyCallsOrderDetailsViewDataReader()
                Assert.Equal(New String() {"Rump"}, DeliveryRows.Column(reader.Open(2), "ProductDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DailyCallsOrderDetailsViewTakesASixDigitOrder()
        Using db As New FreshDatabase()
            PutSales(db)
            ' The order ID of 100000 is set explicitly, so the fill, count and reader below must
            ' find an order number six digits long. No checkout date or inactive flag is given.
            Dim big As Integer = Put(db, "Orders", "OrderID", 100000, "OrderNo", "A-100000", "CompanyID", 1, "EmployeeID", 1, "OrderedDate", "2024-03-05 10:00:00")
            ' Product 2 is Mince, as the asserted description shows, so quantity 2 at 4 gives a
            ' total of 8.
            PutLine(db, big, 2, False, 0, 2, 4)
            Dim adapter As IDailyCallsOrderDetailsViewDataAdapter = New SimpleDataAdapterFactory().GetDailyCallsOrderDetailsViewDataAdapter()

            Dim lines As New DailyCallsOrderDetailsViewDataSet()
            adapter.Fill(lines, big)
            Assert.Equal("Mince 8", Rows(lines.OrdersDetails, "ProductDescription", "ItemTotalPrice"))
            Assert.Equal(1, adapter.GetRecordCount(big))
            Using reader As New DailyCallsOrderDetailsViewDataReader()
                Assert.Equal(New String() {"Mince"}, DeliveryRows.Column(reader.Open(big), "ProductDescription"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Each report's count goes by its Filter and by dates without milliseconds, as its fill does:
    ''' a start at 10:00:00.5 on 1 March keeps that day's 10 o'clock order in both.
    ''' </summary>
    <Fact>
    Public Sub SalesCountsMatchTheFilteredFills()
        Using db As New FreshDatabase()
            PutSales(db)
            ' This start is half a second past A-1's 10:00:00. Were the milliseconds kept, the
            ' Alpha summary would give only A-5 and a count of 1.
            Dim start As New DateTime(2024, 3, 1, 10, 0, 0, 500)
            Dim factory As New SimpleDataAdapterFactory()

            Dim summary As ICustomerSaleSummaryDataAdapter = factory.GetCustomerSaleSummaryDataAdapter()
            ' The filter names columns by the table aliases of each adapter's query. T2 carries
            ' the company name here, while the report below puts the order number under T1.
            summary.Filter = "T2.[CompanyName] = 'Alpha'"
            Dim alpha As New CustomerSaleSummaryDataSet()
            summary.Fill(alpha, start, EndOfMarch)
            Assert.Equal("A-1|A-5", Rows(alpha.Orders, "OrderNo"))
            ' The count applies the same Filter, so Alpha's A-1 and the inactive A-5 make 2.
            Assert.Equal(2, summary.GetRecordCount(start, EndOfMarch))

            Dim report As ICustomerSalesRptViewDataAdapter = factory.GetCustomerSalesRptViewDataAdapter()
            report.Filter = "T1.[OrderNo] = 'A-1'"
            Dim first As New CustomerSalesRptViewDataSet()
            report.Fill(first, "", start, EndOfMarch)
            Assert.Equal("A-1", Rows(first.Orders, "OrderNo"))
            Assert.Equal(1, report.GetRecordCount("", start, EndOfMarch))

            Dim group As ICompanyGroupSalesDataAdapter = factory.GetCompanyGroupSalesDataAdapter()
            ' ProductID 2 is Mince, so North's March Mince lines remain: A-1, A-3 and the inactive
            ' A-5.
            group.Filter = "T1.[ProductID] = 2"
            Dim north As New CompanyGroupSalesDataSet()
            group.Fill(north, start, EndOfMarch, 1)
            Assert.Equal("A-1|A-3|A-5", Rows(north.OrdersDetails, "OrderNo"))
            Assert.Equal(3, group.GetRecordCount(start, EndOfMarch, 1))

            Dim goverment As IGovermentSalesDataAdapter = factory.GetGovermentSalesDataAdapter()
            goverment.Filter = "T1.[ProductID] = 2"
            Dim sold As New GovermentSalesDataSet()
            goverment.Fill(sold, start, EndOfMarch, 1)
            Assert.Equal("A-1|A-3|A-5", Rows(sold.OrdersDetails, "OrderNo"))
            Assert.Equal(3, goverment.GetRecordCount(start, EndOfMarch, 1))
        End Using
    End Sub

    ''' <summary>
    ''' A line added to order A-2 in the caller's open transaction counts in that order's total,
    ''' as the order itself is read through that transaction.
    ''' </summary>
    <Fact>
    Public Sub CustomerSalesTotalsReadInTheCallersTransaction()
        Using db As New FreshDatabase()
            PutSales(db)
            Using conn As IDbConnection = Configuration.GetConnection()
                conn.Open()
                Using transaction As IDbTransaction = conn.BeginTransaction()
                    Using cmd As IDbCommand = conn.CreateCommand()
                        ' The line goes into A-2 (order ID 2) inside the open transaction and is
                        ' not committed. It adds 1 × 4 for a non-weighed Mince, so A-2 should
                        ' total 10 + 4 = 14.
                        cmd.CommandText = "INSERT INTO [OrdersDetails] ([OrderID], [ProductID], [InPickingList], [OrderItemWeightBased], [OrderItemType], [ItemUnitPrice], [ItemQuantity], [OrderItemQuantity], [OrderItemWeight], [ProductPick], [PriceChangeReason], [OrderItemNote]) VALUES (2, 2, 0, 0, 'EA', 4, 1, 1, 0, 0, '', '')"
                        cmd.ExecuteNonQuery()
                    End Using

                    Dim summary As New CustomerSaleSummaryDataAdapter()
                    ' Given the caller's transaction, the fill reads the order and its lines
                    ' through it, so the uncommitted line counts.
                    summary.Transaction = transaction
                    Dim orders As New CustomerSaleSummaryDataSet()
                    summary.Fill(orders, March, EndOfMarch)
                    ' Only A-2 changes, from 10 to 14; the other totals match the plain summary
                    ' fill.
                    Assert.Equal("A-1 37|A-2 14|A-3 8|A-5 4", Rows(orders.Orders, "OrderNo", "OrderTotalCost"))

                    Dim report As New CustomerSalesRptViewDataAdapter()
                    report.Transaction = transaction
                    Dim beta As New CustomerSalesRptViewDataSet()
                    report.Fill(beta, "beta", March, EndOfMarch)
                    ' The report view sees the same uncommitted line, giving A-2 at 14.
                    Assert.Equal("A-2 14", Rows(beta.Orders, "OrderNo", "OrderTotalCost"))
                End Using
            End Using
        End Using
    End Sub

End Class
