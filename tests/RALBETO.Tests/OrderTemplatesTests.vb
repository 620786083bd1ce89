Imports Xunit

''' <summary>
''' Order templates (templates with their lines, and the template view) and order locations: loads,
''' saves and the refusals their adapters check, and their readers.
''' </summary>
Public Class OrderTemplatesTests

    ''' <summary>
    ''' One factory serves every test in the class, and each test creates its own FreshDatabase
    ''' before it asks the factory for an adapter.
    ''' </summary>
    Private Shared ReadOnly Factory As New SimpleDataAdapterFactory()

    ''' <summary>Templates Weekly (bread and ham) and Friday of Cafe Uno, and Daily of Deli Duo.</summary>
    Private Class Templates
        ''' <summary>
        ''' Shop supplies the companies and products, and the ids below are the ones Put returned
        ''' for the three inserted template rows.
        ''' </summary>
        Public Shop As OrdersTests.Shop
        Public Weekly, Friday, Daily As Integer

        Public Sub New(ByVal db As FreshDatabase)
            Shop = New OrdersTests.Shop(db)
            ' The templates are inserted in the order Weekly, Friday, Daily, and the tests that
            ' sort by OrderTemplateID expect exactly that order. Friday gets no
            ' OrderTemplateActive value and no lines, and Daily is the only template of Deli.
            Weekly = Put(db, "OrderTemplates", "OrderTemplateDescription", "Weekly", "OrderTemplateActive", 1, "CompanyID", Shop.Cafe)
            Friday = Put(db, "OrderTemplates", "OrderTemplateDescription", "Friday", "CompanyID", Shop.Cafe)
            Daily = Put(db, "OrderTemplates", "OrderTemplateDescription", "Daily", "OrderTemplateActive", 1, "CompanyID", Shop.Deli)
            ' Weekly has two lines: bread, quantity 4 at 2.5, and ham, quantity 1 at 10. The load
            ' test expects their ProductPLUCode values as B1 then H1, and the save test looks both
            ' lines up by the key (template id, product id).
            Put(db, "OrderTemplatesDetails", "OrderTemplateID", Weekly, "ProductID", Shop.Bread, "OrderTemplateQty", 4, "OrderTemplatePrice", 2.5, "OrderTemplateItemType", "Unit")
            Put(db, "OrderTemplatesDetails", "OrderTemplateID", Weekly, "ProductID", Shop.Ham, "OrderTemplateQty", 1, "OrderTemplatePrice", 10, "OrderTemplateItemType", "Unit")
        End Sub
    End Class

    ''' <summary>
    ''' Reads the column from each row in the order the rows sit in the table, which is the order
    ''' the adapter loaded them, and converts each value with CStr.
    ''' </summary>
    Private Shared Function Values(ByVal table As DataTable, ByVal column As String) As String()
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(column))).ToArray()
    End Function

    ''' <summary>
    ''' DataTable.Select with an empty filter and "OrderTemplateID" as sort returns every template
    ''' sorted by id, whatever order the rows were added in. The descriptions are joined with "|",
    ''' giving for example "Weekly|Friday|Daily".
    ''' </summary>
    Private Shared Function Names(ByVal ds As OrderTemplatesDataSet) As String
        Return String.Join("|", ds.OrderTemplates.Select("", "OrderTemplateID").Select(Function(r) CStr(r("OrderTemplateDescription"))))
    End Function

    <Fact>
    Public Sub OrderTemplatesLoadWithTheirLines()
        Using db As New FreshDatabase()
            Dim t As New Templates(db)
            Dim adapter As IOrderTemplatesDataAdapter = Factory.GetOrderTemplatesDataAdapter()
            Dim all As New OrderTemplatesDataSet()
            ' Fill with only a set loads every template together with its detail lines.
            ' CompanyName comes from the template's company, and each template's lines are reached
            ' through GetOrderTemplatesDetailsRows.
            adapter.Fill(all)
            Assert.Equal("Weekly|Friday|Daily", Names(all))
            Dim weekly As OrderTemplatesDataSet.OrderTemplatesRow = all.OrderTemplates.FindByOrderTemplateID(t.Weekly)
            Assert.Equal("Cafe Uno", weekly.CompanyName)
            Assert.Equal({"B1", "H1"}, weekly.GetOrderTemplatesDetailsRows().Select(Function(l) l.ProductPLUCode).ToArray())

            Dim plain As New DataSet()
            ' An untyped DataSet still receives tables named OrderTemplates and
            ' OrderTemplatesDetails: three templates and two lines, both of them Weekly's.
            adapter.Fill(plain)
            Assert.Equal("3/2", plain.Tables("OrderTemplates").Rows.Count & "/" & plain.Tables("OrderTemplatesDetails").Rows.Count)

            Dim one As New OrderTemplatesDataSet()
            adapter.Fill(one, t.Weekly)
            Assert.Equal(2, one.OrderTemplatesDetails.Count)
            ' An unknown id is reported in two ways: FillByOrderTemplateID returns False, while
            ' Fill with the same id throws OrderTemplatesNotFoundException.
            Assert.False(adapter.FillByOrderTemplateID(New OrderTemplatesDataSet(), 99))
            Assert.Throws(Of OrderTemplatesDataAdapter.OrderTemplatesNotFoundException)(Sub() adapter.Fill(New OrderTemplatesDataSet(), 99))

            Dim page As New OrderTemplatesDataSet()
            ' FillPage takes a zero-based start row and a maximum row count. With rows Weekly(0),
            ' Friday(1), Daily(2), start 1 with up to 5 rows gives Friday and Daily, while
            ' GetRecordCount still counts all three.
            adapter.FillPage(page, 1, 5)
            Assert.Equal("Friday|Daily", Names(page))
            Assert.Equal(3, adapter.GetRecordCount())
            Dim byCompany As New OrderTemplatesDataSet()
            adapter.FillByCompanyID(byCompany, t.Shop.Cafe)
            Assert.Equal("Weekly|Friday", Names(byCompany))
            Dim companyPage As New OrderTemplatesDataSet()
            ' Cafe's templates are Weekly(0) and Friday(1), so start 1 with 1 row leaves only
            ' Friday.
            adapter.FillPageByCompanyID(companyPage, t.Shop.Cafe, 1, 1)
            Assert.Equal("Friday", Names(companyPage))
            Assert.Equal(1, adapter.GetRecordCountByCompanyID(t.Shop.Deli))

            ' The readers return rows in the same id order as the adapter: Open reads all
            ' templates, OpenByOrderTemplateID reads one and OpenByCompanyID reads one company's
            ' templates.
            Using reader As New OrderTemplatesDataReader()
                Assert.Equal({"Weekly", "Friday", "Daily"}, Column(reader.Open(), "OrderTemplateDescription"))
            End Using
            Using reader As New OrderTemplatesDataReader()
                Assert.Equal({"Daily"}, Column(reader.OpenByOrderTemplateID(t.Daily), "OrderTemplateDescription"))
            End Using
            Using reader As New OrderTemplatesDataReader()
                Assert.Equal({"Weekly", "Friday"}, Column(reader.OpenByCompanyID(t.Shop.Cafe), "OrderTemplateDescription"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Builds a detail line for the given template and product with price 1, item type "Unit" and
    ''' an empty note, then adds it to the set so that Update treats it as an inserted row.
    ''' OrderTemplateID is copied from the template row, so a line for a template that is not yet
    ''' saved carries the set's own id for it.
    ''' </summary>
    Private Shared Function NewLine(ByVal ds As OrderTemplatesDataSet, ByVal template As OrderTemplatesDataSet.OrderTemplatesRow, ByVal product As Integer, ByVal quantity As Decimal) As OrderTemplatesDataSet.OrderTemplatesDetailsRow
        Dim line As OrderTemplatesDataSet.OrderTemplatesDetailsRow = ds.OrderTemplatesDetails.NewOrderTemplatesDetailsRow()
        line.OrderTemplateID = template.OrderTemplateID
        line.ProductID = product
        line.OrderTemplateQty = quantity
        line.OrderTemplatePrice = 1
        line.OrderTemplateItemType = "Unit"
        line.OrderTemplateNote = ""
        ds.OrderTemplatesDetails.AddOrderTemplatesDetailsRow(line)
        Return line
    End Function

    <Fact>
    Public Sub OrderTemplatesUpdateSavesTemplatesWithTheirLinesAndRefusesWhatItChecks()
        Using db As New FreshDatabase()
            Dim t As New Templates(db)
            Dim adapter As IOrderTemplatesDataAdapter = Factory.GetOrderTemplatesDataAdapter()

            Dim ds As New OrderTemplatesDataSet()
            ' AddOrderTemplatesRow takes the description, the company id and the active flag.
            ' Monday and its ham line are inserted by a single Update.
            Dim template As OrderTemplatesDataSet.OrderTemplatesRow = ds.OrderTemplates.AddOrderTemplatesRow("Monday", t.Shop.Deli, True)
            NewLine(ds, template, t.Shop.Ham, 2)
            adapter.Update(ds)
            ' The id is read after Update and matches the database row, so Update has written the
            ' new id back into the template row. The ham line is found under that same id, so the
            ' line was saved with it too.
            Dim id As Integer = template.OrderTemplateID
            Assert.Equal("Monday", Texts(db, "SELECT [OrderTemplateDescription] FROM [OrderTemplates] WHERE [OrderTemplateID] = @p0", id))
            Assert.Equal(CStr(t.Shop.Ham), Texts(db, "SELECT [ProductID] FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @p0", id))

            ds = New OrderTemplatesDataSet()
            adapter.Fill(ds, t.Weekly)
            ' Lines are found by the key (template id, product id). After bread is changed to 6
            ' and ham is deleted, one Update leaves only "bread:6". CAST to INT keeps the stored
            ' quantity from printing with decimals.
            ds.OrderTemplatesDetails.FindByOrderTemplateIDProductID(t.Weekly, t.Shop.Bread).OrderTemplateQty = 6
            ds.OrderTemplatesDetails.FindByOrderTemplateIDProductID(t.Weekly, t.Shop.Ham).Delete()
            adapter.Update(ds)
            Assert.Equal(t.Shop.Bread & ":6", Texts(db, "SELECT [ProductID] || ':' || CAST([OrderTemplateQty] AS INT) FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @p0", t.Weekly))

            ds = New OrderTemplatesDataSet()
            adapter.Fill(ds, t.Weekly)
            ' Deleting the template row alone removes both the template and its lines from the
            ' database. Texts joins the two COUNT results with "|", which gives "0|0".
            ds.OrderTemplates(0).Delete()
            adapter.Update(ds)
            Assert.Equal("0|0", Texts(db, "SELECT COUNT(*) FROM [OrderTemplates] WHERE [OrderTemplateID] = @p0 UNION ALL SELECT COUNT(*) FROM [OrderTemplatesDetails] WHERE [OrderTemplateID] = @p0", t.Weekly))

            ds = New OrderTemplatesDataSet()
            ' Company 99 does not exist, so the insert is refused with
            ' CompanyForeignKeyNotFoundException. Product 99 on a line is refused with
            ' ProductForeignKeyNotFoundException.
            ds.OrderTemplates.AddOrderTemplatesRow("Lost", 99, True)
            Assert.Throws(Of OrderTemplatesDataAdapter.CompanyForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ds = New OrderTemplatesDataSet()
            NewLine(ds, ds.OrderTemplates.AddOrderTemplatesRow("Lost", t.Shop.Deli, True), 99, 1)
            Assert.Throws(Of OrderTemplatesDataAdapter.ProductForeignKeyNotFoundException)(Sub() adapter.Update(ds))
            ' No "Lost" template is left after either refusal, including the second, whose
            ' template row had a valid company and failed only because of its line.
            Assert.Equal("0", Texts(db, "SELECT COUNT(*) FROM [OrderTemplates] WHERE [OrderTemplateDescription] = 'Lost'"))

            ds = New OrderTemplatesDataSet()
            adapter.Fill(ds, t.Daily)
            ' The bread line is inserted straight into the database after the fill, so the set
            ' does not know about it. Adding bread again in the set collides on (Daily, bread),
            ' and the whole Update, with the description change, fails with
            ' OrderTemplatesDetailsDuplicateKeyException.
            Put(db, "OrderTemplatesDetails", "OrderTemplateID", t.Daily, "ProductID", t.Shop.Bread, "OrderTemplateQty", 1, "OrderTemplatePrice", 1)
            ds.OrderTemplates(0).OrderTemplateDescription = "Every day"
            NewLine(ds, ds.OrderTemplates(0), t.Shop.Bread, 3)
            Assert.Throws(Of OrderTemplatesDataAdapter.OrderTemplatesDetailsDuplicateKeyException)(Sub() adapter.Update(ds))

            ds = New OrderTemplatesDataSet()
            adapter.Fill(ds, t.Daily)
            ' The description is changed in the database after the fill while the set changes only
            ' OrderTemplateActive. Update still refuses the save with
            ' OrderTemplatesDataChangedException, because a column the set never touched no longer
            ' matches what was loaded.
            db.Execute("UPDATE [OrderTemplates] SET [OrderTemplateDescription] = 'Nightly' WHERE [OrderTemplateID] = @p0", t.Daily)
            ds.OrderTemplates(0).OrderTemplateActive = False
            Assert.Throws(Of OrderTemplatesDataAdapter.OrderTemplatesDataChangedException)(Sub() adapter.Update(ds))
            ds = New OrderTemplatesDataSet()
            adapter.Fill(ds, t.Daily)
            ds.OrderTemplates(0).OrderTemplateActive = False
            ' When the same kind of change runs inside WhileLocked, it is refused with
            ' OrderTemplatesDataLockedException instead.
            WhileLocked(db, Sub() Assert.Throws(Of OrderTemplatesDataAdapter.OrderTemplatesDataLockedException)(Sub() adapter.Update(ds)))
        End Using
    End Sub

    <Fact>
    Public Sub OrderTemplateViewLoadsTheTemplatesOfACompanyOrAll()
        Using db As New FreshDatabase()
            Dim t As New Templates(db)
            Dim adapter As IOrderTemplateViewDataAdapter = Factory.GetOrderTemplateViewDataAdapter()
            Dim ds As New OrderTemplateViewDataSet()
            ' A company id loads only that company's templates, with CompanyName filled in.
            adapter.Fill(ds, t.Shop.Cafe)
            Assert.Equal({"Weekly", "Friday"}, Values(ds.OrderTemplates, "OrderTemplateDescription"))
            Assert.Equal("Cafe Uno", ds.OrderTemplates(0).CompanyName)
            ds = New OrderTemplateViewDataSet()
            ' Company 0 selects no single company: three templates exist, GetRecordCount(0) is 3,
            ' and start 1 with up to 5 rows gives Friday and Daily.
            adapter.FillPage(ds, 0, 1, 5)
            Assert.Equal({"Friday", "Daily"}, Values(ds.OrderTemplates, "OrderTemplateDescription"))
            Assert.Equal(3, adapter.GetRecordCount(0))
            ' Fill and FillPage on a plain DataSet take no company argument. They use the first
            ' fill parameter, which is set here to Deli's id, so only Daily comes back.
            CType(adapter, IDataAdapter).GetFillParameters()(0).Value = t.Shop.Deli
            Dim plain As New DataSet()
            adapter.Fill(plain)
            Assert.Equal({"Daily"}, Values(plain.Tables(0), "OrderTemplateDescription"))
            plain = New DataSet()
            adapter.FillPage(plain, 0, 1)
            Assert.Equal({"Daily"}, Values(plain.Tables(0), "OrderTemplateDescription"))
            Using reader As New OrderTemplateViewDataReader()
                Assert.Equal({"Daily"}, Column(reader.Open(t.Shop.Deli), "OrderTemplateDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrderTemplateViewLoadsACompanyWithASixDigitID()
        Using db As New FreshDatabase()
            Dim state As Integer = Put(db, "State", "StateName", "Victoria")
            Dim suburb As Integer = Put(db, "Suburb", "SuburbName", "Carlton")
            ' The company gets an explicit six-digit id, 100000. The adapter's Fill, its
            ' GetRecordCount and the reader must all find Sunday by that id.
            Dim company As Integer = Put(db, "Company", "CompanyID", 100000, "CompanyName", "Bistro Tre", "SuburbID", suburb, "StateID", state)
            Put(db, "OrderTemplates", "OrderTemplateDescription", "Sunday", "CompanyID", company)
            Dim adapter As IOrderTemplateViewDataAdapter = Factory.GetOrderTemplateViewDataAdapter()
            Dim ds As New OrderTemplateViewDataSet()
            adapter.Fill(ds, company)
            Assert.Equal({"Sunday"}, Values(ds.OrderTemplates, "OrderTemplateDescription"))
            Assert.Equal(1, adapter.GetRecordCount(company))
            Using reader As New OrderTemplateViewDataReader()
                Assert.Equal({"Sunday"}, Column(reader.Open(company), "OrderTemplateDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub OrdersLocationsLoadSaveAndRefuseWhatTheyCheck()
        Using db As New FreshDatabase()
            Dim s As New OrdersTests.Shop(db)
            ' Shelf is added after the locations Shop creates, so in id order the list reads
            ' Fridge then Shelf.
            Dim shelf As Integer = Put(db, "OrdersLocation", "OrdersLocationDescription", "Shelf", "OrdersLocationActive", 1)
            Dim adapter As IOrdersLocationDataAdapter = Factory.GetOrdersLocationDataAdapter()

            Dim ds As New OrdersLocationDataSet()
            adapter.Fill(ds)
            Assert.Equal({"Fridge", "Shelf"}, Values(ds.OrdersLocation, "OrdersLocationDescription"))
            ds = New OrdersLocationDataSet()
            adapter.Fill(ds, shelf)
            Assert.Equal("Shelf", ds.OrdersLocation(0).OrdersLocationDescription)
            ' As with templates, FillByOrdersLocationID returns False for an unknown id, while
            ' Fill throws OrdersLocationNotFoundException.
            Assert.False(adapter.FillByOrdersLocationID(New OrdersLocationDataSet(), 99))
            Assert.Throws(Of OrdersLocationDataAdapter.OrdersLocationNotFoundException)(Sub() adapter.Fill(New OrdersLocationDataSet(), 99))
            Dim plain As New DataSet()
            adapter.Fill(plain)
            Assert.Equal({"Fridge", "Shelf"}, Values(plain.Tables(0), "OrdersLocationDescription"))
            ds = New OrdersLocationDataSet()
            ' Of the two locations, start row 1 holds only Shelf. GetRecordCount still counts
            ' both.
            adapter.FillPage(ds, 1, 5)
            Assert.Equal("Shelf", ds.OrdersLocation(0).OrdersLocationDescription)
            Assert.Equal(2, adapter.GetRecordCount())

            ds = New OrdersLocationDataSet()
            Dim added As OrdersLocationDataSet.OrdersLocationRow = ds.OrdersLocation.NewOrdersLocationRow()
            added.OrdersLocationDescription = "Freezer"
            added.OrdersLocationActive = True
            ds.OrdersLocation.AddOrdersLocationRow(added)
            ' Update inserts the new row, and only its description and active flag are set before
            ' the save.
            adapter.Update(ds)
            ds = New OrdersLocationDataSet()
            adapter.Fill(ds, shelf)
            ds.OrdersLocation(0).OrdersLocationDescription = "Top shelf"
            adapter.Update(ds)
            ds = New OrdersLocationDataSet()
            adapter.Fill(ds, shelf)
            ds.OrdersLocation(0).Delete()
            adapter.Update(ds)
            ' Freezer has been inserted, Shelf renamed and then deleted, which leaves Fridge and
            ' Freezer in id order.
            Assert.Equal("Fridge|Freezer", Texts(db, "SELECT [OrdersLocationDescription] FROM [OrdersLocation] ORDER BY [OrdersLocationID]"))

            ds = New OrdersLocationDataSet()
            adapter.Fill(ds, s.Fridge)
            ds.OrdersLocation(0).Delete()
            ' Deleting Fridge, which Shop's orders use, is refused with
            ' OrdersInvalidDeleteException. The reader below still finds Fridge afterwards.
            Assert.Throws(Of OrdersLocationDataAdapter.OrdersInvalidDeleteException)(Sub() adapter.Update(ds))
            ds = New OrdersLocationDataSet()
            adapter.Fill(ds, s.Fridge)
            ' The active flag is changed in the database after the fill and the set changes only
            ' the description. Update refuses the save with OrdersLocationDataChangedException,
            ' and the same change inside WhileLocked is refused with
            ' OrdersLocationDataLockedException.
            db.Execute("UPDATE [OrdersLocation] SET [OrdersLocationActive] = 0 WHERE [OrdersLocationID] = @p0", s.Fridge)
            ds.OrdersLocation(0).OrdersLocationDescription = "Cold room"
            Assert.Throws(Of OrdersLocationDataAdapter.OrdersLocationDataChangedException)(Sub() adapter.Update(ds))
            ds = New OrdersLocationDataSet()
            adapter.Fill(ds, s.Fridge)
            ds.OrdersLocation(0).OrdersLocationDescription = "Cold room"
            WhileLocked(db, Sub() Assert.Throws(Of OrdersLocationDataAdapter.OrdersLocationDataLockedException)(Sub() adapter.Update(ds)))
            ' The shared config's connection string is pointed at this test's database file before
            ' the readers, which take no connection argument, are opened.
            AppConfig.Config.Instance.ConnectionString = "Data Source=" & db.FileName

            Using reader As New OrdersLocationDataReader()
                Assert.Equal({"Fridge", "Freezer"}, Column(reader.Open(), "OrdersLocationDescription"))
            End Using
            Using reader As New OrdersLocationDataReader()
                Assert.Equal({"Fridge"}, Column(reader.OpenByOrdersLocationID(s.Fridge), "OrdersLocationDescription"))
            End Using
        End Using
    End Sub

End Class
