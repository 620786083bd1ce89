Imports Xunit

''' <summary>
''' The read-only views over companies and contacts (company search, contact search, suburb search,
''' a company's price exceptions, the daily and the extra call lists): each adapter's filtered
''' loads, its fill from the fill parameters into a plain DataSet, and its reader.
''' </summary>
Public Class CompanyViewsTests

    Private Shared Function Column(ByVal table As DataTable, ByVal name As String) As String
        ' Cells are converted with the invariant culture, so decimals print with a dot (12.5,
        ' 7.25) and booleans as "False" on any machine. Rows are joined in table order, which is
        ' the order the adapter returned them.
        Return String.Join("|", table.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(name), Globalization.CultureInfo.InvariantCulture)))
    End Function

    ''' <summary>Companies in two suburbs: three active (two on truck run 3) and one inactive.</summary>
    Private Shared Sub PutCompanies(ByVal db As FreshDatabase)
        Dim footscray As Integer = Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011")
        Dim glebe As Integer = Put(db, "Suburb", "SuburbName", "Glebe", "SuburbPostcode", "2037")
        Dim vic As Integer = Put(db, "State", "StateName", "Victoria")
        Dim cafe As Integer = Put(db, "CompanyType", "CompanyTypeDesc", "Cafe", "CompanyTypeInactive", 0)
        ' Harbour's code is stored with trailing blanks but read back as plain "HB" in the view
        ' test. Harbour Bakery is inserted before Bay Bakery, and the views list them in that
        ' order.
        Put(db, "Company", "CompanyName", "Harbour Bakery", "CompanyCode", "HB  ", "CompanyTruckRunNo", 3, "CompanyDeliveryPriority", 1, "SuburbID", footscray, "StateID", vic, "CompanyTypeID", cafe)
        Put(db, "Company", "CompanyName", "Hill Cafe", "CompanyTruckRunNo", 3, "CompanyDeliveryPriority", 2, "SuburbID", glebe, "StateID", vic)
        Put(db, "Company", "CompanyName", "Bay Bakery", "CompanyTruckRunNo", 5, "CompanyDeliveryPriority", 1, "SuburbID", glebe, "StateID", vic)
        Put(db, "Company", "CompanyName", "Old Bakery", "CompanyTruckRunNo", 3, "CompanyInactive", 1, "SuburbID", footscray, "StateID", vic)
    End Sub

    <Fact>
    Public Sub CompanyViewLoads()
        Using db As New FreshDatabase()
            PutCompanies(db)
            Dim adapter As ICompanyViewDataAdapter = New SimpleDataAdapterFactory().GetCompanyViewDataAdapter()

            Dim bakeries As New CompanyViewDataSet()
            ' The arguments are name text, truck run, delivery priority and the inactive switch,
            ' and 0 means no filter on run or priority. Lowercase "bakery" still finds both active
            ' bakeries. Old Bakery is left out because False lists only active companies.
            adapter.Fill(bakeries, "bakery", 0S, 0S, False)
            Assert.Equal("Harbour Bakery|Bay Bakery", Column(bakeries.Company, "CompanyName"))
            Assert.Equal("HB Footscray Victoria Cafe", String.Join(" ", bakeries.Company(0).CompanyCode, bakeries.Company(0).SuburbName, bakeries.Company(0).StateName, bakeries.Company(0).CompanyTypeDesc))
            Dim run3 As New CompanyViewDataSet()
            ' Run 3 holds Harbour, Hill and Old. Old is inactive, which leaves two.
            adapter.Fill(run3, "", 3S, 0S, False)
            Assert.Equal("Harbour Bakery|Hill Cafe", Column(run3.Company, "CompanyName"))
            Dim inactive As New CompanyViewDataSet()
            ' True lists only inactive companies, so only Old Bakery is returned.
            adapter.Fill(inactive, "", 0S, 0S, True)
            Assert.Equal("Old Bakery", Column(inactive.Company, "CompanyName"))

            Dim page As New CompanyViewDataSet()
            ' Priority 1 matches Harbour and Bay. Starting at row 1 with one row leaves Bay.
            adapter.FillPage(page, "", 0S, 1S, False, 1, 1)
            Assert.Equal("Bay Bakery", Column(page.Company, "CompanyName"))
            ' Run 3 with no priority filter gives Harbour and Hill, so 2. Adding priority 2 keeps
            ' only Hill, so 1. With no filters, three of the four companies are active, so 3.
            Assert.Equal(2, adapter.GetRecordCount("", 3S, 0S, False))
            Assert.Equal(1, adapter.GetRecordCount("", 3S, 2S, False))
            Assert.Equal(3, adapter.GetRecordCount("", 0S, 0S, False))

            ' FillPlain puts the view into a table named "Company", and "cafe" finds only Hill
            ' Cafe.
            Assert.Equal("Hill Cafe", Column(FillPlain(adapter, "cafe", 0, 0, False).Tables("Company"), "CompanyName"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyViewReader()
        Using db As New FreshDatabase()
            PutCompanies(db)
            Using reader As New CompanyViewDataReader()
                ' Only Harbour and Bay have priority 1 among the active bakeries. The capitalised
                ' "Bakery" matches them just as the lowercase text does in the adapter test.
                Assert.Equal(New String() {"Harbour Bakery", "Bay Bakery"}, DeliveryRows.Column(reader.Open("Bakery", 0S, 1S, False), "CompanyName"))
            End Using
        End Using
    End Sub

    ''' <summary>Contacts at two companies: Ann and Andy Smith at Alpha (Andy inactive), Bob Stone at Beta.</summary>
    Private Shared Sub PutContacts(ByVal db As FreshDatabase)
        Dim alpha As Integer = Put(db, "Company", "CompanyName", "Alpha")
        Dim beta As Integer = Put(db, "Company", "CompanyName", "Beta")
        Put(db, "CompanyContact", "CompanyID", alpha, "CompanyContactFirstName", "Ann", "CompanyContactLastName", "Smith", "CompanyEmail", "ann@alpha")
        Put(db, "CompanyContact", "CompanyID", alpha, "CompanyContactFirstName", "Andy", "CompanyContactLastName", "Smith", "CompanyContactInactive", 1)
        Put(db, "CompanyContact", "CompanyID", beta, "CompanyContactFirstName", "Bob", "CompanyContactLastName", "Stone")
    End Sub

    <Fact>
    Public Sub CompanyContactViewLoads()
        Using db As New FreshDatabase()
            PutContacts(db)
            Dim adapter As ICompanyContactViewDataAdapter = New SimpleDataAdapterFactory().GetCompanyContactViewDataAdapter()

            Dim smiths As New CompanyContactViewDataSet()
            ' The three texts filter on company name, first name and last name, each matched as a
            ' part, without regard to case. Unlike the company view, False here does not hide
            ' inactive contacts: Andy is listed.
            adapter.Fill(smiths, "alp", "", "smi", False)
            Assert.Equal("Ann|Andy", Column(smiths.CompanyContact, "CompanyContactFirstName"))
            Assert.Equal("Alpha ann@alpha", smiths.CompanyContact(0).CompanyName & " " & smiths.CompanyContact(0).CompanyEmail)
            Dim inactive As New CompanyContactViewDataSet()
            ' True narrows the list to inactive contacts, so only Andy is returned.
            adapter.Fill(inactive, "", "", "", True)
            Assert.Equal("Andy", Column(inactive.CompanyContact, "CompanyContactFirstName"))

            Dim page As New CompanyContactViewDataSet()
            ' With no filters all three contacts qualify. Starting at row 1 skips Ann and leaves
            ' Andy and Bob.
            adapter.FillPage(page, "", "", "", False, 1, 5)
            Assert.Equal("Andy|Bob", Column(page.CompanyContact, "CompanyContactFirstName"))
            ' "an" matches the first names Ann and Andy but not Bob, so the count is 2.
            Assert.Equal(2, adapter.GetRecordCount("", "an", "", False))

            Assert.Equal("Bob", Column(FillPlain(adapter, "", "bo", "", False).Tables("CompanyContact"), "CompanyContactFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyContactViewReader()
        Using db As New FreshDatabase()
            PutContacts(db)
            Using reader As New CompanyContactViewDataReader()
                Assert.Equal(New String() {"Ann", "Andy"}, DeliveryRows.Column(reader.Open("", "", "Smith", False), "CompanyContactFirstName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SuburbSearchLoads()
        Using db As New FreshDatabase()
            Put(db, "Suburb", "SuburbName", "Richmond", "SuburbPostcode", "3121")
            Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011")
            Put(db, "Suburb", "SuburbName", "North Richmond", "SuburbPostcode", "2754")
            Dim adapter As ISuburbSearchDataAdapter = New SimpleDataAdapterFactory().GetSuburbSearchDataAdapter()

            ' Matches come by name.
            Dim found As New SuburbSearchDataSet()
            ' "rich" finds both Richmonds, ordered by name. North Richmond comes first even though
            ' Richmond was inserted first.
            adapter.Fill(found, "rich")
            Assert.Equal("North Richmond|Richmond", Column(found.Suburb, "SuburbName"))
            Dim page As New SuburbSearchDataSet()
            ' An empty search matches all three suburbs, ordered Footscray, North Richmond,
            ' Richmond. Starting at row 1 with one row gives North Richmond.
            adapter.FillPage(page, "", 1, 1)
            Assert.Equal("North Richmond", Column(page.Suburb, "SuburbName"))
            Assert.Equal(2, adapter.GetRecordCount("Richmond"))

            ' Filter adds a condition on top of the search and stays on this adapter for later
            ' calls. "rich" now returns only the suburb with postcode 3121.
            adapter.Filter = "SuburbPostcode = '3121'"
            Dim filtered As New SuburbSearchDataSet()
            adapter.Fill(filtered, "rich")
            Assert.Equal("Richmond", Column(filtered.Suburb, "SuburbName"))

            ' A second adapter is created so that the plain fill runs without the filter left on
            ' the first one.
            Dim plainAdapter As ISuburbSearchDataAdapter = New SimpleDataAdapterFactory().GetSuburbSearchDataAdapter()
            Assert.Equal("Footscray", Column(FillPlain(plainAdapter, "foot").Tables("Suburb"), "SuburbName"))
        End Using
    End Sub

    <Fact>
    Public Sub SuburbSearchReader()
        Using db As New FreshDatabase()
            Put(db, "Suburb", "SuburbName", "Richmond", "SuburbPostcode", "3121")
            Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011")
            Put(db, "Suburb", "SuburbName", "North Richmond", "SuburbPostcode", "2754")
            Using reader As New SuburbSearchDataReader()
                ' Postcodes come back in suburb-name order: North Richmond's 2754 before
                ' Richmond's 3121.
                Assert.Equal(New String() {"2754", "3121"}, DeliveryRows.Column(reader.Open("Richmond"), "SuburbPostcode"))
            End Using
        End Using
    End Sub

    ''' <summary>Price exceptions of two companies; the first has two products, one of them both.</summary>
    Private Shared Sub PutExceptions(ByVal db As FreshDatabase)
        Dim alpha As Integer = Put(db, "Company", "CompanyName", "Alpha")
        Dim beta As Integer = Put(db, "Company", "CompanyName", "Beta")
        Dim rump As Integer = Put(db, "Product", "ProductPLUCode", "100", "ProductDescription", "Rump")
        Dim mince As Integer = Put(db, "Product", "ProductPLUCode", "200", "ProductDescription", "Mince")
        ' Alpha has Rump and Mince at active prices. Beta has Mince only, marked inactive.
        Put(db, "ProductException", "CompanyID", alpha, "ProductID", rump, "ExceptionPrice", 12.5, "ExceptionStartDate", "2024-03-01 00:00:00", "ExceptionActive", 1)
        Put(db, "ProductException", "CompanyID", alpha, "ProductID", mince, "ExceptionPrice", 7.25, "ExceptionStartDate", "2024-03-02 00:00:00", "ExceptionActive", 1)
        Put(db, "ProductException", "CompanyID", beta, "ProductID", mince, "ExceptionPrice", 7.0, "ExceptionStartDate", "2024-03-03 00:00:00", "ExceptionActive", 0)
    End Sub

    <Fact>
    Public Sub CompanyExceptionsLoads()
        Using db As New FreshDatabase()
            PutExceptions(db)
            Dim adapter As ICompanyExceptionsDataAdapter = New SimpleDataAdapterFactory().GetCompanyExceptionsDataAdapter()

            Dim alpha As New CompanyExceptionsDataSet()
            ' The arguments are company key and product key, and product 0 means every product.
            ' The literal 1 is Alpha's key in a fresh database.
            adapter.Fill(alpha, 1, 0)
            Assert.Equal("Rump|Mince", Column(alpha.ProductException, "ProductDescription"))
            Assert.Equal("12.5|7.25", Column(alpha.ProductException, "ExceptionPrice"))
            Dim alphaMince As New CompanyExceptionsDataSet()
            ' Product key 2 is Mince, whose PLU code comes from the joined product row.
            adapter.Fill(alphaMince, 1, 2)
            Assert.Equal("200", Column(alphaMince.ProductException, "ProductPLUCode"))

            Dim page As New CompanyExceptionsDataSet()
            ' Alpha's two exceptions, starting at row 1 with one row, give Mince.
            adapter.FillPage(page, 1, 0, 1, 1)
            Assert.Equal("Mince", Column(page.ProductException, "ProductDescription"))
            Assert.Equal(2, adapter.GetRecordCount(1, 0))
            ' Beta's Mince exception is inactive yet still counted, so the active flag does not
            ' filter these loads.
            Assert.Equal(1, adapter.GetRecordCount(2, 2))

            ' The stored 0 is read as a Boolean and prints as "False".
            Assert.Equal("False", Column(FillPlain(adapter, 2, 0).Tables("ProductException"), "ExceptionActive"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyExceptionsReader()
        Using db As New FreshDatabase()
            PutExceptions(db)
            Using reader As New CompanyExceptionsDataReader()
                Assert.Equal(New String() {"Rump", "Mince"}, DeliveryRows.Column(reader.Open(1, 0), "ProductDescription"))
            End Using
            Using reader As New CompanyExceptionsDataReader()
                Assert.Equal(New String() {"Mince"}, DeliveryRows.Column(reader.Open(2, 2), "ProductDescription"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CompanyExceptionsFindCompaniesAndProductsWithSixDigitIds()
        Using db As New FreshDatabase()
            Put(db, "Company", "CompanyID", 123456, "CompanyName", "Gamma")
            Put(db, "Product", "ProductID", 234567, "ProductPLUCode", "300", "ProductDescription", "Brisket")
            ' Explicit six-digit keys are used. This exception sets no active flag and is still
            ' found.
            Put(db, "ProductException", "CompanyID", 123456, "ProductID", 234567, "ExceptionPrice", 9.5, "ExceptionStartDate", "2024-03-01 00:00:00")
            Dim adapter As ICompanyExceptionsDataAdapter = New SimpleDataAdapterFactory().GetCompanyExceptionsDataAdapter()

            Dim gamma As New CompanyExceptionsDataSet()
            ' The fill, the count and the reader each find the row by these keys, so six-digit
            ' keys reach the query intact.
            adapter.Fill(gamma, 123456, 234567)
            Assert.Equal("Brisket", Column(gamma.ProductException, "ProductDescription"))
            Assert.Equal(1, adapter.GetRecordCount(123456, 0))
            Using reader As New CompanyExceptionsDataReader()
                Assert.Equal(New String() {"Brisket"}, DeliveryRows.Column(reader.Open(123456, 234567), "ProductDescription"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Contacts to call: Ann (Monday and Wednesday, extra call on the 4th), Bob (Monday, extra call on
    ''' the 6th), Cat (Wednesday, completed) and Dan (Monday, inactive, extra call on the 4th).
    ''' </summary>
    Private Shared Sub PutCallList(ByVal db As FreshDatabase)
        Dim alpha As Integer = Put(db, "Company", "CompanyName", "Alpha")
        ' Each contact's weekday flags, completed and inactive flags, and extra call time decide
        ' which daily list it falls on.
        Put(db, "CompanyContact", "CompanyID", alpha, "CompanyContactFirstName", "Ann", "CompanyContactMonday", 1, "CompanyContactWednesday", 1, "CompanyContactCallTime", "09:00", "CompanyContactAnotherCallDateTime", "2024-03-04 10:00:00")
        Put(db, "CompanyContact", "CompanyID", alpha, "CompanyContactFirstName", "Bob", "CompanyContactMonday", 1, "CompanyContactAnotherCallDateTime", "2024-03-06 10:00:00")
        Put(db, "CompanyContact", "CompanyID", alpha, "CompanyContactFirstName", "Cat", "CompanyContactWednesday", 1, "CompanyContactCompleted", 1, "CompanyContactAnotherCallDateTime", "2024-03-04 11:00:00")
        Put(db, "CompanyContact", "CompanyID", alpha, "CompanyContactFirstName", "Dan", "CompanyContactMonday", 1, "CompanyContactInactive", 1, "CompanyContactAnotherCallDateTime", "2024-03-04 12:00:00")
    End Sub

    <Fact>
    Public Sub DailyCallLoads()
        Using db As New FreshDatabase()
            PutCallList(db)
            Dim adapter As IDailyCallDataAdapter = New SimpleDataAdapterFactory().GetDailyCallDataAdapter()

            ' 2 is Monday, 4 Wednesday; any other day lists every open contact.
            Dim monday As New DailyCallDataSet()
            adapter.Fill(monday, 2)
            ' On Monday, Ann and Bob qualify. Dan is a Monday contact but inactive, and Cat is not
            ' a Monday contact.
            Assert.Equal("Ann|Bob", Column(monday.CompanyContact, "CompanyContactFirstName"))
            ' The call time comes back as the stored text "09:00", alongside the joined company
            ' name.
            Assert.Equal("Alpha 09:00", monday.CompanyContact(0).CompanyName & " " & monday.CompanyContact(0).CompanyContactCallTime)
            Dim wednesday As New DailyCallDataSet()
            adapter.Fill(wednesday, 4)
            ' On Wednesday only Ann qualifies, because Cat is completed.
            Assert.Equal("Ann", Column(wednesday.CompanyContact, "CompanyContactFirstName"))

            Dim page As New DailyCallDataSet()
            ' The arguments are day, starting row and page size. The single row starting at 1 is
            ' Bob.
            adapter.FillPage(page, 1, 1, 1)
            Assert.Equal("Bob", Column(page.CompanyContact, "CompanyContactFirstName"))
            ' The count agrees with the Monday fill above: Ann and Bob.
            Assert.Equal(2, adapter.GetRecordCount(2))
            Assert.Equal(0, adapter.GetRecordCount(6))

            ' FillPlain puts the Wednesday list into a table named "CompanyContact", holding Ann
            ' alone.
            Assert.Equal("Ann", Column(FillPlain(adapter, 4).Tables("CompanyContact"), "CompanyContactFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub DailyCallReader()
        Using db As New FreshDatabase()
            PutCallList(db)
            Using reader As New DailyCallDataReader()
                Assert.Equal(New String() {"Ann", "Bob"}, DeliveryRows.Column(reader.Open(2), "CompanyContactFirstName"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DailyExtraCallLoads()
        Using db As New FreshDatabase()
            PutCallList(db)
            Dim adapter As IDailyExtraCallDataAdapter = New SimpleDataAdapterFactory().GetDailyExtraCallDataAdapter()
            ' The end bound is set to 23:59:59 so that Bob's 10:00 call on the 6th falls inside
            ' the range.
            Dim fourth As New DateTime(2024, 3, 4), sixth As New DateTime(2024, 3, 6, 23, 59, 59)

            Dim week As New DailyExtraCallDataSet()
            ' Ann (the 4th) and Bob (the 6th) are listed. Cat and Dan also have calls on the 4th,
            ' but Cat is completed and Dan is inactive.
            adapter.Fill(week, fourth, sixth)
            Assert.Equal("Ann|Bob", Column(week.CompanyContact, "CompanyContactFirstName"))
            ' The stored extra call time comes back as a DateTime with its time of day intact.
            Assert.Equal(New DateTime(2024, 3, 4, 10, 0, 0), week.CompanyContact(0).CompanyContactAnotherCallDateTime)
            Dim day As New DailyExtraCallDataSet()
            ' A range ending at midnight on the 5th covers only the 4th, so only Ann is listed.
            adapter.Fill(day, fourth, fourth.AddDays(1))
            Assert.Equal("Ann", Column(day.CompanyContact, "CompanyContactFirstName"))

            Dim page As New DailyExtraCallDataSet()
            ' Within the same range, the single row starting at 1 is Bob.
            adapter.FillPage(page, fourth, sixth, 1, 1)
            Assert.Equal("Bob", Column(page.CompanyContact, "CompanyContactFirstName"))
            Assert.Equal(2, adapter.GetRecordCount(fourth, sixth))

            ' A range starting on the 5th excludes Ann's call on the 4th, leaving Bob.
            Assert.Equal("Bob", Column(FillPlain(adapter, fourth.AddDays(1), sixth).Tables("CompanyContact"), "CompanyContactFirstName"))
        End Using
    End Sub

    <Fact>
    Public Sub CallAndSuburbCountsMatchTheirFills()
        Using db As New FreshDatabase()
            PutCallList(db)
            Dim adapter As IDailyExtraCallDataAdapter = New SimpleDataAdapterFactory().GetDailyExtraCallDataAdapter()
            ' The start is half a second after Ann's 10:00 call. The fill and the count must treat
            ' that sub-second bound the same way.
            Dim start As New DateTime(2024, 3, 4, 10, 0, 0, 500), sixth As New DateTime(2024, 3, 6, 23, 59, 59)
            Dim week As New DailyExtraCallDataSet()
            adapter.Fill(week, start, sixth)
            Assert.Equal(week.CompanyContact.Count, adapter.GetRecordCount(start, sixth))
            ' The filter names the contact table as T1. The count query must accept it just as the
            ' fill does, and it leaves only Bob.
            adapter.Filter = "T1.[CompanyContactFirstName] = 'Bob'"
            Assert.Equal(1, adapter.GetRecordCount(start, sixth))

            Put(db, "Suburb", "SuburbName", "Richmond", "SuburbPostcode", "3121")
            Put(db, "Suburb", "SuburbName", "North Richmond", "SuburbPostcode", "2754")
            Dim suburbs As ISuburbSearchDataAdapter = New SimpleDataAdapterFactory().GetSuburbSearchDataAdapter()
            ' "rich" matches two suburbs. The count applies Filter just as the fill does, leaving
            ' the one with postcode 3121.
            suburbs.Filter = "SuburbPostcode = '3121'"
            Assert.Equal(1, suburbs.GetRecordCount("rich"))
        End Using
    End Sub

    <Fact>
    Public Sub DailyExtraCallReader()
        Using db As New FreshDatabase()
            PutCallList(db)
            Using reader As New DailyExtraCallDataReader()
                ' The range runs from midnight on the 4th to midnight on the 7th, which takes in
                ' Ann's call on the 4th and Bob's on the 6th.
                Assert.Equal(New String() {"Ann", "Bob"}, DeliveryRows.Column(reader.Open(New DateTime(2024, 3, 4), New DateTime(2024, 3, 7)), "CompanyContactFirstName"))
            End Using
        End Using
    End Sub

End Class
