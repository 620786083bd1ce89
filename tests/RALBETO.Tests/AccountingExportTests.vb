Imports System.Collections.Generic
Imports Xunit

''' <summary>
''' The accounting exports: each adapter's loads through the factory and each reader's Open, on
''' March's orders of two companies (Alpha in group North, Beta in group South and marked 'Y' in
''' CompanyCustomText5), with one order of April outside the range and one March order of Alpha
''' without lines. Lines: A-1 Rump 2.5 kg at 10 and 3 Mince at 4; A-2 (Beta) Rump 1 kg at 10;
''' A-3 2 Mince at 5 and Scotch 2 kg at 20; A-4 (April) Rump 1 kg at 10.
''' </summary>
Public Class AccountingExportTests

    ''' <summary>
    ''' The range runs from midnight on 1 March to 23:59:59 on 31 March, so A-5 on 4 March is inside
    ''' it and A-4 on 10 April is outside. End is bracketed because it is a Visual Basic keyword.
    ''' </summary>
    Private Shared ReadOnly Start As New DateTime(2024, 3, 1)
    Private Shared ReadOnly [End] As New DateTime(2024, 3, 31, 23, 59, 59)
    ''' <summary>
    ''' Each key is 1 because the fixture expects generated keys to run 1, 2, 3 in insertion order,
    ''' and Alpha, North, Rump and Steaks are each the first row put into their table.
    ''' </summary>
    Private Const Alpha As Integer = 1, North As Integer = 1, Rump As Integer = 1, Steaks As Integer = 1

    ''' <summary>Puts one row in place: the columns and their values in pairs, the values as parameters.</summary>
    Private Shared Sub Put(ByVal db As FreshDatabase, ByVal table As String, ByVal ParamArray pairs() As Object)
        ' Pairs alternate column name and value, so an odd count fails at pairs(i + 1). Parameter
        ' names come from values.Count before each add, giving @p0, @p1 and so on in step with the
        ' values array.
        Dim columns As New List(Of String), names As New List(Of String), values As New List(Of Object)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            ' Column and table names are bracketed because some tables used here, such as Group
            ' and Orders, share their names with SQL keywords.
            columns.Add("[" & CStr(pairs(i)) & "]")
            names.Add("@p" & values.Count)
            values.Add(pairs(i + 1))
        Next
        db.Execute("INSERT INTO [" & table & "] (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", names) & ")", values.ToArray())
    End Sub

    ''' <summary>
    ''' customText5 is an Object so that DBNull.Value can be stored as well as 'Y' or 'N'. The
    ''' remaining columns get fixed filler values so that every row has them set.
    ''' </summary>
    Private Shared Sub PutCompany(ByVal db As FreshDatabase, ByVal code As String, ByVal name As String, ByVal customText5 As Object, ByVal groupID As Integer)
        Put(db, "Company", "CompanyCode", code, "CompanyName", name, "CompanyCustomText5", customText5, "GroupID", groupID,
            "CompanyTruckRunNo", 3, "CompanyDeliveryPriority", 0, "CompanyTerminalNo", 0, "CompanyPricingLevel", 1, "CompanyInactive", 0,
            "CompanyAddress", "", "CompanyWebsite", "", "SuburbID", 1, "StateID", 1)
    End Sub

    ''' <summary>
    ''' The pairs go into a list because twenty price-level columns are appended after the fixed
    ''' ones.
    ''' </summary>
    Private Shared Sub PutProduct(ByVal db As FreshDatabase, ByVal plu As String, ByVal description As String, ByVal weightBased As Boolean, ByVal productGroupID As Integer)
        Dim pairs As New List(Of Object)(New Object() {"ProductPLUCode", plu, "ProductDescription", description, "ProductWeightBased", weightBased,
            "SpecieCode", 1, "ProductGroupID", productGroupID, "ProductInactive", 0, "ProductEANBarcode", 0, "ProductAccountingCode", "",
            "ProductPrice", 0, "ProductTypeID", 1, "ProductPackagingID", 1, "CyhperType", "A"})
        ' This adds PriceLvl1 through PriceLvl20, each set to 0.
        For level As Integer = 1 To 20
            pairs.AddRange(New Object() {"PriceLvl" & level, 0})
        Next
        Put(db, "Product", pairs.ToArray())
    End Sub

    ''' <summary>
    ''' The checkout text fills both OrderCheckoutDate and OrderedDate, so the order's place in the
    ''' March range is the same whichever date a query reads. The account ID is "INV-" plus the
    ''' number, for example INV-A-1.
    ''' </summary>
    Private Shared Sub PutOrder(ByVal db As FreshDatabase, ByVal orderNo As String, ByVal companyID As Integer, ByVal checkout As String)
        Put(db, "Orders", "OrderNo", orderNo, "CompanyID", companyID, "OrderCheckoutDate", checkout, "OrderedDate", checkout, "EmployeeID", 1,
            "OrderAccountID", "INV-" & orderNo, "OrderNote", "", "OrderInstructions", "", "OrderDelivery", 0, "OrderPickup", 0,
            "OrderPackaged", 1, "OrderHalfPackaged", 0, "OrderInactive", 0, "OrderReady", 1, "OrderExported", 0)
    End Sub

    ''' <summary>
    ''' quantity is written to both OrderItemQuantity and ItemQuantity. On a weight-based line the
    ''' expected totals come from weight times price, as in Rump at 2.5 kg and 10 giving 25. On
    ''' other lines they come from quantity times price, as in 3 Mince at 4 giving 12.
    ''' </summary>
    Private Shared Sub PutLine(ByVal db As FreshDatabase, ByVal orderID As Integer, ByVal productID As Integer, ByVal weight As Double, ByVal quantity As Double, ByVal weightBased As Boolean, ByVal price As Double)
        Put(db, "OrdersDetails", "OrderID", orderID, "ProductID", productID, "OrderItemWeight", weight, "OrderItemQuantity", quantity,
            "OrderItemWeightBased", weightBased, "ItemUnitPrice", price, "ItemQuantity", quantity, "InPickingList", 0, "OrderItemType", "",
            "ProductPick", 0, "PriceChangeReason", "", "OrderItemNote", "")
    End Sub

    ''' <summary>
    ''' Builds a new database for each test. The adapters and readers are never handed db, so each
    ''' test only keeps it open through its Using block and disposes it at the end.
    ''' </summary>
    Private Shared Function Sales() As FreshDatabase
        Dim db As New FreshDatabase()
        Put(db, "Employee", "EmployeeFirstName", "Ann", "EmployeeLastName", "Lee", "EmployeeMaster", 0, "EmployeeCode", 1, "EmployeePassword", "",
            "EmployeePhone", "", "EmployeeNote", "", "EmployeeDomainUser", "", "EmployeeInactive", 0, "EmployeePositionID", 1)
        Put(db, "Group", "GroupName", "North", "GroupActive", 1)
        Put(db, "Group", "GroupName", "South", "GroupActive", 1)
        ' The code "C1" is stored with two trailing spaces, and the exports are expected to return
        ' it as "C1".
        PutCompany(db, "C1  ", "Alpha", "N", 1)
        PutCompany(db, "C2", "Beta", "Y", 2)
        Put(db, "Specie", "SpecieDescription", "Beef", "SpecieActive", 1)
        Put(db, "ProductGroup", "ProductGroupDescription", "Steaks", "ProductGroupActive", 1)
        Put(db, "ProductGroup", "ProductGroupDescription", "Mince", "ProductGroupActive", 1)
        PutProduct(db, "100", "Rump", True, 1)
        PutProduct(db, "200", "Mince", False, 2)
        PutProduct(db, "300", "Scotch", True, 1)
        ' Orders get IDs 1 to 5 in this order. A-4 falls in April, and A-5 is in March but never
        ' gets a line, so it has no cost.
        PutOrder(db, "A-1", 1, "2024-03-01 10:00:00")
        PutOrder(db, "A-2", 2, "2024-03-02 10:00:00")
        PutOrder(db, "A-3", 1, "2024-03-03 10:00:00")
        PutOrder(db, "A-4", 1, "2024-04-10 10:00:00")
        PutOrder(db, "A-5", 1, "2024-03-04 10:00:00")
        ' Each call gives the order ID, product ID, weight, quantity, whether the line is
        ' weight-based, and unit price. Mince lines carry weight 0.
        PutLine(db, 1, 1, 2.5, 1, True, 10)
        PutLine(db, 1, 2, 0, 3, False, 4)
        PutLine(db, 2, 1, 1, 1, True, 10)
        PutLine(db, 3, 2, 0, 2, False, 5)
        PutLine(db, 3, 3, 2, 1, True, 20)
        PutLine(db, 4, 1, 1, 1, True, 10)
        Return db
    End Function

    ''' <summary>The OrderNo of each row, joined with commas, in the table's order.</summary>
    Private Shared Function OrderNos(ByVal table As DataTable) As String
        Dim list As New List(Of String)
        For Each row As DataRow In table.Rows
            ' CStr throws on a DBNull OrderNo, so every row compared here must have one.
            list.Add(CStr(row("OrderNo")))
        Next
        Return String.Join(",", list)
    End Function

    ''' <summary>Reads every row of a reader's Open: the column's values, joined with commas.</summary>
    Private Shared Function Column(ByVal reader As IDataReader, ByVal name As String) As String
        Dim list As New List(Of String)
        ' The reader handed in is disposed here, so a caller can pass reader.Open(...) straight
        ' in. Convert.ToString turns a DBNull value into an empty string.
        Using reader
            While reader.Read()
                list.Add(Convert.ToString(reader(name)))
            End While
        End Using
        Return String.Join(",", list)
    End Function

    ' AccountingExport: March's orders that cost something, priced and weighed from their lines.

    <Fact>
    Public Sub AccountingExportFillPricesTheOrdersThatCostSomething()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportDataSet()
            ' Call is needed in Visual Basic to invoke a method directly on a New expression.
            Call New SimpleDataAdapterFactory().GetAccountingExportDataAdapter().Fill(ds, Start, [End])
            ' A-5 is left out because it has no lines and so costs nothing. A-4 is left out
            ' because it falls outside the range.
            Assert.Equal("A-1,A-2,A-3", OrderNos(ds.Orders))
            ' A-1's cost is 2.5 kg × 10 + 3 × 4 = 25 + 12 = 37. Its weight is 2.5 because the
            ' Mince line weighs 0.
            Assert.Equal(37D, ds.Orders(0).OrderTotalCost)
            Assert.Equal(2.5D, ds.Orders(0).OrderTotalWeight)
            Assert.Equal("C1", ds.Orders(0).CompanyCode)
            Assert.Equal("Ann", ds.Orders(0).EmployeeFirstName)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportDataAdapter()
            ' Order exists only on the concrete adapter, so the interface is cast back to it. An
            ' attribute given without a second argument sorts ascending, going by the other paging
            ' expectations.
            CType(adapter, AccountingExportDataAdapter).Order.Add(New AccountingExportDataAdapter.OrderAttribute(AccountingExportDataAdapter.Attribute.OrderNo))
            Dim ds As New AccountingExportDataSet()
            ' Skips one row and takes two. In ascending OrderNo that leaves A-2 and A-3 after A-1.
            adapter.FillPage(ds, Start, [End], 1, 2)
            Assert.Equal("A-2,A-3", OrderNos(ds.Orders))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGetRecordCountCountsEveryOrderInTheRange()
        Using db As FreshDatabase = Sales()
            ' The count is 4 because it includes A-5, which has no lines and is missing from Fill.
            Assert.Equal(4, New SimpleDataAdapterFactory().GetAccountingExportDataAdapter().GetRecordCount(Start, [End]))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportReaderOpenReadsTheOrdersInTheRange()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportDataReader()
                ' Open returns A-5 as well, even though it has no lines.
                Assert.Equal("A-1,A-2,A-3,A-5", Column(reader.Open(Start, [End]), "OrderNo"))
            End Using
        End Using
    End Sub

    ' AccountingExport2: the same, leaving out the companies marked 'Y'.

    <Fact>
    Public Sub AccountingExport2FillLeavesOutTheMarkedCompanies()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExport2DataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExport2DataAdapter().Fill(ds, Start, [End])
            ' A-2 belongs to Beta, whose CompanyCustomText5 is 'Y', so it is dropped along with
            ' A-5 and A-4.
            Assert.Equal("A-1,A-3", OrderNos(ds.Orders))
            ' Row 1 is A-3, whose cost is 2 × 5 + 2 kg × 20 = 10 + 40 = 50. Its weight is 0 + 2 =
            ' 2.
            Assert.Equal(50D, ds.Orders(1).OrderTotalCost)
            Assert.Equal(2D, ds.Orders(1).OrderTotalWeight)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExport2FillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExport2DataAdapter = New SimpleDataAdapterFactory().GetAccountingExport2DataAdapter()
            ' False sorts descending. The expected A-3 is the second of A-5, A-3, A-1, which are
            ' the three orders GetRecordCount counts, in descending OrderNo.
            CType(adapter, AccountingExport2DataAdapter).Order.Add(New AccountingExport2DataAdapter.OrderAttribute(AccountingExport2DataAdapter.Attribute.OrderNo, False))
            Dim ds As New AccountingExport2DataSet()
            adapter.FillPage(ds, Start, [End], 1, 1)
            Assert.Equal("A-3", OrderNos(ds.Orders))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExport2GetRecordCountLeavesOutTheMarkedCompanies()
        Using db As FreshDatabase = Sales()
            ' Three orders are counted: A-1, A-3 and A-5. Beta's A-2 is excluded by the mark, and
            ' A-4 by the date.
            Assert.Equal(3, New SimpleDataAdapterFactory().GetAccountingExport2DataAdapter().GetRecordCount(Start, [End]))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExport2ReaderOpenLeavesOutTheMarkedCompanies()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExport2DataReader()
                Assert.Equal("A-1,A-3,A-5", Column(reader.Open(Start, [End]), "OrderNo"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExport2TakesTheCompaniesWithNoMark()
        Using db As FreshDatabase = Sales()
            ' Gamma becomes company 3 with a NULL mark. Its order A-6 gets ID 6, and its single
            ' Rump line goes on that order.
            PutCompany(db, "C3", "Gamma", DBNull.Value, 1)
            PutOrder(db, "A-6", 3, "2024-03-05 10:00:00")
            PutLine(db, 6, 1, 1, 1, True, 10)
            Dim ds As New AccountingExport2DataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExport2DataAdapter().Fill(ds, Start, [End])
            ' A NULL CompanyCustomText5 does not count as the 'Y' mark, so A-6 is kept alongside
            ' Alpha's orders.
            Assert.Equal("A-1,A-3,A-6", OrderNos(ds.Orders))
            Using reader As New AccountingExportProduct2DataReader()
                Assert.Equal("A-1,A-1,A-3,A-3,A-6", Column(reader.Open(Start, [End]), "OrderNo"))
            End Using
        End Using
    End Sub

    ' AccountingExportGroup: the orders of the companies in one group.

    <Fact>
    Public Sub AccountingExportGroupFillTakesTheGroupsOrders()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportGroupDataSet()
            ' North is group 1, which holds only Alpha, so only Alpha's orders are returned.
            Call New SimpleDataAdapterFactory().GetAccountingExportGroupDataAdapter().Fill(ds, Start, [End], North)
            ' Unlike AccountingExport's Fill, this one is expected to keep A-5 even though it has
            ' no lines.
            Assert.Equal("A-1,A-3,A-5", OrderNos(ds.Orders))
            Assert.Equal("North", ds.Orders(0).GroupName)
            Assert.Equal(37D, ds.Orders(0).OrderTotalCost)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGroupFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportGroupDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportGroupDataAdapter()
            CType(adapter, AccountingExportGroupDataAdapter).Order.Add(New AccountingExportGroupDataAdapter.OrderAttribute(AccountingExportGroupDataAdapter.Attribute.OrderNo, False))
            Dim ds As New AccountingExportGroupDataSet()
            ' In descending OrderNo the group's orders run A-5, A-3, A-1. Skipping one and taking
            ' one gives A-3.
            adapter.FillPage(ds, Start, [End], North, 1, 1)
            Assert.Equal("A-3", OrderNos(ds.Orders))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGroupGetRecordCountCountsTheGroupsOrders()
        Using db As FreshDatabase = Sales()
            Assert.Equal(3, New SimpleDataAdapterFactory().GetAccountingExportGroupDataAdapter().GetRecordCount(Start, [End], North))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGroupReaderOpenReadsTheGroupsOrders()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportGroupDataReader()
                Assert.Equal("A-1,A-3,A-5", Column(reader.Open(Start, [End], North), "OrderNo"))
            End Using
        End Using
    End Sub

    ' AccountingExportProduct: every line in the range, priced by weight or by quantity.

    <Fact>
    Public Sub AccountingExportProductFillPricesEveryLine()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportProductDataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExportProductDataAdapter().Fill(ds, Start, [End])
            ' There are five lines in March: two on A-1, one on A-2 and two on A-3. A-4's line
            ' falls in April.
            Assert.Equal("A-1,A-1,A-2,A-3,A-3", OrderNos(ds.OrdersDetails))
            ' Rump is weight-based, so 2.5 kg × 10 = 25. Mince is priced by quantity, so 3 × 4 =
            ' 12.
            Assert.Equal(25D, ds.OrdersDetails(0).ItemTotalPrice)
            Assert.Equal(12D, ds.OrdersDetails(1).ItemTotalPrice)
            Assert.Equal("Beef", ds.OrdersDetails(0).SpecieDescription)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportProductDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportProductDataAdapter()
            CType(adapter, AccountingExportProductDataAdapter).Order.Add(New AccountingExportProductDataAdapter.OrderAttribute(AccountingExportProductDataAdapter.Attribute.OrderNo, False))
            CType(adapter, AccountingExportProductDataAdapter).Order.Add(New AccountingExportProductDataAdapter.OrderAttribute(AccountingExportProductDataAdapter.Attribute.ProductPLUCode))
            Dim ds As New AccountingExportProductDataSet()
            ' Sorted by OrderNo descending and then PLU ascending, the lines run A-3/200, A-3/300,
            ' A-2/100 and so on. Skipping one and taking two gives A-3/300 and then A-2/100.
            adapter.FillPage(ds, Start, [End], 1, 2)
            Assert.Equal("A-3,A-2", OrderNos(ds.OrdersDetails))
            Assert.Equal("300", ds.OrdersDetails(0).ProductPLUCode)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductGetRecordCountCountsEveryLine()
        Using db As FreshDatabase = Sales()
            Assert.Equal(5, New SimpleDataAdapterFactory().GetAccountingExportProductDataAdapter().GetRecordCount(Start, [End]))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductReaderOpenTakesTheFilter()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportProductDataReader()
                ' The filter is SQL text added to the reader's own query and uses its table alias.
                ' Only weight-based products pass it: Rump on A-1 and A-2, and Scotch on A-3.
                reader.Filter = "T2.[ProductWeightBased] = 1"
                Assert.Equal("100,100,300", Column(reader.Open(Start, [End]), "ProductPLUCode"))
            End Using
        End Using
    End Sub

    ' AccountingExportProduct2: the lines of the companies not marked 'Y'.

    <Fact>
    Public Sub AccountingExportProduct2FillLeavesOutTheMarkedCompanies()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportProduct2DataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExportProduct2DataAdapter().Fill(ds, Start, [End])
            Assert.Equal("A-1,A-1,A-3,A-3", OrderNos(ds.OrdersDetails))
            ' Row 3 is A-3's Scotch line, priced 2 kg × 20 = 40.
            Assert.Equal(40D, ds.OrdersDetails(3).ItemTotalPrice)
            Assert.Equal(20D, ds.OrdersDetails(3).ItemUnitPrice)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProduct2FillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportProduct2DataAdapter = New SimpleDataAdapterFactory().GetAccountingExportProduct2DataAdapter()
            ' In descending unit price the lines run Scotch 20, Rump 10, Mince 5, Mince 4.
            ' Skipping one and taking two gives PLUs 100 and 200.
            CType(adapter, AccountingExportProduct2DataAdapter).Order.Add(New AccountingExportProduct2DataAdapter.OrderAttribute(AccountingExportProduct2DataAdapter.Attribute.ItemUnitPrice, False))
            Dim ds As New AccountingExportProduct2DataSet()
            adapter.FillPage(ds, Start, [End], 1, 2)
            Assert.Equal("100,200", ds.OrdersDetails(0).ProductPLUCode & "," & ds.OrdersDetails(1).ProductPLUCode)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProduct2GetRecordCountLeavesOutTheMarkedCompanies()
        Using db As FreshDatabase = Sales()
            Assert.Equal(4, New SimpleDataAdapterFactory().GetAccountingExportProduct2DataAdapter().GetRecordCount(Start, [End]))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProduct2ReaderOpenLeavesOutTheMarkedCompanies()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportProduct2DataReader()
                Assert.Equal("A-1,A-1,A-3,A-3", Column(reader.Open(Start, [End]), "OrderNo"))
            End Using
        End Using
    End Sub

    ' AccountingExportCompanyProduct: the lines of one product.

    <Fact>
    Public Sub AccountingExportCompanyProductFillTakesTheProductsLines()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportCompanyProductDataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExportCompanyProductDataAdapter().Fill(ds, Start, [End], Rump)
            Assert.Equal("A-1,A-2", OrderNos(ds.OrdersDetails))
            ' Row 1 is Beta's A-2 Rump line, priced 1 kg × 10 = 10.
            Assert.Equal(10D, ds.OrdersDetails(1).ItemTotalPrice)
            Assert.Equal("Beta", ds.OrdersDetails(1).CompanyName)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportCompanyProductFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportCompanyProductDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportCompanyProductDataAdapter()
            CType(adapter, AccountingExportCompanyProductDataAdapter).Order.Add(New AccountingExportCompanyProductDataAdapter.OrderAttribute(AccountingExportCompanyProductDataAdapter.Attribute.OrderNo, False))
            Dim ds As New AccountingExportCompanyProductDataSet()
            ' The Rump lines in descending OrderNo are A-2 and A-1. After skipping one, asking for
            ' five still returns only the one row that is left.
            adapter.FillPage(ds, Start, [End], Rump, 1, 5)
            Assert.Equal("A-1", OrderNos(ds.OrdersDetails))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportCompanyProductGetRecordCountCountsTheProductsLines()
        Using db As FreshDatabase = Sales()
            ' A-4's Rump line is in April, so only A-1 and A-2 are counted.
            Assert.Equal(2, New SimpleDataAdapterFactory().GetAccountingExportCompanyProductDataAdapter().GetRecordCount(Start, [End], Rump))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportCompanyProductReaderOpenReadsTheProductsLines()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportCompanyProductDataReader()
                Assert.Equal("A-1,A-2", Column(reader.Open(Start, [End], Rump), "OrderNo"))
            End Using
        End Using
    End Sub

    ' AccountingExportProductCompany: the lines of one company.

    <Fact>
    Public Sub AccountingExportProductCompanyFillTakesTheCompanysLines()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportProductCompanyDataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExportProductCompanyDataAdapter().Fill(ds, Start, [End], Alpha)
            Assert.Equal("A-1,A-1,A-3,A-3", OrderNos(ds.OrdersDetails))
            ' Row 2 is A-3's Mince line, priced 2 × 5 = 10. CompanyCode comes back trimmed to
            ' "C1".
            Assert.Equal(10D, ds.OrdersDetails(2).ItemTotalPrice)
            Assert.Equal("C1", ds.OrdersDetails(2).CompanyCode)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductCompanyFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportProductCompanyDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportProductCompanyDataAdapter()
            ' Sorting PLU descending and then OrderNo ascending gives 300/A-3, 200/A-1, 200/A-3,
            ' 100/A-1. Skipping one and taking two gives the two Mince lines.
            CType(adapter, AccountingExportProductCompanyDataAdapter).Order.Add(New AccountingExportProductCompanyDataAdapter.OrderAttribute(AccountingExportProductCompanyDataAdapter.Attribute.ProductPLUCode, False))
            CType(adapter, AccountingExportProductCompanyDataAdapter).Order.Add(New AccountingExportProductCompanyDataAdapter.OrderAttribute(AccountingExportProductCompanyDataAdapter.Attribute.OrderNo))
            Dim ds As New AccountingExportProductCompanyDataSet()
            adapter.FillPage(ds, Start, [End], Alpha, 1, 2)
            Assert.Equal("A-1,A-3", OrderNos(ds.OrdersDetails))
            Assert.Equal("200", ds.OrdersDetails(0).ProductPLUCode)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductCompanyGetRecordCountCountsTheCompanysLines()
        Using db As FreshDatabase = Sales()
            Assert.Equal(4, New SimpleDataAdapterFactory().GetAccountingExportProductCompanyDataAdapter().GetRecordCount(Start, [End], Alpha))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductCompanyReaderOpenReadsTheCompanysLines()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportProductCompanyDataReader()
                ' Alpha's March lines are Rump and Mince on A-1, and Mince and Scotch on A-3.
                Assert.Equal("100,200,200,300", Column(reader.Open(Start, [End], Alpha), "ProductPLUCode"))
            End Using
        End Using
    End Sub

    ' AccountingExportGroupProduct: the lines of the products in one product group.

    <Fact>
    Public Sub AccountingExportGroupProductFillTakesTheProductGroupsLines()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportGroupProductDataSet()
            ' Steaks is product group 1, which holds Rump and Scotch, so A-1's Mince line and
            ' A-3's Mince line are left out.
            Call New SimpleDataAdapterFactory().GetAccountingExportGroupProductDataAdapter().Fill(ds, Start, [End], Steaks)
            Assert.Equal("A-1,A-2,A-3", OrderNos(ds.OrdersDetails))
            Assert.Equal("Steaks", ds.OrdersDetails(2).ProductGroupDescription)
            ' Row 2 is A-3's Scotch line, priced 2 kg × 20 = 40.
            Assert.Equal(40D, ds.OrdersDetails(2).ItemTotalPrice)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGroupProductFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportGroupProductDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportGroupProductDataAdapter()
            CType(adapter, AccountingExportGroupProductDataAdapter).Order.Add(New AccountingExportGroupProductDataAdapter.OrderAttribute(AccountingExportGroupProductDataAdapter.Attribute.OrderNo, False))
            Dim ds As New AccountingExportGroupProductDataSet()
            ' In descending OrderNo the Steaks lines run A-3, A-2, A-1. Skipping two and taking
            ' one gives A-1.
            adapter.FillPage(ds, Start, [End], Steaks, 2, 1)
            Assert.Equal("A-1", OrderNos(ds.OrdersDetails))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGroupProductGetRecordCountCountsTheProductGroupsLines()
        Using db As FreshDatabase = Sales()
            Assert.Equal(3, New SimpleDataAdapterFactory().GetAccountingExportGroupProductDataAdapter().GetRecordCount(Start, [End], Steaks))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportGroupProductReaderOpenReadsTheProductGroupsLines()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportGroupProductDataReader()
                Assert.Equal("100,100,300", Column(reader.Open(Start, [End], Steaks), "ProductPLUCode"))
            End Using
        End Using
    End Sub

    ' AccountingExportProductGroup: the lines of the companies in one group.

    <Fact>
    Public Sub AccountingExportProductGroupFillTakesTheGroupsLines()
        Using db As FreshDatabase = Sales()
            Dim ds As New AccountingExportProductGroupDataSet()
            Call New SimpleDataAdapterFactory().GetAccountingExportProductGroupDataAdapter().Fill(ds, Start, [End], North)
            Assert.Equal("A-1,A-1,A-3,A-3", OrderNos(ds.OrdersDetails))
            Assert.Equal("North", ds.OrdersDetails(0).GroupName)
            ' Row 0 is A-1's Rump line, priced 2.5 kg × 10 = 25.
            Assert.Equal(25D, ds.OrdersDetails(0).ItemTotalPrice)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductGroupFillPageTakesTheRowsAfterTheSkippedOnes()
        Using db As FreshDatabase = Sales()
            Dim adapter As IAccountingExportProductGroupDataAdapter = New SimpleDataAdapterFactory().GetAccountingExportProductGroupDataAdapter()
            CType(adapter, AccountingExportProductGroupDataAdapter).Order.Add(New AccountingExportProductGroupDataAdapter.OrderAttribute(AccountingExportProductGroupDataAdapter.Attribute.OrderNo, False))
            CType(adapter, AccountingExportProductGroupDataAdapter).Order.Add(New AccountingExportProductGroupDataAdapter.OrderAttribute(AccountingExportProductGroupDataAdapter.Attribute.ProductPLUCode))
            Dim ds As New AccountingExportProductGroupDataSet()
            adapter.FillPage(ds, Start, [End], North, 1, 2)
            ' Sorted by OrderNo descending and then PLU ascending, North's lines run A-3/200,
            ' A-3/300, A-1/100, A-1/200. Skipping one and taking two gives A-3/300 and then
            ' A-1/100.
            Assert.Equal("A-3,A-1", OrderNos(ds.OrdersDetails))
            Assert.Equal("300", ds.OrdersDetails(0).ProductPLUCode)
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductGroupGetRecordCountCountsTheGroupsLines()
        Using db As FreshDatabase = Sales()
            Assert.Equal(4, New SimpleDataAdapterFactory().GetAccountingExportProductGroupDataAdapter().GetRecordCount(Start, [End], North))
        End Using
    End Sub

    <Fact>
    Public Sub AccountingExportProductGroupReaderOpenReadsTheGroupsLines()
        Using db As FreshDatabase = Sales()
            Using reader As New AccountingExportProductGroupDataReader()
                Assert.Equal("A-1,A-1,A-3,A-3", Column(reader.Open(Start, [End], North), "OrderNo"))
            End Using
        End Using
    End Sub

    ' The rules every adapter of the family shares.

    ''' <summary>Each adapter of the family, as the factory hands it out.</summary>
    Private Shared Function Adapters() As IDataAdapter()
        Dim factory As New SimpleDataAdapterFactory()
        ' All nine adapters come from one factory and are cast to IDataAdapter, so the shared
        ' rules below can be checked through that interface alone.
        Return New IDataAdapter() {
            CType(factory.GetAccountingExportDataAdapter(), IDataAdapter), CType(factory.GetAccountingExport2DataAdapter(), IDataAdapter),
            CType(factory.GetAccountingExportGroupDataAdapter(), IDataAdapter), CType(factory.GetAccountingExportProductDataAdapter(), IDataAdapter),
            CType(factory.GetAccountingExportProduct2DataAdapter(), IDataAdapter), CType(factory.GetAccountingExportCompanyProductDataAdapter(), IDataAdapter),
            CType(factory.GetAccountingExportProductCompanyDataAdapter(), IDataAdapter), CType(factory.GetAccountingExportGroupProductDataAdapter(), IDataAdapter),
            CType(factory.GetAccountingExportProductGroupDataAdapter(), IDataAdapter)}
    End Function

    <Fact>
    Public Sub FillOfAPlainDataSetTakesTheFillParametersAndMergesTheRows()
        Using db As FreshDatabase = Sales()
            For Each adapter As IDataAdapter In Adapters()
                ' Fill(ds) takes its range from these parameters, so they are set here first. The
                ' first is the start, the second is the end, and a third, where present, is the
                ' group, product, company or product group key.
                Dim parameters() As IDataParameter = adapter.GetFillParameters()
                parameters(0).Value = Start
                parameters(1).Value = [End]
                ' The value 1 works for every third key because North, Rump, Alpha and Steaks are
                ' each 1. Each adapter then returns at least two rows; the fewest are Rump's two
                ' lines and AccountingExport2's two orders.
                If parameters.Length > 2 Then parameters(2).Value = 1
                Dim ds As New DataSet()
                ' With a plain DataSet the rows land in its first table.
                adapter.Fill(ds)
                Assert.True(ds.Tables(0).Rows.Count >= 2, adapter.GetType().Name)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FillWithoutFillParametersAndUpdateAreRefused()
        Using db As FreshDatabase = Sales()
            For Each adapter As IDataAdapter In Adapters()
                ' A Fill whose parameters were never set is expected to throw ArgumentException.
                ' Update is expected to throw InvalidOperationException because these adapters
                ' only read.
                Assert.Throws(Of ArgumentException)(Sub() adapter.Fill(New DataSet()))
                Assert.Throws(Of InvalidOperationException)(Sub() adapter.Update(New DataSet()))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub FillSchemaReturnsJustTheDataSetsTables()
        Dim ds As New DataSet()
        ds.Tables.Add("One")
        ds.Tables.Add("Two")
        ' No database is opened here. The adapter is made directly with New, and FillSchema is
        ' expected to hand back the DataSet's own two tables in their order.
        Dim tables() As DataTable = New AccountingExportProduct2DataAdapter().FillSchema(ds, SchemaType.Source)
        Assert.Equal(New DataTable() {ds.Tables(0), ds.Tables(1)}, tables)
    End Sub

    <Fact>
    Public Sub DisposeOfAReaderThatWasNeverOpenedDoesNothing()
        Dim reader As New AccountingExportProductDataReader()
        ' The test passes as long as Dispose throws nothing on a reader that was never opened.
        reader.Dispose()
    End Sub
End Class
