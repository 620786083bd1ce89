Imports System.Collections.Generic
Imports Xunit

''' <summary>
''' Products: the Product adapter (products with their exception prices) and reader, its look-up
''' tables (types, packagings, locations, areas, groups, species, units of measure), specials, and
''' the product views and production reports.
''' </summary>
Public Class ProductsTests

    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>
    ''' Two of each look-up (the first of each named in the fields), company types Retail and
    ''' Wholesale, cyphers A and B; Rump (100) and Mince (200) use the first of every look-up and
    ''' cypher A, Carrot (300) the second ones and cypher B. Companies Alpha (Retail) and Beta.
    ''' </summary>
    Private Class Catalog
        ''' <summary>
        ''' Each field holds the key Put returns for its row. The theories pass 1 and 2 straight in
        ''' as keys, so they rely on each look-up table starting empty and numbering its rows 1 and
        ''' 2 in the order they are put here: Meat is 1 and Veg 2, Box 1 and Bag 2, and so on for
        ''' every look-up.
        ''' </summary>
        Public Meat, Veg, Box, Bag, Retail, Wholesale, Cold, Dry, Front, Back, Steaks, Roots, Beef, Pork, Kg, Piece As Integer
        ''' <summary>
        ''' Rump, Mince and Carrot likewise come out as 1, 2 and 3, which is why a product inserted
        ''' later is expected to get ProductID 4.
        ''' </summary>
        Public Rump, Mince, Carrot, Alpha, Beta As Integer

        ''' <summary>
        ''' The order of the Puts follows the references. Every look-up and both cypher rows exist
        ''' before the products that point at them, and the company types exist before Alpha takes
        ''' Retail. Beta is put with no company type at all.
        ''' </summary>
        Public Sub New(ByVal db As FreshDatabase)
            Meat = Put(db, "ProductType", "ProductType", "Meat")
            Veg = Put(db, "ProductType", "ProductType", "Veg")
            Box = Put(db, "ProductPackaging", "ProductPackaging", "Box")
            Bag = Put(db, "ProductPackaging", "ProductPackaging", "Bag")
            Retail = Put(db, "CompanyType", "CompanyTypeDesc", "Retail")
            Wholesale = Put(db, "CompanyType", "CompanyTypeDesc", "Wholesale")
            ' Location, area, group, specie and unit of measure rows carry an active flag set to
            ' 1. Product types and packagings are put without one, matching the empty flag the
            ' update theory passes for those two.
            Cold = Put(db, "ProductLocation", "ProductLocationDescription", "Cold room", "ProductLocationActive", 1)
            Dry = Put(db, "ProductLocation", "ProductLocationDescription", "Dry store", "ProductLocationActive", 1)
            ' Front gets sort order 2 and Back 1, yet the fill theory still expects Front,Back. So
            ' the order the area adapter returns its rows in does not follow this column.
            Front = Put(db, "ProductArea", "ProductAreaDescription", "Front", "ProductAreaSortOrder", 2, "ProductAreaActive", 1)
            Back = Put(db, "ProductArea", "ProductAreaDescription", "Back", "ProductAreaSortOrder", 1, "ProductAreaActive", 1)
            Steaks = Put(db, "ProductGroup", "ProductGroupDescription", "Steaks", "ProductGroupActive", 1)
            Roots = Put(db, "ProductGroup", "ProductGroupDescription", "Roots", "ProductGroupActive", 1)
            Beef = Put(db, "Specie", "SpecieDescription", "Beef", "SpecieActive", 1)
            Pork = Put(db, "Specie", "SpecieDescription", "Pork", "SpecieActive", 1)
            Kg = Put(db, "UnitOfMeasure", "UnitOfMeasureDescription", "kg", "UnitOfMeasureActive", 1)
            Piece = Put(db, "UnitOfMeasure", "UnitOfMeasureDescription", "each", "UnitOfMeasureActive", 1)
            ' The cypher rows are keyed by the text in CyhperType itself, so products refer to
            ' them as "A" and "B" rather than by a number, and the returned keys are not kept.
            Put(db, "Cypher", "CyhperType", "A")
            Put(db, "Cypher", "CyhperType", "B")
            ' Rump and Mince share every look-up and cypher A, so each key-based fill, count and
            ' reader case expects exactly "Rump,Mince" for the first value. Carrot alone takes
            ' every second look-up and cypher B.
            Rump = PutProduct(db, "100", "Rump", 12.5D, Meat, Box, Retail, "A", Cold, Front, Steaks, Beef, Kg)
            Mince = PutProduct(db, "200", "Mince", 8D, Meat, Box, Retail, "A", Cold, Front, Steaks, Beef, Kg)
            Carrot = PutProduct(db, "300", "Carrot", 1D, Veg, Bag, Wholesale, "B", Dry, Back, Roots, Pork, Piece)
            ' Alpha is a Retail company on truck run 2 and pricing level 1. Beta is on run 1 and
            ' level 2 and has no CompanyTypeID.
            Alpha = Put(db, "Company", "CompanyName", "Alpha", "CompanyCode", "AL", "CompanyTypeID", Retail, "CompanyTruckRunNo", 2, "CompanyPricingLevel", 1)
            Beta = Put(db, "Company", "CompanyName", "Beta", "CompanyCode", "BE", "CompanyTruckRunNo", 1, "CompanyPricingLevel", 2)
        End Sub
    End Class

    ''' <summary>
    ''' Fills every non-key product column with fixed values derived from the PLU. The accounting
    ''' code is "AC" followed by the PLU, and the EAN barcode is the PLU times 1000: "300" gives
    ''' AC300 and 300000, the values the barcode and accounting-code searches find Carrot by.
    ''' Quantity 5, cost 1 and tax 1 are the same for all three products.
    ''' </summary>
    Private Shared Function PutProduct(ByVal db As FreshDatabase, ByVal plu As String, ByVal description As String, ByVal price As Decimal,
                                       ByVal type As Integer, ByVal packaging As Integer, ByVal companyType As Integer, ByVal cypher As String,
                                       ByVal location As Integer, ByVal area As Integer, ByVal group As Integer, ByVal specie As Integer, ByVal unit As Integer) As Integer
        Return Put(db, "Product", "ProductPLUCode", plu, "ProductDescription", description, "ProductPrice", price, "ProductAccountingCode", "AC" & plu,
                   "ProductEANBarcode", CLng(plu) * 1000, "ProductTax", 1, "ProductOrderWarn", 0, "ProductWeight", 0, "ProductCost", 1,
                   "ProductCurrentQTY", 5, "ProductCurrentWeight", 0, "ProductTypeID", type, "ProductPackagingID", packaging, "CompanyTypeID", companyType,
                   "CyhperType", cypher, "ProductLocationID", location, "ProductAreaID", area, "ProductGroupID", group, "SpecieCode", specie,
                   "UnitOfMeasureID", unit)
    End Function

    ''' <summary>The values of one column of a table's rows, in order, as text joined with commas.</summary>
    Private Shared Function Values(ByVal table As DataTable, ByVal column As String) As String
        ' Rows are read in the table's own order, so an assertion on this text checks the order
        ' the adapter loaded them in. An empty table gives an empty string.
        Dim list As New List(Of String)
        For Each row As DataRow In table.Rows
            ' The invariant culture keeps numbers and dates written the same on every machine, so
            ' 12.5 is always written with a dot.
            list.Add(Convert.ToString(row(column), Globalization.CultureInfo.InvariantCulture))
        Next
        Return String.Join(",", list)
    End Function

    ''' <summary>The values of one column of every row a reader returns, joined with commas; the reader is closed.</summary>
    Private Shared Function Values(ByVal reader As IDataReader, ByVal column As String) As String
        ' The text keeps the order the reader returned the rows in, just as the table form keeps
        ' the table's order.
        Return String.Join(",", DeliveryRows.Column(reader, column))
    End Function

    ' The look-up tables: one adapter form for each, so each test runs on every one of them. The
    ' catalog puts two rows in each; the first is used by Rump and Mince, the second by Carrot.

    ''' <summary>The look-up's adapter from the factory, a new typed data set of it and its table.</summary>
    Private Shared Function Lookup(ByVal name As String, ByRef ds As DataSet) As Object
        ' The typed data set type is found by name in the assembly that holds ProductDataSet:
        ' "RALBETO." joined with the look-up or report name and "DataSet". Because ds is ByRef,
        ' each call replaces the caller's data set with a new empty one. Tests call Lookup again,
        ' ignoring the returned adapter, just to get that fresh data set before the next fill.
        ds = CType(Activator.CreateInstance(GetType(ProductDataSet).Assembly.GetType("RALBETO." & name & "DataSet")), DataSet)
        ' CallByName calls the factory method Get<name>DataAdapter late bound. The result is kept
        ' as Object, so the tests can reach Fill, FillPage, FillBy<key> and GetRecordCount on any
        ' of the adapter types without naming them.
        Return CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method)
    End Function

    ''' <summary>The name of the exception the call throws.</summary>
    Private Shared Function Thrown(ByVal action As Action) As String
        ' Record.Exception gives Nothing when the call completes, so the result is then "nothing"
        ' instead of a type name. Comparing names lets a theory check a per-table exception type
        ' built from the case's name, such as ProductTypeNotFoundException.
        Dim e As Exception = Record.Exception(action)
        Return If(e Is Nothing, "nothing", e.GetType().Name)
    End Function

    ''' <summary>
    ''' Each look-up has two rows in the catalog. Fill into the typed set and into a plain DataSet
    ''' must both give both texts in key order. FillPage takes a zero-based start row and a row
    ''' count: start 1 with one row gives the second text and start 0 the first, for ProductType Veg
    ''' and then Meat. The count is 2. FillBy the key 2 finds the second row, while key 99 makes
    ''' FillBy return False and Fill throw.
    ''' </summary>
    <Theory>
    <InlineData("ProductType", "ProductTypeID", "ProductType", "Meat,Veg")>
    <InlineData("ProductPackaging", "ProductPackagingID", "ProductPackaging", "Box,Bag")>
    <InlineData("ProductLocation", "ProductLocationID", "ProductLocationDescription", "Cold room,Dry store")>
    <InlineData("ProductArea", "ProductAreaID", "ProductAreaDescription", "Front,Back")>
    <InlineData("ProductGroup", "ProductGroupID", "ProductGroupDescription", "Steaks,Roots")>
    <InlineData("Specie", "SpecieCode", "SpecieDescription", "Beef,Pork")>
    <InlineData("UnitOfMeasure", "UnitOfMeasureID", "UnitOfMeasureDescription", "kg,each")>
    Public Sub LookupLoadsAllByPageAndByKey(ByVal name As String, ByVal key As String, ByVal text As String, ByVal both As String)
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim ds As DataSet = Nothing
            Dim adapter As Object = Lookup(name, ds)
            adapter.Fill(ds)
            Assert.Equal(both, Values(ds.Tables(name), text))
            Dim plain As New DataSet()
            ' A plain DataSet starts with no tables, so this checks that the fill creates one
            ' named after the look-up, with the same column names as the typed table.
            adapter.Fill(plain)
            Assert.Equal(both, Values(plain.Tables(name), text))
            Lookup(name, ds)
            adapter.FillPage(ds, 1, 1)
            Assert.Equal(both.Split(","c)(1), Values(ds.Tables(name), text))
            Lookup(name, ds)
            adapter.FillPage(ds, 0, 1)
            Assert.Equal(both.Split(","c)(0), Values(ds.Tables(name), text))
            ' The count covers the whole table, whatever pages were filled before it.
            Assert.Equal(2, adapter.GetRecordCount())
            ' The key columns are not all of one type, so 2 is converted to the type of this
            ' table's key column before the late-bound FillBy call, letting it bind to a parameter
            ' of that type. The later 99 is converted the same way.
            Dim second As Object = Convert.ChangeType(2, ds.Tables(name).Columns(key).DataType)
            Lookup(name, ds)
            ' FillBy reports whether a row with the key was found, whereas Fill with a missing key
            ' throws the look-up's NotFoundException.
            Assert.True(CallByName(adapter, "FillBy" & key, CallType.Method, ds, second))
            Assert.Equal(both.Split(","c)(1), Values(ds.Tables(name), text))
            Assert.False(CallByName(adapter, "FillBy" & key, CallType.Method, ds, Convert.ChangeType(99, second.GetType())))
            Assert.Equal(name & "NotFoundException", Thrown(Sub() adapter.Fill(ds, Convert.ChangeType(99, second.GetType()))))
        End Using
    End Sub

    ''' <summary>
    ''' Inserts a row, renames the first and then deletes the inserted one. Only the description is
    ''' set on the new row, plus the active flag where the table has one. After Update the new row
    ''' holds key 3, written back from the database, and the delete step finds the row by that key.
    ''' </summary>
    <Theory>
    <InlineData("ProductType", "ProductTypeID", "ProductType", "")>
    <InlineData("ProductPackaging", "ProductPackagingID", "ProductPackaging", "")>
    <InlineData("ProductLocation", "ProductLocationID", "ProductLocationDescription", "ProductLocationActive")>
    <InlineData("ProductArea", "ProductAreaID", "ProductAreaDescription", "ProductAreaActive")>
    <InlineData("ProductGroup", "ProductGroupID", "ProductGroupDescription", "ProductGroupActive")>
    <InlineData("Specie", "SpecieCode", "SpecieDescription", "SpecieActive")>
    <InlineData("UnitOfMeasure", "UnitOfMeasureID", "UnitOfMeasureDescription", "UnitOfMeasureActive")>
    Public Sub LookupUpdateInsertsChangesAndDeletes(ByVal name As String, ByVal key As String, ByVal text As String, ByVal flag As String)
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim ds As DataSet = Nothing
            Dim adapter As Object = Lookup(name, ds)
            adapter.Fill(ds)
            Dim table As DataTable = ds.Tables(name)
            Dim added As DataRow = table.NewRow()
            added(text) = "New"
            ' Product types and packagings pass an empty flag because their rows have no active
            ' column; the others set theirs to True.
            If flag <> "" Then added(flag) = True
            table.Rows.Add(added)
            ' The rename and the insert go in the same Update, so one call has to write both an
            ' Added and a Modified row.
            table.Rows(0)(text) = "First"
            adapter.Update(ds)
            Assert.Equal(3, CInt(added(key)))
            ' Leaving out key 2 leaves only the renamed first row and the new third, so the joined
            ' text reads "First,New" only when both were written.
            Assert.Equal("First,New", String.Join(",", db.Execute("SELECT group_concat([" & text & "]) FROM [" & name & "] WHERE [" & key & "] <> 2")))
            Lookup(name, ds)
            adapter.Fill(ds)
            ' Rows.Find needs the typed table's primary key on this column. The delete is made on
            ' a freshly filled set, so it is checked on a row the adapter loaded itself.
            ds.Tables(name).Rows.Find(3).Delete()
            adapter.Update(ds)
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [" & name & "]"))
        End Using
    End Sub

    ''' <summary>
    ''' Three refusals in turn, each on a freshly filled set: an edit to a row that was changed in
    ''' the database after the fill, an edit while the database is locked, and a delete of the first
    ''' look-up row, which Rump and Mince refer to.
    ''' </summary>
    <Theory>
    <InlineData("ProductType", "ProductType")>
    <InlineData("ProductPackaging", "ProductPackaging")>
    <InlineData("ProductLocation", "ProductLocationDescription")>
    <InlineData("ProductArea", "ProductAreaDescription")>
    <InlineData("ProductGroup", "ProductGroupDescription")>
    <InlineData("Specie", "SpecieDescription")>
    <InlineData("UnitOfMeasure", "UnitOfMeasureDescription")>
    Public Sub LookupUpdateRefusesAChangedOrLockedRowAndADeleteThatProductsForbid(ByVal name As String, ByVal text As String)
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim ds As DataSet = Nothing
            Dim adapter As Object = Lookup(name, ds)
            adapter.Fill(ds)
            ' The second row is changed in the database after the fill, so the stored row no
            ' longer matches what was loaded. Update must then raise the look-up's
            ' DataChangedException rather than overwrite "Other".
            db.Execute("UPDATE [" & name & "] SET [" & text & "] = 'Other' WHERE rowid = 2")
            ds.Tables(name).Rows(1)(text) = "Changed"
            Assert.Equal(name & "DataChangedException", Thrown(Sub() adapter.Update(ds)))
            Lookup(name, ds)
            adapter.Fill(ds)
            ds.Tables(name).Rows(1)(text) = "Changed"
            ' DeliveryRows.WhileLocked runs the assertion while the database is held locked, and
            ' the update has to report the look-up's DataLockedException.
            DeliveryRows.WhileLocked(db, Sub() Assert.Equal(name & "DataLockedException", Thrown(Sub() adapter.Update(ds))))
            AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName
            Lookup(name, ds)
            adapter.Fill(ds)
            ' Row 0 is the first look-up row, which Rump and Mince use. Whichever look-up table it
            ' is, the delete must be refused with ProductInvalidDeleteException, and the count
            ' afterwards shows both rows still stored.
            ds.Tables(name).Rows(0).Delete()
            Assert.Equal("ProductInvalidDeleteException", Thrown(Sub() adapter.Update(ds)))
            Assert.Equal(2L, db.Execute("SELECT COUNT(*) FROM [" & name & "]"))
        End Using
    End Sub

    ''' <summary>
    ''' Each reader type is found by name, as the data sets are. Open must return both rows in key
    ''' order, and OpenBy&lt;key&gt; with 2 must return only the second. A new reader is made for
    ''' each open.
    ''' </summary>
    <Theory>
    <InlineData("ProductType", "ProductTypeID", "ProductType", "Meat,Veg")>
    <InlineData("ProductPackaging", "ProductPackagingID", "ProductPackaging", "Box,Bag")>
    <InlineData("ProductLocation", "ProductLocationID", "ProductLocationDescription", "Cold room,Dry store")>
    <InlineData("ProductArea", "ProductAreaID", "ProductAreaDescription", "Front,Back")>
    <InlineData("ProductGroup", "ProductGroupID", "ProductGroupDescription", "Steaks,Roots")>
    <InlineData("UnitOfMeasure", "UnitOfMeasureID", "UnitOfMeasureDescription", "kg,each")>
    Public Sub LookupReaderOpensAllAndByKey(ByVal name As String, ByVal key As String, ByVal text As String, ByVal both As String)
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim reader As Type = GetType(ProductDataSet).Assembly.GetType("RALBETO." & name & "DataReader")
            Assert.Equal(both, Values(CType(CallByName(Activator.CreateInstance(reader), "Open", CallType.Method), IDataReader), text))
            Assert.Equal(both.Split(","c)(1), Values(CType(CallByName(Activator.CreateInstance(reader), "OpenBy" & key, CallType.Method, 2), IDataReader), text))
        End Using
    End Sub

    ' Products with their exception prices.

    ''' <summary>An exception price of the product for the company, from 1 to 31 March 2024.</summary>
    Private Shared Sub PutException(ByVal db As FreshDatabase, ByVal product As Integer, ByVal company As Integer, ByVal price As Decimal)
        ' The dates are put as text. The product fill test checks that the end date comes back as
        ' a Date at midnight on 31 March.
        Put(db, "ProductException", "ProductID", product, "CompanyID", company, "ExceptionPrice", price, "ExceptionStartDate", "2024-03-01 00:00:00",
            "ExceptionEndDate", "2024-03-31 00:00:00", "ExceptionDateRequired", 1, "ExceptionActive", 1)
    End Sub

    ''' <summary>
    ''' Beta's exception price is put before Alpha's, yet Rump's child rows come back Alpha then
    ''' Beta, so the order they were stored in does not decide their order in the set. The fill must
    ''' also carry each look-up's text on the product row and each company's name on its exception
    ''' row, and leave Mince with no child rows.
    ''' </summary>
    <Fact>
    Public Sub ProductFillLoadsEveryProductWithItsLookupsAndExceptionPrices()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutException(db, c.Rump, c.Beta, 11D)
            PutException(db, c.Rump, c.Alpha, 10D)
            Dim ds As New ProductDataSet()
            Factory.GetProductDataAdapter().Fill(ds)
            Assert.Equal("Rump,Mince,Carrot", Values(ds.Product, "ProductDescription"))
            Dim carrot As ProductDataSet.ProductRow = ds.Product.FindByProductID(c.Carrot)
            ' Carrot is the only product on the second look-ups, so each joined text here comes
            ' from a second row: Veg, Bag, Wholesale and so on.
            Assert.Equal("Veg|Bag|Wholesale|Dry store|Back|Roots|Pork|each", String.Join("|", carrot.ProductType, carrot.ProductPackaging, carrot.CompanyTypeDesc,
                carrot.ProductLocationDescription, carrot.ProductAreaDescription, carrot.ProductGroupDescription, carrot.SpecieDescription, carrot.UnitOfMeasureDescription))
            ' The barcode was put as 300 times 1000 and is read back as a Long.
            Assert.Equal(300000L, carrot.ProductEANBarcode)
            Dim exceptions As ProductDataSet.ProductExceptionRow() = ds.Product.FindByProductID(c.Rump).GetProductExceptionRows()
            Assert.Equal("Alpha,Beta", String.Join(",", Array.ConvertAll(exceptions, Function(e) e.CompanyName)))
            Assert.Equal(New Date(2024, 3, 31), exceptions(0).ExceptionEndDate)
            Assert.Empty(ds.Product.FindByProductID(c.Mince).GetProductExceptionRows())
        End Using
    End Sub

    ''' <summary>
    ''' FillByProductID also brings the product's exception prices, and Mince's 7 is its only child
    ''' row. The page from start 1 with one row is the second product, Mince; from start 0 it is the
    ''' first, Rump. The count covers all three products.
    ''' </summary>
    <Fact>
    Public Sub ProductLoadsByKeyByPageAndCounts()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutException(db, c.Mince, c.Alpha, 7D)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            Assert.True(adapter.FillByProductID(ds, c.Mince))
            Assert.Equal("Mince", Values(ds.Product, "ProductDescription"))
            Assert.Equal(7D, ds.ProductException(0).ExceptionPrice)
            ' For a missing ProductID, FillByProductID returns False while Fill throws the
            ' adapter's ProductNotFoundException.
            Assert.False(adapter.FillByProductID(New ProductDataSet(), 99))
            Assert.Throws(Of ProductDataAdapter.ProductNotFoundException)(Sub() adapter.Fill(New ProductDataSet(), 99))
            ds = New ProductDataSet()
            adapter.FillPage(ds, 1, 1)
            Assert.Equal("Mince", Values(ds.Product, "ProductDescription"))
            ds = New ProductDataSet()
            adapter.FillPage(ds, 0, 1)
            Assert.Equal("Rump", Values(ds.Product, "ProductDescription"))
            Assert.Equal(3, adapter.GetRecordCount())
            Dim plain As New DataSet()
            ' Filling a plain DataSet names its table "Product" and loads the PLU codes in key
            ' order.
            adapter.Fill(plain)
            Assert.Equal("100,200,300", Values(plain.Tables("Product"), "ProductPLUCode"))
        End Using
    End Sub

    ''' <summary>Each key the products are filled, paged and counted by: Rump and Mince have the first value, Carrot the second.</summary>
    <Theory>
    <InlineData("ProductPackagingID", 1)>
    <InlineData("ProductTypeID", 1)>
    <InlineData("CompanyTypeID", 1)>
    <InlineData("CyhperType", "A")>
    <InlineData("ProductLocationID", 1)>
    <InlineData("SpecieCode", 1)>
    <InlineData("ProductAreaID", 1)>
    <InlineData("ProductGroupID", 1)>
    <InlineData("UnitOfMeasureID", 1)>
    Public Sub ProductLoadsPagesAndCountsByEachKey(ByVal key As String, ByVal value As Object)
        ' Each case passes the first look-up value, which Rump and Mince share and Carrot does
        ' not. FillBy<key> must load exactly those two. The page from start 1 with up to five rows
        ' leaves only Mince, and the page from 0 with one row only Rump. The count by the key is
        ' 2.
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            ' InlineData boxes 1 as an Integer, but the CompanyTypeID and SpecieCode members take
            ' a Short, so the value is narrowed for those two keys before the late-bound calls.
            ' CyhperType's "A" is passed as it is.
            If TypeOf value Is Integer AndAlso (key = "CompanyTypeID" OrElse key = "SpecieCode") Then value = CShort(value)
            Dim ds As New ProductDataSet()
            CallByName(adapter, "FillBy" & key, CallType.Method, ds, value)
            Assert.Equal("Rump,Mince", Values(ds.Product, "ProductDescription"))
            ' The second loaded row is Mince, and its joined type text shows that the keyed fills
            ' bring the look-ups too.
            Assert.Equal("Meat", ds.Product(1).ProductType)
            ds = New ProductDataSet()
            CallByName(adapter, "FillPageBy" & key, CallType.Method, ds, value, 1, 5)
            Assert.Equal("Mince", Values(ds.Product, "ProductDescription"))
            ds = New ProductDataSet()
            CallByName(adapter, "FillPageBy" & key, CallType.Method, ds, value, 0, 1)
            Assert.Equal("Rump", Values(ds.Product, "ProductDescription"))
            Assert.Equal(2, CallByName(adapter, "GetRecordCountBy" & key, CallType.Method, value))
        End Using
    End Sub

    ''' <summary>
    ''' A new product and an exception price for it go in the same Update. The child row is given
    ''' the parent's ProductID before the product has a stored key. After Update both rows hold 4,
    ''' the key the database gave the product, so the new key reaches the child by the time the
    ''' child is written.
    ''' </summary>
    <Fact>
    Public Sub ProductUpdateInsertsAProductWithItsExceptionPrice()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            Dim row As ProductDataSet.ProductRow = NewProduct(ds, c, "400", "Scotch")
            Dim price As ProductDataSet.ProductExceptionRow = ds.ProductException.NewProductExceptionRow()
            price.ProductID = row.ProductID
            price.CompanyID = c.Beta
            price.ExceptionPrice = 20D
            ' The start time has 500 milliseconds, but the check at the end reads it back at whole
            ' seconds, 08:30:15, so fractions of a second are not kept.
            price.ExceptionStartDate = New Date(2024, 5, 1, 8, 30, 15, 500)
            price.ExceptionEndDate = New Date(2024, 5, 31)
            price.ExceptionDateRequired = True
            price.ExceptionActive = True
            ds.ProductException.AddProductExceptionRow(price)
            Dim events As New List(Of String)
            ' The handlers record the order of the adapter's events. The product's updating event,
            ' with its statement type, comes before the exception's updated event, and by then the
            ' exception row already carries ProductID 4.
            AddHandler CType(adapter, ProductDataAdapter).ProductUpdating, Sub(sender, e) events.Add("Product " & e.StatementType.ToString())
            AddHandler CType(adapter, ProductDataAdapter).ProductExceptionUpdated, Sub(sender, e) events.Add("Exception " & e.Row.ProductID)
            adapter.Update(ds)
            Assert.Equal("Product Insert,Exception 4", String.Join(",", events))
            Assert.Equal(4, row.ProductID)
            Assert.Equal(4, price.ProductID)
            ' CompanyName was never set on the new row; Update fills it in from Beta's company
            ' row.
            Assert.Equal("Beta", price.CompanyName)
            Assert.Equal("Scotch", db.Execute("SELECT [ProductDescription] FROM [Product] WHERE [ProductID] = 4"))
            Assert.Equal(New Date(2024, 5, 1, 8, 30, 15), db.Execute("SELECT [ExceptionStartDate] FROM [ProductException] WHERE [ProductID] = 4 AND [CompanyID] = @p0", c.Beta))
        End Using
    End Sub

    ''' <summary>
    ''' Changes Rump's price and its exception price for Alpha, and deletes Mince, all in one
    ''' Update. Mince's exception price goes with it: of the two exception rows put, only Rump's is
    ''' left.
    ''' </summary>
    <Fact>
    Public Sub ProductUpdateChangesAndDeletesAProductWithItsExceptionPrices()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutException(db, c.Rump, c.Alpha, 10D)
            PutException(db, c.Mince, c.Alpha, 7D)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            adapter.Fill(ds)
            ds.Product.FindByProductID(c.Rump).ProductPrice = 13D
            ds.ProductException.FindByProductIDCompanyID(c.Rump, c.Alpha).ExceptionPrice = 9.5D
            ds.Product.FindByProductID(c.Mince).Delete()
            adapter.Update(ds)
            ' The query returns the stored prices as Double, so they are compared with 13.0 and
            ' 9.5 rather than with Decimal values.
            Assert.Equal(13.0, db.Execute("SELECT [ProductPrice] FROM [Product] WHERE [ProductID] = @p0", c.Rump))
            Assert.Equal(9.5, db.Execute("SELECT [ExceptionPrice] FROM [ProductException] WHERE [ProductID] = @p0", c.Rump))
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [Product] WHERE [ProductID] = @p0", c.Mince))
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [ProductException]"))
        End Using
    End Sub

    ''' <summary>
    ''' NewProduct leaves location, area, group, specie, unit of measure and company type empty. The
    ''' product is inserted, loaded again by its key into a new set, and saved again with a new
    ''' price. The second Update must succeed with those columns null and write 6.
    ''' </summary>
    <Fact>
    Public Sub ProductWithNoOptionalLookupsIsSavedAgainAfterALoad()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            Dim row As ProductDataSet.ProductRow = NewProduct(ds, c, "400", "Scotch")
            adapter.Update(ds)
            Dim id As Integer = row.ProductID
            ds = New ProductDataSet()
            adapter.Fill(ds, id)
            ds.Product(0).ProductPrice = 6D
            adapter.Update(ds)
            Assert.Equal(6.0, db.Execute("SELECT [ProductPrice] FROM [Product] WHERE [ProductID] = @p0", id))
        End Using
    End Sub

    ''' <summary>A new product of the catalog's first look-ups, priced 5.</summary>
    Private Shared Function NewProduct(ByVal ds As ProductDataSet, ByVal c As Catalog, ByVal plu As String, ByVal description As String) As ProductDataSet.ProductRow
        ' Sets what a saved product needs here: PLU, description, a zero barcode, an accounting
        ' code built like the catalog's, cypher A, the catalog's Meat and Box, a price of 5 and
        ' both flags False. The other look-ups are left unset.
        Dim row As ProductDataSet.ProductRow = ds.Product.NewProductRow()
        row.ProductPLUCode = plu
        row.ProductDescription = description
        row.ProductEANBarcode = 0
        row.ProductAccountingCode = "AC" & plu
        row.CyhperType = "A"
        row.ProductTypeID = c.Meat
        row.ProductPackagingID = c.Box
        row.ProductPrice = 5D
        row.ProductInactive = False
        row.ProductWeightBased = False
        ' The product row has thirty price level columns, PriceLvl1 to PriceLvl30, reached by
        ' name, and each is given the same price of 5.
        For level As Integer = 1 To 30
            row("PriceLvl" & level) = 5D
        Next
        ds.Product.AddProductRow(row)
        Return row
    End Function

    ''' <summary>
    ''' Four refusals. A product type key of 99 and a cypher of "Z" have no parent rows. Rump is
    ''' edited after its price was changed in the database. An exception price is added whose
    ''' product and company pair was stored after the fill.
    ''' </summary>
    <Fact>
    Public Sub ProductUpdateRefusesAMissingParentAChangedRowAndADuplicateExceptionPrice()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            NewProduct(ds, c, "400", "Scotch").ProductTypeID = 99
            Assert.Throws(Of ProductDataAdapter.ProductTypeForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds = New ProductDataSet()
            NewProduct(ds, c, "400", "Scotch").CyhperType = "Z"
            Assert.Throws(Of ProductDataAdapter.CypherForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds = New ProductDataSet()
            adapter.Fill(ds)
            db.Execute("UPDATE [Product] SET [ProductPrice] = 99 WHERE [ProductID] = @p0", c.Rump)
            ds.Product.FindByProductID(c.Rump).ProductDescription = "Rump steak"
            ' The database change is to the price while the local edit is to the description, so
            ' the refusal does not depend on both sides having touched the same column.
            Assert.Throws(Of ProductDataAdapter.ProductDataChangedException)(Sub() adapter.Update(ds))
            ds = New ProductDataSet()
            adapter.Fill(ds)
            ' Mince's exception price for Alpha is stored after the set was filled, so the set has
            ' no row for that pair and accepts a new one with the same key.
            PutException(db, c.Mince, c.Alpha, 7D)
            ds.Product.FindByProductID(c.Mince).ProductPrice = 9D
            Dim price As ProductDataSet.ProductExceptionRow = ds.ProductException.NewProductExceptionRow()
            ' The values follow the table's column order: product, company, an empty third column,
            ' price 6, the start and end dates, and two flags.
            price.ItemArray = New Object() {c.Mince, c.Alpha, Nothing, 6D, New Date(2024, 1, 1), New Date(2024, 1, 2), False, True}
            ds.ProductException.AddProductExceptionRow(price)
            Assert.Throws(Of ProductDataAdapter.ProductExceptionDuplicateKeyException)(Sub() adapter.Update(ds))
            ' Mince's price change to 9 went in the same Update as the refused exception row, yet
            ' Mince is still 8 in the database, and all three products remain.
            Assert.Equal(8.0, db.Execute("SELECT [ProductPrice] FROM [Product] WHERE [ProductID] = @p0", c.Mince))
            Assert.Equal(3L, db.Execute("SELECT COUNT(*) FROM [Product]"))
        End Using
    End Sub

    ''' <summary>
    ''' Rump is put on an order line and Mince on a special. Deleting each is refused with an
    ''' exception named for the table that still refers to it, and the count shows no product was
    ''' removed.
    ''' </summary>
    <Fact>
    Public Sub ProductUpdateRefusesADeleteThatOrderLinesOrSpecialsForbid()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            ' The employee and the order with number N1 exist for the order line to refer to.
            Dim order As Integer = DeliveryRows.PutOrder(db, DeliveryRows.PutEmployee(db, "Ann", "Archer"), "N1")
            Put(db, "OrdersDetails", "OrderID", order, "ProductID", c.Rump)
            ' The inner Put makes the Easter special and returns its key, which the
            ' SpecialsProducts row then uses.
            Put(db, "SpecialsProducts", "SpecialID", Put(db, "Specials", "SpecialDescription", "Easter"), "ProductID", c.Mince, "SpecialPrice", 6)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            adapter.Fill(ds)
            ds.Product.FindByProductID(c.Rump).Delete()
            Assert.Throws(Of ProductDataAdapter.OrdersDetailsInvalidDeleteException)(Sub() adapter.Update(ds))
            ds = New ProductDataSet()
            adapter.Fill(ds)
            ds.Product.FindByProductID(c.Mince).Delete()
            Assert.Throws(Of ProductDataAdapter.SpecialsProductsInvalidDeleteException)(Sub() adapter.Update(ds))
            Assert.Equal(3L, db.Execute("SELECT COUNT(*) FROM [Product]"))
        End Using
    End Sub

    ''' <summary>
    ''' A price edit made after the fill is saved while WhileLocked holds the database, which must
    ''' raise ProductDataLockedException.
    ''' </summary>
    <Fact>
    Public Sub ProductUpdateReportsARowLockedByAnotherSession()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As IProductDataAdapter = Factory.GetProductDataAdapter()
            Dim ds As New ProductDataSet()
            adapter.Fill(ds)
            ds.Product.FindByProductID(c.Rump).ProductPrice = 13D
            DeliveryRows.WhileLocked(db, Sub() Assert.Throws(Of ProductDataAdapter.ProductDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    ''' <summary>Each key the reader opens the products by; Open takes them all.</summary>
    <Theory>
    <InlineData("ProductPackagingID", 1)>
    <InlineData("ProductTypeID", 1)>
    <InlineData("CompanyTypeID", 1)>
    <InlineData("CyhperType", "A")>
    <InlineData("ProductLocationID", 1)>
    <InlineData("SpecieCode", 1)>
    <InlineData("ProductAreaID", 1)>
    <InlineData("ProductGroupID", 1)>
    <InlineData("UnitOfMeasureID", 1)>
    Public Sub ProductReaderOpensByEachKey(ByVal key As String, ByVal value As Object)
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            ' Same narrowing to Short as in the keyed fill theory, for the same two keys.
            If TypeOf value Is Integer AndAlso (key = "CompanyTypeID" OrElse key = "SpecieCode") Then value = CShort(value)
            ' A new ProductDataReader is made for the call, and the value matches only Rump and
            ' Mince.
            Assert.Equal("Rump,Mince", Values(CType(CallByName(New ProductDataReader(), "OpenBy" & key, CallType.Method, value), IDataReader), "ProductDescription"))
        End Using
    End Sub

    <Fact>
    Public Sub ProductReaderOpensAllAndByProductID()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            ' Open takes every product in key order; OpenByProductID takes one, checked here by
            ' its PLU.
            Assert.Equal("Rump,Mince,Carrot", Values(New ProductDataReader().Open(), "ProductDescription"))
            Assert.Equal("300", Values(New ProductDataReader().OpenByProductID(c.Carrot), "ProductPLUCode"))
        End Using
    End Sub

    ' Specials with their products and companies.

    ''' <summary>Specials Easter (Rump at 9 and Mince at 6, for Alpha) and Winter (Carrot at 0.5, for Alpha and Beta).</summary>
    Private Shared Sub PutSpecials(ByVal db As FreshDatabase, ByVal c As Catalog)
        ' Easter is put first and Winter second, so their SpecialIDs are 1 and 2, the keys the
        ' specials tests fill, open and edit by. Easter has SpecialActive set, while Winter has
        ' SpecialAllLevels set instead.
        Dim easter As Integer = Put(db, "Specials", "SpecialDescription", "Easter", "SpecialStartDate", "2024-03-28 00:00:00", "SpecialEndDate", "2024-04-01 00:00:00", "SpecialActive", 1)
        Dim winter As Integer = Put(db, "Specials", "SpecialDescription", "Winter", "SpecialStartDate", "2024-06-01 00:00:00", "SpecialEndDate", "2024-08-31 00:00:00", "SpecialAllLevels", 1)
        Put(db, "SpecialsProducts", "SpecialID", easter, "ProductID", c.Rump, "SpecialPrice", 9)
        Put(db, "SpecialsProducts", "SpecialID", easter, "ProductID", c.Mince, "SpecialPrice", 6)
        Put(db, "SpecialsProducts", "SpecialID", winter, "ProductID", c.Carrot, "SpecialPrice", 0.5)
        Put(db, "SpecialsCompany", "SpecialID", easter, "CompanyID", c.Alpha)
        Put(db, "SpecialsCompany", "SpecialID", winter, "CompanyID", c.Alpha)
        Put(db, "SpecialsCompany", "SpecialID", winter, "CompanyID", c.Beta)
    End Sub

    ''' <summary>
    ''' Fill brings each special's products and companies with their names. A page of one special
    ''' brings only that special's children: from start 1 it is Winter with Alpha and Beta, from
    ''' start 0 Easter with Rump and Mince. FillBySpecialID 2 gives Winter's one product, PLU 300.
    ''' Key 9 makes FillBySpecialID return False and Fill throw SpecialsNotFoundException.
    ''' </summary>
    <Fact>
    Public Sub SpecialsLoadWithTheirProductsAndCompaniesAllByKeyAndByPage()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSpecials(db, c)
            Dim adapter As ISpecialsDataAdapter = Factory.GetSpecialsDataAdapter()
            Dim ds As New SpecialsDataSet()
            adapter.Fill(ds)
            Assert.Equal("Easter,Winter", Values(ds.Specials, "SpecialDescription"))
            Dim easter As SpecialsDataSet.SpecialsRow = ds.Specials.FindBySpecialID(1)
            Assert.Equal("Rump,Mince", String.Join(",", Array.ConvertAll(easter.GetSpecialsProductsRows(), Function(p) p.ProductDescription)))
            Assert.Equal("Alpha", String.Join(",", Array.ConvertAll(easter.GetSpecialsCompanyRows(), Function(p) p.CompanyName)))
            ' The end date, put as text, comes back as midnight on 1 April.
            Assert.Equal(New Date(2024, 4, 1), easter.SpecialEndDate)
            ds = New SpecialsDataSet()
            adapter.FillPage(ds, 1, 1)
            Assert.Equal("Winter", Values(ds.Specials, "SpecialDescription"))
            Assert.Equal("Alpha,Beta", Values(ds.SpecialsCompany, "CompanyName"))
            ds = New SpecialsDataSet()
            adapter.FillPage(ds, 0, 1)
            Assert.Equal("Rump,Mince", Values(ds.SpecialsProducts, "ProductDescription"))
            Assert.Equal(2, adapter.GetRecordCount())
            ds = New SpecialsDataSet()
            Assert.True(adapter.FillBySpecialID(ds, 2))
            Assert.Equal("300", Values(ds.SpecialsProducts, "ProductPLUCode"))
            Assert.False(adapter.FillBySpecialID(New SpecialsDataSet(), 9))
            Assert.Throws(Of SpecialsDataAdapter.SpecialsNotFoundException)(Sub() adapter.Fill(New SpecialsDataSet(), 9))
        End Using
    End Sub

    ''' <summary>
    ''' A special, one product and one company are inserted together. The special is then edited
    ''' along with its product price, and finally deleted. The child rows take the special's
    ''' SpecialID before it is stored; after Update the special holds 1 and the children were saved
    ''' under it.
    ''' </summary>
    <Fact>
    Public Sub SpecialsUpdateSavesASpecialWithItsProductsAndCompaniesThenDeletesIt()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As ISpecialsDataAdapter = Factory.GetSpecialsDataAdapter()
            Dim ds As New SpecialsDataSet()
            Dim special As SpecialsDataSet.SpecialsRow = ds.Specials.NewSpecialsRow()
            ' The values follow the Specials column order: no key, the description, the start and
            ' end dates, then two flags.
            special.ItemArray = New Object() {Nothing, "Spring", New Date(2024, 9, 1), New Date(2024, 9, 30), False, True}
            ds.Specials.AddSpecialsRow(special)
            Dim product As SpecialsDataSet.SpecialsProductsRow = ds.SpecialsProducts.NewSpecialsProductsRow()
            product.SpecialID = special.SpecialID
            product.ProductID = c.Mince
            product.SpecialPrice = 5.5D
            ds.SpecialsProducts.AddSpecialsProductsRow(product)
            Dim company As SpecialsDataSet.SpecialsCompanyRow = ds.SpecialsCompany.NewSpecialsCompanyRow()
            company.SpecialID = special.SpecialID
            company.CompanyID = c.Beta
            ds.SpecialsCompany.AddSpecialsCompanyRow(company)
            adapter.Update(ds)
            Assert.Equal(1, special.SpecialID)
            ' ProductDescription was never set on the new child row; Update fills it in from
            ' Mince.
            Assert.Equal("Mince", product.ProductDescription)
            Assert.Equal(5.5, db.Execute("SELECT [SpecialPrice] FROM [SpecialsProducts] WHERE [SpecialID] = 1 AND [ProductID] = @p0", c.Mince))
            Assert.Equal(1L, db.Execute("SELECT COUNT(*) FROM [SpecialsCompany] WHERE [SpecialID] = 1 AND [CompanyID] = @p0", c.Beta))
            ds = New SpecialsDataSet()
            adapter.Fill(ds)
            ds.Specials(0).SpecialDescription = "Spring sale"
            ds.SpecialsProducts(0).SpecialPrice = 5D
            adapter.Update(ds)
            ' The two scalars are joined as text, so the saved price reads "5".
            Assert.Equal("Spring sale|5", String.Join("|", db.Execute("SELECT [SpecialDescription] FROM [Specials]"), db.Execute("SELECT [SpecialPrice] FROM [SpecialsProducts]")))
            ds = New SpecialsDataSet()
            adapter.Fill(ds)
            ' Only the special is deleted, yet its product and company rows must go with it: the
            ' three counts added together give 0.
            ds.Specials(0).Delete()
            adapter.Update(ds)
            Assert.Equal(0L, db.Execute("SELECT (SELECT COUNT(*) FROM [Specials]) + (SELECT COUNT(*) FROM [SpecialsProducts]) + (SELECT COUNT(*) FROM [SpecialsCompany])"))
        End Using
    End Sub

    ''' <summary>
    ''' Each step edits Easter's active flag in the same set, then adds a child row or a database
    ''' change that makes Update fail. In turn these are a missing product, a missing company, a
    ''' product row stored under the same key, and a description changed in the database. None of
    ''' these Updates may store the flag. Last, Winter is edited while the database is locked.
    ''' </summary>
    <Fact>
    Public Sub SpecialsUpdateRefusesAMissingProductOrCompanyADuplicateAndAChangedRow()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSpecials(db, c)
            Dim adapter As ISpecialsDataAdapter = Factory.GetSpecialsDataAdapter()
            Dim ds As New SpecialsDataSet()
            adapter.Fill(ds)
            ds.Specials(0).SpecialActive = False
            Dim product As SpecialsDataSet.SpecialsProductsRow = ds.SpecialsProducts.NewSpecialsProductsRow()
            ' The values follow the SpecialsProducts column order: special 1, product 99, two
            ' empty columns and price 1.
            product.ItemArray = New Object() {1, 99, Nothing, Nothing, 1D}
            ds.SpecialsProducts.AddSpecialsProductsRow(product)
            Assert.Throws(Of SpecialsDataAdapter.ProductForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' The same row is kept with only its product corrected to Carrot, so the next Update
            ' fails on the company instead.
            product.ProductID = c.Carrot
            Dim company As SpecialsDataSet.SpecialsCompanyRow = ds.SpecialsCompany.NewSpecialsCompanyRow()
            company.SpecialID = 1
            company.CompanyID = 99
            ds.SpecialsCompany.AddSpecialsCompanyRow(company)
            Assert.Throws(Of SpecialsDataAdapter.CompanyForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' The bad company row is removed from the table rather than marked deleted, so Update
            ' makes no attempt to delete it from the database.
            ds.SpecialsCompany.RemoveSpecialsCompanyRow(company)
            ' Carrot is now stored under Easter directly, so the pending added row for the same
            ' pair becomes a duplicate key.
            Put(db, "SpecialsProducts", "SpecialID", 1, "ProductID", c.Carrot, "SpecialPrice", 2)
            Assert.Throws(Of SpecialsDataAdapter.SpecialsProductsDuplicateKeyException)(Sub() adapter.Update(ds))
            ' Removing that stored row clears the duplicate. Renaming Easter in the database then
            ' leaves the edited Easter row out of step with what is stored, so the last refusal is
            ' DataChangedException.
            db.Execute("DELETE FROM [SpecialsProducts] WHERE [ProductID] = @p0", c.Carrot)
            db.Execute("UPDATE [Specials] SET [SpecialDescription] = 'Easter egg' WHERE [SpecialID] = 1")
            Assert.Throws(Of SpecialsDataAdapter.SpecialsDataChangedException)(Sub() adapter.Update(ds))
            ' After four failed Updates, Easter's active flag still reads True in the database.
            Assert.Equal(True, db.Execute("SELECT [SpecialActive] FROM [Specials] WHERE [SpecialID] = 1"))
            ds = New SpecialsDataSet()
            adapter.Fill(ds)
            ' Specials(1) is Winter in the newly filled set.
            ds.Specials(1).SpecialActive = False
            DeliveryRows.WhileLocked(db, Sub() Assert.Throws(Of SpecialsDataAdapter.SpecialsDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub SpecialsReaderOpensAllAndByKey()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSpecials(db, c)
            Assert.Equal("Easter,Winter", Values(New SpecialsDataReader().Open(), "SpecialDescription"))
            Assert.Equal("Winter", Values(New SpecialsDataReader().OpenBySpecialID(2), "SpecialDescription"))
        End Using
    End Sub

    ' The product views and the production and sales reports.

    Private Shared ReadOnly March As New Date(2024, 3, 1), EndOfMarch As New Date(2024, 3, 31, 23, 59, 59)

    ''' <summary>
    ''' Orders A-1 (Alpha: Rump 2 at 12.5 repriced as damaged, Mince 3 at 8), A-2 (Beta: Rump 1 at
    ''' 12.5, Carrot 5 at 1 already picked) and X-1 (Retail Christmas Orders: Mince 6 at 8) in March,
    ''' A-3 (Alpha: Rump 4) in April.
    ''' </summary>
    Private Shared Sub PutSales(ByVal db As FreshDatabase, ByVal c As Catalog)
        ' Alpha's two March lines come to 2 x 12.5 + 3 x 8 = 25 + 24 = 49, the sum the sale
        ' summary checks. A-3 in April gives Alpha a third line only when a range reaches into
        ' April.
        Dim ann As Integer = DeliveryRows.PutEmployee(db, "Ann", "Archer")
        ' Alpha is a Retail company too, so the reports that keep X-1 apart from A-1 cannot be
        ' telling them apart by company type.
        Dim xmas As Integer = Put(db, "Company", "CompanyName", "RETAIL CHRISTMAS ORDERS", "CompanyCode", "XM", "CompanyTypeID", c.Retail)
        Dim a1 As Integer = PutSale(db, ann, c.Alpha, "A-1", "2024-03-05")
        Dim a2 As Integer = PutSale(db, ann, c.Beta, "A-2", "2024-03-10")
        Dim a3 As Integer = PutSale(db, ann, c.Alpha, "A-3", "2024-04-10")
        Dim x1 As Integer = PutSale(db, ann, xmas, "X-1", "2024-03-12")
        PutLine(db, a1, c.Rump, 2, 12.5D, "Damaged", False)
        PutLine(db, a1, c.Mince, 3, 8D, "", False)
        PutLine(db, a2, c.Rump, 1, 12.5D, "", False)
        PutLine(db, a2, c.Carrot, 5, 1D, "", True)
        PutLine(db, a3, c.Rump, 4, 12.5D, "", False)
        PutLine(db, x1, c.Mince, 6, 8D, "", False)
    End Sub

    Private Shared Function PutSale(ByVal db As FreshDatabase, ByVal employee As Integer, ByVal company As Integer, ByVal orderNo As String, ByVal day As String) As Integer
        ' Each order is placed at 09:00 and checked out at 15:00 on the same day, so a range by
        ' order date and one by checkout date take the same orders. The instructions carry the
        ' order number.
        Return Put(db, "Orders", "EmployeeID", employee, "CompanyID", company, "OrderNo", orderNo, "OrderedDate", day & " 09:00:00",
                   "OrderCheckoutDate", day & " 15:00:00", "OrderInstructions", "Gate " & orderNo)
    End Function

    Private Shared Sub PutLine(ByVal db As FreshDatabase, ByVal order As Integer, ByVal product As Integer, ByVal quantity As Decimal, ByVal price As Decimal, ByVal reason As String, ByVal picked As Boolean)
        ' ItemQuantity and OrderItemQuantity get the same value, an empty reason marks a line
        ' whose price was not changed, and the note carries the order's key.
        Put(db, "OrdersDetails", "OrderID", order, "ProductID", product, "ItemQuantity", quantity, "OrderItemQuantity", quantity, "ItemUnitPrice", price,
            "OrderItemWeight", 0, "OrderItemType", "Standard", "PriceChangeReason", reason, "ProductPick", picked, "OrderItemNote", "Note " & order)
    End Sub

    ''' <summary>Fills a plain data set through IDataAdapter, the adapter's fill parameters taking the values.</summary>
    Private Shared Sub FillWith(ByVal adapter As IDataAdapter, ByVal ds As DataSet, ByVal ParamArray values() As Object)
        ' IDataAdapter.Fill takes only the data set, so SetFillParameters first puts the report's
        ' values on the adapter, in the order its own Fill takes them.
        SetFillParameters(adapter, values)
        adapter.Fill(ds)
    End Sub

    ''' <summary>Fills a page of a plain data set, the adapter's fill parameters taking the values.</summary>
    Private Shared Sub PageWith(ByVal adapter As Object, ByVal ds As DataSet, ByVal startRow As Integer, ByVal maxRows As Integer, ByVal ParamArray values() As Object)
        ' The same for FillPage on a plain data set, called late bound because the adapter is
        ' passed as Object.
        SetFillParameters(adapter, values)
        adapter.FillPage(ds, startRow, maxRows)
    End Sub

    ''' <summary>The values of one column of a table's rows, sorted and joined with commas.</summary>
    Private Shared Function Sorted(ByVal table As DataTable, ByVal column As String) As String
        Return Sorted(Values(table, column))
    End Function

    ''' <summary>Values joined with commas, sorted.</summary>
    Private Shared Function Sorted(ByVal values As String) As String
        ' Ordinal sorting makes the text independent of the order the adapter loaded the rows in,
        ' with capitals before small letters. An empty input still gives one empty item.
        Dim list As New List(Of String)(values.Split(","c))
        list.Sort(StringComparer.Ordinal)
        Return String.Join(",", list)
    End Function

    ''' <summary>
    ''' Loads the sale lines of one product within the range. Rump's March lines are in A-1 and A-2,
    ''' for Alpha and Beta, and A-3 in April is left out, so the count is 2 and the page from start
    ''' 1 holds 1 row. Filling without a product and range throws ArgumentException, while the plain
    ''' data set form takes them through the fill parameters.
    ''' </summary>
    <Fact>
    Public Sub ProductCompanySaleLoadsTheProductsLinesOfTheDateRange()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSales(db, c)
            Dim adapter As IProductCompanySaleDataAdapter = Factory.GetProductCompanySaleDataAdapter()
            Dim ds As New ProductCompanySaleDataSet()
            adapter.Fill(ds, c.Rump, March, EndOfMarch)
            Assert.Equal("A-1,A-2", Sorted(ds.OrdersDetails, "OrderNo"))
            Assert.Equal("Alpha,Beta", Sorted(ds.OrdersDetails, "CompanyName"))
            Assert.Equal(2, Factory.GetProductCompanySaleDataAdapter().GetRecordCount(c.Rump, March, EndOfMarch))
            ds = New ProductCompanySaleDataSet()
            Factory.GetProductCompanySaleDataAdapter().FillPage(ds, c.Rump, March, EndOfMarch, 1, 5)
            Assert.Equal(1, ds.OrdersDetails.Count)
            Assert.Throws(Of ArgumentException)(Sub() Factory.GetProductCompanySaleDataAdapter().Fill(New ProductCompanySaleDataSet()))
            Dim plain As New DataSet()
            FillWith(Factory.GetProductCompanySaleDataAdapter(), plain, c.Carrot, March, EndOfMarch)
            Assert.Equal("A-2", Values(plain.Tables("OrdersDetails"), "OrderNo"))
            plain = New DataSet()
            PageWith(Factory.GetProductCompanySaleDataAdapter(), plain, 0, 1, c.Rump, March, EndOfMarch)
            Assert.Equal(1, plain.Tables("OrdersDetails").Rows.Count)
            Assert.Equal("A-1,A-2", Sorted(Values(New ProductCompanySaleDataReader().Open(c.Rump, March, EndOfMarch), "OrderNo")))
        End Using
    End Sub

    ''' <summary>
    ''' Mince is made inactive and a Retail product, Fillet, is added. The company type is given as
    ''' partial text: lower-case "reta" finds Retail's active products, Fillet and Rump, and "Whole"
    ''' finds Carrot. The page from start 1 of those two leaves one row.
    ''' </summary>
    <Fact>
    Public Sub ProductCompanyTypeViewLoadsTheActiveProductsOfTheCompanyType()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            db.Execute("UPDATE [Product] SET [ProductInactive] = 1 WHERE [ProductID] = @p0", c.Mince)
            Put(db, "Product", "ProductPLUCode", "500", "ProductDescription", "Fillet", "ProductTypeID", c.Meat, "ProductPackagingID", c.Box, "CompanyTypeID", c.Retail, "CyhperType", "A")
            Dim ds As New ProductCompanyTypeViewDataSet()
            Factory.GetProductCompanyTypeViewDataAdapter().Fill(ds, "reta")
            Assert.Equal("Fillet,Rump", Sorted(ds.Product, "ProductDescription"))
            Assert.Equal(2, Factory.GetProductCompanyTypeViewDataAdapter().GetRecordCount("reta"))
            ds = New ProductCompanyTypeViewDataSet()
            Factory.GetProductCompanyTypeViewDataAdapter().FillPage(ds, "reta", 1, 5)
            Assert.Equal(1, ds.Product.Count)
            Assert.Equal("Carrot", Values(New ProductCompanyTypeViewDataReader().Open("Whole"), "ProductDescription"))
            Dim plain As New DataSet()
            FillWith(Factory.GetProductCompanyTypeViewDataAdapter(), plain, "Whole")
            Assert.Equal("Carrot", Values(plain.Tables("Product"), "ProductDescription"))
            plain = New DataSet()
            PageWith(Factory.GetProductCompanyTypeViewDataAdapter(), plain, 0, 1, "reta")
            Assert.Equal(1, plain.Tables("Product").Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' Filter takes an SQL condition that must use the adapter's own table aliases: T1 for Product
    ''' and T2 for the product type here. With T1.[ProductTypeID] = 1, Rump and Mince are left, and
    ''' the page from start 1 is Mince. Without a filter, the page from start 2 is Carrot.
    ''' </summary>
    <Fact>
    Public Sub ProductDataLoadsEveryProductAndTheFilteredOnes()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Dim adapter As IProductDataDataAdapter = Factory.GetProductDataDataAdapter()
            Dim ds As New ProductDataDataSet()
            adapter.Fill(ds)
            Assert.Equal("Rump,Mince,Carrot", Values(ds.Product, "ProductDescription"))
            ' The first row carries the joined type, packaging, group and specie texts.
            Assert.Equal("Meat|Box|Steaks|Beef", String.Join("|", ds.Product(0).ProductType, ds.Product(0).ProductPackaging, ds.Product(0).ProductGroupDescription, ds.Product(0).SpecieDescription))
            Assert.Equal(3, Factory.GetProductDataDataAdapter().GetRecordCount())
            adapter = Factory.GetProductDataDataAdapter()
            adapter.Filter = "T1.[ProductTypeID] = 1"
            ds = New ProductDataDataSet()
            adapter.FillPage(ds, 1, 5)
            Assert.Equal("Mince", Values(ds.Product, "ProductDescription"))
            Dim plain As New DataSet()
            Factory.GetProductDataDataAdapter().FillPage(plain, 2, 5)
            Assert.Equal("Carrot", Values(plain.Tables("Product"), "ProductDescription"))
            Dim reader As New ProductDataDataReader()
            reader.Filter = "T2.[ProductType] = 'Veg'"
            Assert.Equal("Carrot", Values(reader.Open(), "ProductDescription"))
        End Using
    End Sub

    ''' <summary>The counts of the product adapters take the Filter that their fills apply.</summary>
    <Fact>
    Public Sub ProductCountsApplyTheFilterOfTheFills()
        ' Each adapter's count is taken under a Filter and must match what a fill under it loads.
        ' Veg leaves Carrot. Beta's exception price is Mince's. PLU 200 is Mince, Retail and
        ' active. Beta's March Rump line is A-2's. The reason report filtered to Mince counts its
        ' two March lines, A-1 and X-1, both given "Short weight" here. The aliases differ by
        ' adapter: the company name is T3 in the exceptions and sales queries.
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSales(db, c)
            PutException(db, c.Rump, c.Alpha, 10D)
            PutException(db, c.Mince, c.Beta, 7D)
            db.Execute("UPDATE [OrdersDetails] SET [PriceChangeReason] = 'Short weight' WHERE [ProductID] = @p0", c.Mince)
            Dim products As IProductDataDataAdapter = Factory.GetProductDataDataAdapter()
            products.Filter = "T2.[ProductType] = 'Veg'"
            Assert.Equal(1, products.GetRecordCount())
            Dim exceptions As IProductExceptionsDataAdapter = Factory.GetProductExceptionsDataAdapter()
            exceptions.Filter = "T3.[CompanyName] = 'Beta'"
            Assert.Equal(1, exceptions.GetRecordCount())
            Dim typeView As IProductCompanyTypeViewDataAdapter = Factory.GetProductCompanyTypeViewDataAdapter()
            typeView.Filter = "T1.[ProductPLUCode] = '200'"
            Assert.Equal(1, typeView.GetRecordCount("reta"))
            Dim sales As IProductCompanySaleDataAdapter = Factory.GetProductCompanySaleDataAdapter()
            sales.Filter = "T3.[CompanyName] = 'Beta'"
            Assert.Equal(1, sales.GetRecordCount(c.Rump, March, EndOfMarch))
            Dim reasons As IPriceChangeReasonRptViewDataAdapter = Factory.GetPriceChangeReasonRptViewDataAdapter()
            reasons.Filter = "T2.[ProductDescription] = 'Mince'"
            ' "%" as the company pattern matches every company name, so only the Filter narrows
            ' the count.
            Assert.Equal(2, reasons.GetRecordCount("%", March, EndOfMarch))
        End Using
    End Sub

    ''' <summary>
    ''' There are two exception prices: Rump's for Alpha and Mince's for Beta. Filtering on
    ''' T3.[CompanyName] leaves Mince's at 7. The page from start 1 leaves one row and the page from
    ''' start 0 both, and the reader returns them by PLU, 100 then 200.
    ''' </summary>
    <Fact>
    Public Sub ProductExceptionsLoadEveryExceptionPriceAndTheFilteredOnes()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutException(db, c.Rump, c.Alpha, 10D)
            PutException(db, c.Mince, c.Beta, 7D)
            Dim adapter As IProductExceptionsDataAdapter = Factory.GetProductExceptionsDataAdapter()
            Dim ds As New ProductExceptionsDataSet()
            adapter.Fill(ds)
            Assert.Equal("Alpha,Beta", Sorted(ds.ProductException, "CompanyName"))
            Assert.Equal(2, Factory.GetProductExceptionsDataAdapter().GetRecordCount())
            adapter = Factory.GetProductExceptionsDataAdapter()
            adapter.Filter = "T3.[CompanyName] = 'Beta'"
            ds = New ProductExceptionsDataSet()
            adapter.Fill(ds)
            ' The price is written with the invariant culture, so 7 reads the same everywhere.
            Assert.Equal("Mince|7", ds.ProductException(0).ProductDescription & "|" & ds.ProductException(0).ExceptionPrice.ToString(Globalization.CultureInfo.InvariantCulture))
            ds = New ProductExceptionsDataSet()
            Factory.GetProductExceptionsDataAdapter().FillPage(ds, 1, 5)
            Assert.Equal(1, ds.ProductException.Count)
            Dim plain As New DataSet()
            Factory.GetProductExceptionsDataAdapter().FillPage(plain, 0, 5)
            Assert.Equal(2, plain.Tables("ProductException").Rows.Count)
            Assert.Equal("100,200", Values(New ProductExceptionsDataReader().Open(), "ProductPLUCode"))
        End Using
    End Sub

    ''' <summary>
    ''' An inactive product, Rump cap with PLU 1001, is added. In ProductSearchView the first value
    ''' "10" finds PLUs 100 and 1001, the inactive one included, and the barcode 200000 finds Mince.
    ''' The third value "C" leaves all four products, so the page from start 1 of two is Mince and
    ''' Carrot. "1001" finds Rump cap alone, and "AC" from start 1 leaves three rows.
    ''' </summary>
    <Fact>
    Public Sub ProductSearchViewsFindTheProductsByCode()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            Put(db, "Product", "ProductPLUCode", "1001", "ProductDescription", "Rump cap", "ProductAccountingCode", "AC1001", "ProductTypeID", c.Meat,
                "ProductPackagingID", c.Box, "CyhperType", "A", "ProductInactive", 1)
            Dim search As New ProductSearchViewDataSet()
            Factory.GetProductSearchViewDataAdapter().Fill(search, "10", 0, "")
            Assert.Equal("Rump,Rump cap", Values(search.Product, "ProductDescription"))
            Assert.Equal(1, Factory.GetProductSearchViewDataAdapter().GetRecordCount("", 200000, ""))
            search = New ProductSearchViewDataSet()
            Factory.GetProductSearchViewDataAdapter().FillPage(search, "", 0, "C", 1, 2)
            Assert.Equal("Mince,Carrot", Values(search.Product, "ProductDescription"))
            Assert.Equal("1001", Values(New ProductSearchViewDataReader().Open("", 0, "1001"), "ProductPLUCode"))
            Dim plain As New DataSet()
            FillWith(Factory.GetProductSearchViewDataAdapter(), plain, "", 300000, "")
            Assert.Equal("Carrot", Values(plain.Tables("Product"), "ProductDescription"))
            plain = New DataSet()
            PageWith(Factory.GetProductSearchViewDataAdapter(), plain, 1, 5, "", 0, "AC")
            Assert.Equal("Mince,Carrot,Rump cap", Values(plain.Tables("Product"), "ProductDescription"))
            ' In ProductSearchView2 the flag False leaves the inactive Rump cap out, so "10" finds
            ' only Rump and the unfiltered page from start 1 is Mince and Carrot. The second value
            ' "cap" with the flag True counts and fills Rump cap. The third value is the barcode,
            ' as in the other searches.
            Dim search2 As New ProductSearchView2DataSet()
            Factory.GetProductSearchView2DataAdapter().Fill(search2, "10", "", 0, "", False)
            Assert.Equal("Rump", Values(search2.Product, "ProductDescription"))
            Assert.Equal(1, Factory.GetProductSearchView2DataAdapter().GetRecordCount("", "cap", 0, "", True))
            search2 = New ProductSearchView2DataSet()
            Factory.GetProductSearchView2DataAdapter().FillPage(search2, "", "", 0, "", False, 1, 5)
            Assert.Equal("Mince,Carrot", Values(search2.Product, "ProductDescription"))
            Assert.Equal("Carrot", Values(New ProductSearchView2DataReader().Open("", "", 300000, "", False), "ProductDescription"))
            plain = New DataSet()
            FillWith(Factory.GetProductSearchView2DataAdapter(), plain, "", "cap", 0, "", True)
            Assert.Equal("Rump cap", Values(plain.Tables("Product"), "ProductDescription"))
            plain = New DataSet()
            PageWith(Factory.GetProductSearchView2DataAdapter(), plain, 0, 1, "", "", 0, "", False)
            Assert.Equal("Rump", Values(plain.Tables("Product"), "ProductDescription"))
            ' ProductView's last value is a product type key, and 0 takes every type: Meat gives
            ' Rump and Mince, Veg gives Carrot. The fourth value "AC3" finds Carrot by its
            ' accounting code AC300. With the flag True and nothing else set, the page holds only
            ' Rump cap, and "ump" under True counts 1, so True here selects the inactive product
            ' rather than adding it.
            Dim view As New ProductViewDataSet()
            Factory.GetProductViewDataAdapter().Fill(view, "", 0, "", "", False, c.Meat)
            Assert.Equal("Rump,Mince", Values(view.Product, "ProductDescription"))
            Assert.Equal(1, Factory.GetProductViewDataAdapter().GetRecordCount("", 0, "ump", "", True, 0))
            view = New ProductViewDataSet()
            Factory.GetProductViewDataAdapter().FillPage(view, "", 0, "", "", False, 0, 1, 1)
            Assert.Equal("Mince", Values(view.Product, "ProductDescription"))
            Assert.Equal("Carrot", Values(New ProductViewDataReader().Open("", 0, "", "AC3", False, 0), "ProductDescription"))
            plain = New DataSet()
            FillWith(Factory.GetProductViewDataAdapter(), plain, "", 0, "", "", False, c.Veg)
            Assert.Equal("Carrot", Values(plain.Tables("Product"), "ProductDescription"))
            plain = New DataSet()
            PageWith(Factory.GetProductViewDataAdapter(), plain, 0, 1, "", 0, "", "", True, 0)
            Assert.Equal("Rump cap", Values(plain.Tables("Product"), "ProductDescription"))
        End Using
    End Sub

    ''' <summary>
    ''' A thirteen-digit EAN barcode and a six-digit company id go into the searches' SQL whole.
    ''' </summary>
    <Fact>
    Public Sub SearchesTakeAThirteenDigitBarcodeAndASixDigitCompany()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            ' Thirteen digits exceed Integer's range, so the barcode is a Long, and the same value
            ' goes to every fill, count and reader below.
            Const Ean As Long = 9300000000017L
            ' Only Carrot carries this barcode, so each form must return Carrot alone.
            db.Execute("UPDATE [Product] SET [ProductEANBarcode] = @p0 WHERE [ProductID] = @p1", Ean, c.Carrot)
            Dim view As New ProductViewDataSet()
            Factory.GetProductViewDataAdapter().Fill(view, "", Ean, "", "", False, 0)
            Assert.Equal("Carrot", Values(view.Product, "ProductDescription"))
            Assert.Equal(1, Factory.GetProductViewDataAdapter().GetRecordCount("", Ean, "", "", False, 0))
            Assert.Equal("Carrot", Values(New ProductViewDataReader().Open("", Ean, "", "", False, 0), "ProductDescription"))
            Dim search As New ProductSearchViewDataSet()
            Factory.GetProductSearchViewDataAdapter().Fill(search, "", Ean, "")
            Assert.Equal("Carrot", Values(search.Product, "ProductDescription"))
            Assert.Equal(1, Factory.GetProductSearchViewDataAdapter().GetRecordCount("", Ean, ""))
            Assert.Equal("Carrot", Values(New ProductSearchViewDataReader().Open("", Ean, ""), "ProductDescription"))
            Dim search2 As New ProductSearchView2DataSet()
            Factory.GetProductSearchView2DataAdapter().Fill(search2, "", "", Ean, "", False)
            Assert.Equal("Carrot", Values(search2.Product, "ProductDescription"))
            Assert.Equal(1, Factory.GetProductSearchView2DataAdapter().GetRecordCount("", "", Ean, "", False))
            Assert.Equal("Carrot", Values(New ProductSearchView2DataReader().Open("", "", Ean, "", False), "ProductDescription"))
            ' Gamma is put with the explicit key 123456 instead of the next number and gets one
            ' March order, G-1, with a single Rump line.
            Dim gamma As Integer = Put(db, "Company", "CompanyID", 123456, "CompanyName", "Gamma", "CompanyCode", "GA")
            PutLine(db, PutSale(db, DeliveryRows.PutEmployee(db, "Ann", "Archer"), gamma, "G-1", "2024-03-07"), c.Rump, 1, 12.5D, "", False)
            Dim summary As New dvProductSaleSummaryDataSet()
            ' The summary takes the range first and the company last; Gamma's one line gives one
            ' row and a count of 1.
            Factory.GetdvProductSaleSummaryDataAdapter().Fill(summary, March, EndOfMarch, gamma)
            Assert.Equal("Rump", Values(summary.OrdersDetails, "ProductDescription"))
            Assert.Equal(1, Factory.GetdvProductSaleSummaryDataAdapter().GetRecordCount(March, EndOfMarch, gamma))
            Assert.Equal("Rump", Values(New dvProductSaleSummaryDataReader().Open(March, EndOfMarch, gamma), "ProductDescription"))
        End Using
    End Sub

    ''' <summary>
    ''' The production reports over March's checkouts: the history takes every line, the level and
    ''' production reports the lines not yet picked outside the Christmas orders, the retail report
    ''' those of the Christmas orders.
    ''' </summary>
    <Theory>
    <InlineData("ProductionHistoryReport", "A-1,A-1,A-2,A-2,X-1", 2)>
    <InlineData("ProductionLevelReport", "A-1,A-1,A-2", 1)>
    <InlineData("ProductionReport", "A-1,A-1,A-2", 1)>
    <InlineData("ProductionRetailReport", "X-1", 0)>
    Public Sub ProductionReportsLoadTheLinesOfTheCheckoutDates(ByVal name As String, ByVal orders As String, ByVal linesOfBeta As Integer)
        ' March has five lines: two in A-1, two in A-2 and one in X-1. The history keeps all five.
        ' The level and production reports drop A-2's picked Carrot and X-1, leaving three. The
        ' retail report keeps only X-1. Beta's lines are A-2's, so filtering by Beta leaves 2, 1,
        ' 1 and 0.
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSales(db, c)
            Dim ds As DataSet = Nothing
            ' Lookup serves the reports too, building each report's data set and adapter by name.
            Dim adapter As Object = Lookup(name, ds)
            adapter.Fill(ds, March, EndOfMarch)
            Dim ids As New List(Of String)
            For Each row As DataRow In ds.Tables("OrdersDetails").Rows
                ' The report rows are checked by order number, looked up from each row's OrderID.
                ' Sorting afterwards makes the order the rows came in irrelevant.
                ids.Add(CStr(db.Execute("SELECT [OrderNo] FROM [Orders] WHERE [OrderID] = @p0", row("OrderID"))))
            Next
            ids.Sort(StringComparer.Ordinal)
            Assert.Equal(orders, String.Join(",", ids))
            Assert.Equal(ids.Count, CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method).GetRecordCount(March, EndOfMarch))
            Dim filtered As Object = CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method)
            ' In the report queries the company table is aliased T7, so this Filter keeps only
            ' Beta's lines.
            filtered.Filter = "T7.[CompanyName] = 'Beta'"
            Lookup(name, ds)
            filtered.Fill(ds, March, EndOfMarch)
            Assert.Equal(linesOfBeta, ds.Tables("OrdersDetails").Rows.Count)
            Lookup(name, ds)
            ' A page from start 1 holds every row but the first, up to five: 5 - 1 = 4 for the
            ' history, and 1 - 1 = 0 for the retail report.
            CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method).FillPage(ds, March, EndOfMarch, 1, 5)
            Assert.Equal(Math.Min(ids.Count - 1, 5), ds.Tables("OrdersDetails").Rows.Count)
            Dim plain As New DataSet()
            FillWith(CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method), plain, March, EndOfMarch)
            Assert.Equal(ids.Count, plain.Tables("OrdersDetails").Rows.Count)
            plain = New DataSet()
            PageWith(CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method), plain, 0, 1, March, EndOfMarch)
            Assert.Equal(1, plain.Tables("OrdersDetails").Rows.Count)
            Dim reader As Object = Activator.CreateInstance(GetType(ProductDataSet).Assembly.GetType("RALBETO." & name & "DataReader"))
            ' The reader's OrderIDs are counted by splitting their joined text. This holds because
            ' every case here has at least one line; an empty reader would still split into one
            ' item.
            Assert.Equal(ids.Count, Values(CType(reader.Open(March, EndOfMarch), IDataReader), "OrderID").Split(","c).Length)
        End Using
    End Sub

    ''' <summary>The production reports count the lines their fills load under the same Filter.</summary>
    <Theory>
    <InlineData("ProductionHistoryReport", 2)>
    <InlineData("ProductionLevelReport", 1)>
    <InlineData("ProductionReport", 1)>
    <InlineData("ProductionRetailReport", 0)>
    Public Sub ProductionReportCountsApplyTheFilterOfTheFills(ByVal name As String, ByVal linesOfBeta As Integer)
        ' The Filter set before the count must narrow it the same way as in the filtered fill.
        ' Beta's lines number 2 in the history, 1 in the level and production reports, and 0 in
        ' the retail report.
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSales(db, c)
            Dim adapter As Object = CallByName(Factory, "Get" & name & "DataAdapter", CallType.Method)
            adapter.Filter = "T7.[CompanyName] = 'Beta'"
            Assert.Equal(linesOfBeta, CInt(adapter.GetRecordCount(March, EndOfMarch)))
        End Using
    End Sub

    ''' <summary>
    ''' The summary returns lines, not product totals. Alpha's March lines, Rump and Mince from A-1,
    ''' sum to 49 in ItemTotalPrice. Through April Alpha has three lines, so the page from start 1
    ''' holds 2, and April alone gives A-3's Rump. Beta's March lines are Rump then Carrot, and the
    ''' page from start 1 is Carrot.
    ''' </summary>
    <Fact>
    Public Sub ProductSaleSummaryLoadsTheCompanysLinesOfTheDateRangeWithTheirTotals()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSales(db, c)
            Dim ds As New dvProductSaleSummaryDataSet()
            Factory.GetdvProductSaleSummaryDataAdapter().Fill(ds, March, EndOfMarch, c.Alpha)
            Assert.Equal("Mince,Rump", Sorted(ds.OrdersDetails, "ProductDescription"))
            Assert.Equal(49D, CDec(ds.OrdersDetails.Compute("SUM(ItemTotalPrice)", "")))
            Assert.Equal(2, Factory.GetdvProductSaleSummaryDataAdapter().GetRecordCount(March, EndOfMarch, c.Alpha))
            ds = New dvProductSaleSummaryDataSet()
            Factory.GetdvProductSaleSummaryDataAdapter().FillPage(ds, March, New Date(2024, 4, 30), c.Alpha, 1, 5)
            Assert.Equal(2, ds.OrdersDetails.Count)
            Assert.Equal("Rump", Values(New dvProductSaleSummaryDataReader().Open(New Date(2024, 4, 1), New Date(2024, 4, 30), c.Alpha), "ProductDescription"))
            Dim plain As New DataSet()
            FillWith(Factory.GetdvProductSaleSummaryDataAdapter(), plain, March, EndOfMarch, c.Beta)
            Assert.Equal("Rump,Carrot", Values(plain.Tables("OrdersDetails"), "ProductDescription"))
            plain = New DataSet()
            PageWith(Factory.GetdvProductSaleSummaryDataAdapter(), plain, 1, 5, March, EndOfMarch, c.Beta)
            Assert.Equal("Carrot", Values(plain.Tables("OrdersDetails"), "ProductDescription"))
        End Using
    End Sub

    ''' <summary>
    ''' Every Mince line is given the reason "Short weight". With "%", the March lines with a reason
    ''' are A-1's Damaged Rump and the Mince lines of A-1 and X-1; A-2's empty reasons are left out.
    ''' The first value is a pattern on the company name. "Al%" counts Alpha's 2, and its page from
    ''' start 1 holds 1. "RETAIL%" finds X-1, entered by Ann. "B%" finds nothing, since Beta's lines
    ''' keep empty reasons.
    ''' </summary>
    <Fact>
    Public Sub PriceChangeReasonReportLoadsTheRepricedLinesOfTheCompanies()
        Using db As New FreshDatabase()
            Dim c As New Catalog(db)
            PutSales(db, c)
            db.Execute("UPDATE [OrdersDetails] SET [PriceChangeReason] = 'Short weight' WHERE [ProductID] = @p0", c.Mince)
            Dim ds As New PriceChangeReasonRptViewDataSet()
            Factory.GetPriceChangeReasonRptViewDataAdapter().Fill(ds, "%", March, EndOfMarch)
            Assert.Equal("Damaged,Short weight,Short weight", Sorted(ds.OrdersDetails, "PriceChangeReason"))
            Assert.Equal(2, Factory.GetPriceChangeReasonRptViewDataAdapter().GetRecordCount("Al%", March, EndOfMarch))
            ds = New PriceChangeReasonRptViewDataSet()
            Factory.GetPriceChangeReasonRptViewDataAdapter().FillPage(ds, "Al%", March, EndOfMarch, 1, 5)
            Assert.Equal(1, ds.OrdersDetails.Count)
            Assert.Equal("Ann", Values(New PriceChangeReasonRptViewDataReader().Open("RETAIL%", March, EndOfMarch), "EmployeeFirstName"))
            Dim plain As New DataSet()
            FillWith(Factory.GetPriceChangeReasonRptViewDataAdapter(), plain, "B%", March, EndOfMarch)
            Assert.Equal(0, plain.Tables("OrdersDetails").Rows.Count)
            plain = New DataSet()
            PageWith(Factory.GetPriceChangeReasonRptViewDataAdapter(), plain, 0, 5, "%", March, EndOfMarch)
            Assert.Equal(3, plain.Tables("OrdersDetails").Rows.Count)
        End Using
    End Sub

End Class
