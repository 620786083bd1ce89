Imports Xunit

''' <summary>
''' Companies: the adapter's loads (all, by key and by each of its four parents), its saves and the
''' refusals it checks, and the reader.
''' </summary>
Public Class CompanyTests

    ''' <summary>Two suburbs, two states, a company type and a group, and three companies among them.</summary>
    Private Class Places
        ''' <summary>
        ''' Each field keeps the integer key that Put returns for its row. Tests use these keys to
        ''' find rows and to pass parent ids, instead of assuming how rows are numbered.
        ''' </summary>
        Public Footscray, Glebe, Vic, Nsw, Cafe, North As Integer
        Public Alpha, Beta, Gamma As Integer

        ''' <summary>
        ''' Parents are inserted before the companies that point at them. Alpha has all four
        ''' parents, Beta has no company type and Gamma has no group. That spread gives the
        ''' by-parent counts the tests expect: Footscray, Vic and Cafe each hold Alpha and Gamma;
        ''' North holds Alpha and Beta; Glebe and Nsw hold only Beta.
        ''' </summary>
        Public Sub New(ByVal db As FreshDatabase)
            Footscray = Put(db, "Suburb", "SuburbName", "Footscray", "SuburbPostcode", "3011")
            Glebe = Put(db, "Suburb", "SuburbName", "Glebe", "SuburbPostcode", "2037")
            Vic = Put(db, "State", "StateName", "Victoria")
            Nsw = Put(db, "State", "StateName", "New South Wales")
            Cafe = Put(db, "CompanyType", "CompanyTypeDesc", "Cafe", "CompanyTypeInactive", 0)
            North = Put(db, "Group", "GroupName", "North", "GroupActive", 1)
            Alpha = Put(db, "Company", "CompanyName", "Alpha", "CompanyCode", "A1", "SuburbID", Footscray, "StateID", Vic, "CompanyTypeID", Cafe, "GroupID", North)
            Beta = Put(db, "Company", "CompanyName", "Beta", "CompanyCode", "B1", "SuburbID", Glebe, "StateID", Nsw, "GroupID", North)
            Gamma = Put(db, "Company", "CompanyName", "Gamma", "CompanyCode", "G1", "SuburbID", Footscray, "StateID", Vic, "CompanyTypeID", Cafe)
        End Sub
    End Class

    Private Shared Function Names(ByVal companies As CompanyDataSet) As String
        ' Select with an empty filter and the sort "CompanyID" returns every row in ascending key
        ' order. The joined names therefore follow key order, whatever order the rows were loaded
        ' or paged in.
        Return String.Join("|", companies.Company.Select("", "CompanyID").Select(Function(r) CStr(r("CompanyName"))))
    End Function

    <Fact>
    Public Sub CompanyLoads()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            ' The adapter is never given db, yet it sees the rows Places wrote. It therefore
            ' depends on the FreshDatabase being opened first, which the enclosing Using does.
            Dim adapter As ICompanyDataAdapter = New SimpleDataAdapterFactory().GetCompanyDataAdapter()

            Dim all As New CompanyDataSet()
            adapter.Fill(all)
            Assert.Equal("Alpha|Beta|Gamma", Names(all))
            Dim alpha As CompanyDataSet.CompanyRow = all.Company.FindByCompanyID(p.Alpha)
            ' The loaded row carries the names of its suburb, state, type and group, not only
            ' their ids, so a caller can show a company without loading its parents.
            Assert.Equal("Footscray Victoria Cafe North", String.Join(" ", alpha.SuburbName, alpha.StateName, alpha.CompanyTypeDesc, alpha.GroupName))

            Dim one As New CompanyDataSet()
            adapter.Fill(one, p.Beta)
            Dim beta As CompanyDataSet.CompanyRow = one.Company.FindByCompanyID(p.Beta)
            Assert.Equal("Glebe 2037 New South Wales North", String.Join(" ", beta.SuburbName, beta.SuburbPostcode, beta.StateName, beta.GroupName))
            ' FillByCompanyID reports a missing key by returning False. Fill with the same missing
            ' key throws CompanyNotFoundException, as CompanyRefusals shows.
            Assert.False(adapter.FillByCompanyID(New CompanyDataSet(), 99))

            Dim page As New CompanyDataSet()
            ' The first number acts as a zero-based starting row and the second as the page size.
            ' Starting at 1 skips Alpha, and asking for 5 rows past a total of 3 just returns the
            ' remaining two.
            adapter.FillPage(page, 1, 5)
            Assert.Equal("Beta|Gamma", Names(page))
            Assert.Equal(3, adapter.GetRecordCount())
            ' Plain's DataSet names its table "Company" and holds the same three rows as the typed
            ' fill.
            Assert.Equal(3, Plain(adapter).Tables("Company").Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CompanyLoadsByParent()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            Dim adapter As ICompanyDataAdapter = New SimpleDataAdapterFactory().GetCompanyDataAdapter()

            Dim bySuburb As New CompanyDataSet()
            adapter.FillBySuburbID(bySuburb, p.Footscray)
            Assert.Equal("Alpha|Gamma", Names(bySuburb))
            Dim suburbPage As New CompanyDataSet()
            adapter.FillPageBySuburbID(suburbPage, p.Footscray, 1, 1)
            Assert.Equal("Gamma", Names(suburbPage))
            Assert.Equal(2, adapter.GetRecordCountBySuburbID(p.Footscray))

            Dim byType As New CompanyDataSet()
            ' Company type keys are passed as Short, unlike the other three parents, which take
            ' Integer.
            adapter.FillByCompanyTypeID(byType, CShort(p.Cafe))
            Assert.Equal("Alpha|Gamma", Names(byType))
            Dim typePage As New CompanyDataSet()
            adapter.FillPageByCompanyTypeID(typePage, CShort(p.Cafe), 0, 1)
            Assert.Equal("Alpha", Names(typePage))
            Assert.Equal(2, adapter.GetRecordCountByCompanyTypeID(CShort(p.Cafe)))

            Dim byGroup As New CompanyDataSet()
            adapter.FillByGroupID(byGroup, p.North)
            Assert.Equal("Alpha|Beta", Names(byGroup))
            Dim groupPage As New CompanyDataSet()
            adapter.FillPageByGroupID(groupPage, p.North, 1, 1)
            Assert.Equal("Beta", Names(groupPage))
            Assert.Equal(2, adapter.GetRecordCountByGroupID(p.North))

            Dim byState As New CompanyDataSet()
            adapter.FillByStateID(byState, p.Nsw)
            Assert.Equal("Beta", Names(byState))
            Dim statePage As New CompanyDataSet()
            ' Vic holds Alpha and Gamma. Starting at row 1 skips Alpha, and a page size of 3
            ' overshoots, which leaves only Gamma.
            adapter.FillPageByStateID(statePage, p.Vic, 1, 3)
            Assert.Equal("Gamma", Names(statePage))
            Assert.Equal(2, adapter.GetRecordCountByStateID(p.Vic))
        End Using
    End Sub

    <Fact>
    Public Sub CompanySaves()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            Dim adapter As ICompanyDataAdapter = New SimpleDataAdapterFactory().GetCompanyDataAdapter()
            Dim companies As New CompanyDataSet()
            adapter.Fill(companies)

            ' The new row gets no CompanyID here. Update writes the key the database assigns back
            ' into the row, which is 4 after the three Places companies.
            Dim added As CompanyDataSet.CompanyRow = companies.Company.NewCompanyRow()
            added.CompanyName = "Delta"
            added.CompanyCode = "D1  "
            added.SuburbID = p.Glebe
            added.StateID = p.Nsw
            added.CompanyStandingOrderNoDate = New DateTime(2024, 3, 5, 14, 30, 0)
            companies.Company.AddCompanyRow(added)
            Dim alpha As CompanyDataSet.CompanyRow = companies.Company.FindByCompanyID(p.Alpha)
            alpha.CompanyName = "Alpha Foods"
            ' Moving Alpha to Glebe also changes its joined SuburbName after Update. The save
            ' therefore refreshes the joined names of the rows it writes, not just the new row.
            alpha.SuburbID = p.Glebe
            ' Beta has no type: it is read back as type 0, which the save lets through as none.
            companies.Company.FindByCompanyID(p.Beta).CompanyTel = "9555 0101"
            companies.Company.FindByCompanyID(p.Gamma).Delete()
            ' One Update call applies the insert, both edits and Gamma's delete together.
            adapter.Update(companies)

            Assert.Equal(4, added.CompanyID)
            Assert.Equal("Glebe", added.SuburbName)
            Assert.Equal("Glebe", alpha.SuburbName)
            ' Each output line reads name, suburb key, type key or empty when null, and group key.
            ' Alpha Foods shows 2 1 1 (Glebe, Cafe, North). Beta shows 2 0 1: its missing type
            ' went back as 0, not null. Delta shows 2, an empty type and group 0, because no group
            ' was set. Gamma is gone.
            Assert.Equal("Alpha Foods 2 1 1|Beta 2 0 1|Delta 2  0", Texts(db, "SELECT [CompanyName] || ' ' || [SuburbID] || ' ' || IFNULL([CompanyTypeID], '') || ' ' || [GroupID] FROM [Company] ORDER BY [CompanyID]"))
            ' The code is kept without its trailing blanks, the standing order date without its time.
            Assert.Equal("D1 2024-03-05 00:00:00", Texts(db, "SELECT [CompanyCode] || ' ' || [CompanyStandingOrderNoDate] FROM [Company] WHERE [CompanyID] = 4"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanySaveRefusesMissingParents()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            Dim adapter As ICompanyDataAdapter = New SimpleDataAdapterFactory().GetCompanyDataAdapter()
            Dim companies As New CompanyDataSet()
            ' Only Beta is loaded, so each Update below writes just this one row.
            adapter.Fill(companies, p.Beta)
            Dim beta As CompanyDataSet.CompanyRow = companies.Company(0)

            ' Key 99 exists in no parent table. Each broken key is put right before the next one
            ' is broken, so every Update has exactly one missing parent to refuse.
            beta.SuburbID = 99
            Assert.Throws(Of CompanyDataAdapter.SuburbForeignKeyNotFoundException)(Function() adapter.Update(companies))
            beta.SuburbID = p.Glebe
            beta.StateID = 99
            Assert.Throws(Of CompanyDataAdapter.StateForeignKeyNotFoundException)(Function() adapter.Update(companies))
            beta.StateID = p.Nsw
            beta.CompanyTypeID = 99
            Assert.Throws(Of CompanyDataAdapter.CompanyTypeForeignKeyNotFoundException)(Function() adapter.Update(companies))
            ' Beta had no type to begin with, so its type is cleared to null rather than given a
            ' key.
            beta.SetCompanyTypeIDNull()
            beta.GroupID = 99
            Assert.Throws(Of CompanyDataAdapter.GroupForeignKeyNotFoundException)(Function() adapter.Update(companies))
            ' Four Updates were refused, and the stored GroupID is still North's. A refused save
            ' leaves the row as it was. db.Execute hands back the value as a Long, hence CLng.
            Assert.Equal(CLng(p.North), db.Execute("SELECT [GroupID] FROM [Company] WHERE [CompanyID] = @p0", p.Beta))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyRefusals()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            ' A contact under Beta is what makes the later delete of Beta fail.
            Put(db, "CompanyContact", "CompanyID", p.Beta, "CompanyContactFirstName", "Ann")
            Dim adapter As ICompanyDataAdapter = New SimpleDataAdapterFactory().GetCompanyDataAdapter()
            Assert.Throws(Of CompanyDataAdapter.CompanyNotFoundException)(Function() adapter.Fill(New CompanyDataSet(), 99))

            Dim companies As New CompanyDataSet()
            adapter.Fill(companies)
            ' The stored row is changed in a column the edit never touches. Update still throws
            ' CompanyDataChangedException, so any difference from the loaded copy blocks the save,
            ' not only a clash on the edited column.
            db.Execute("UPDATE [Company] SET [CompanyTel] = '9999' WHERE [CompanyID] = @p0", p.Alpha)
            companies.Company.FindByCompanyID(p.Alpha).CompanyName = "Alpha Foods"
            Assert.Throws(Of CompanyDataAdapter.CompanyDataChangedException)(Function() adapter.Update(companies))

            ' The data is reloaded so the next case starts from the current stored values, not
            ' from the stale copy that was just refused.
            companies = New CompanyDataSet()
            adapter.Fill(companies)
            companies.Company.FindByCompanyID(p.Alpha).CompanyName = "Alpha Foods"
            ' An identical edit on freshly loaded data throws CompanyDataLockedException while
            ' WhileLocked runs its action.
            WhileLocked(db, Sub() Assert.Throws(Of CompanyDataAdapter.CompanyDataLockedException)(Function() adapter.Update(companies)))

            companies = New CompanyDataSet()
            adapter.Fill(companies)
            companies.Company.FindByCompanyID(p.Beta).Delete()
            Assert.Throws(Of CompanyDataAdapter.CompanyContactInvalidDeleteException)(Function() adapter.Update(companies))
            ' After all three refusals the stored names are unchanged: Alpha was never renamed and
            ' Beta was never deleted.
            Assert.Equal("Alpha|Beta|Gamma", Texts(db, "SELECT [CompanyName] FROM [Company] ORDER BY [CompanyID]"))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyDeleteRefusedByEachKindOfChild()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            ' Maps each company's key to the exception that deleting it must raise, one company
            ' per kind of child row.
            Dim refusals As New Dictionary(Of Integer, Type)
            ' The name uses the map's current count, so each call inserts a differently named
            ' company. The first call is made before any entry is added, so it is named with count
            ' 0.
            Dim company As Func(Of Integer) = Function() Put(db, "Company", "CompanyName", "Child " & refusals.Count, "SuburbID", p.Glebe, "StateID", p.Nsw)
            Dim id As Integer = company()
            Put(db, "OrderTemplates", "CompanyID", id, "OrderTemplateDescription", "Weekly")
            refusals.Add(id, GetType(CompanyDataAdapter.OrderTemplatesInvalidDeleteException))
            id = company()
            Put(db, "Orders", "CompanyID", id, "OrderNo", "A-1")
            refusals.Add(id, GetType(CompanyDataAdapter.OrdersInvalidDeleteException))
            id = company()
            ' A ProductException row needs a product. One is inserted inline, and the key Put
            ' returns becomes the ProductID.
            Put(db, "ProductException", "CompanyID", id, "ProductID", Put(db, "Product", "ProductDescription", "Rump"))
            refusals.Add(id, GetType(CompanyDataAdapter.ProductExceptionInvalidDeleteException))
            id = company()
            Put(db, "SpecialsCompany", "CompanyID", id, "SpecialID", 1)
            refusals.Add(id, GetType(CompanyDataAdapter.SpecialsCompanyInvalidDeleteException))
            Dim adapter As ICompanyDataAdapter = New SimpleDataAdapterFactory().GetCompanyDataAdapter()

            ' Each company is loaded alone and marked deleted, and its Update must throw the type
            ' mapped to its key.
            For Each refusal As KeyValuePair(Of Integer, Type) In refusals
                Dim companies As New CompanyDataSet()
                adapter.Fill(companies, refusal.Key)
                companies.Company(0).Delete()
                Assert.Throws(refusal.Value, Function() adapter.Update(companies))
            Next
            ' Seven companies are the three from Places plus the four children. None of the
            ' refused deletes removed a row.
            Assert.Equal(7L, db.Execute("SELECT COUNT(*) FROM [Company]"))

            ' A company type that a product names can't go either.
            Dim retail As Integer = Put(db, "CompanyType", "CompanyTypeDesc", "Retail", "CompanyTypeInactive", 0)
            ' The product points at the new type. Deleting that type through the type adapter must
            ' then be refused the same way a company with children is.
            Put(db, "Product", "ProductDescription", "Mince", "CompanyTypeID", retail)
            Dim types As New CompanyTypeDataSet()
            Dim typeAdapter As ICompanyTypeDataAdapter = New SimpleDataAdapterFactory().GetCompanyTypeDataAdapter()
            typeAdapter.Fill(types, CShort(retail))
            types.CompanyType(0).Delete()
            Assert.Throws(Of CompanyTypeDataAdapter.ProductInvalidDeleteException)(Function() typeAdapter.Update(types))
        End Using
    End Sub

    <Fact>
    Public Sub CompanyReader()
        Using db As New FreshDatabase()
            Dim p As New Places(db)
            ' Each query opens a new reader, and Using disposes it before the next one opens.
            ' Names come back in the same key order as the adapter fills.
            Using reader As New CompanyDataReader()
                Assert.Equal(New String() {"Alpha", "Beta", "Gamma"}, Column(reader.Open(), "CompanyName"))
            End Using
            Using reader As New CompanyDataReader()
                Assert.Equal(New String() {"Beta"}, Column(reader.OpenByCompanyID(p.Beta), "CompanyName"))
            End Using
            Using reader As New CompanyDataReader()
                Assert.Equal(New String() {"Alpha", "Gamma"}, Column(reader.OpenByStateID(p.Vic), "CompanyName"))
            End Using
            Using reader As New CompanyDataReader()
                Assert.Equal(New String() {"Alpha", "Beta"}, Column(reader.OpenByGroupID(p.North), "CompanyName"))
            End Using
            Using reader As New CompanyDataReader()
                Assert.Equal(New String() {"Alpha", "Gamma"}, Column(reader.OpenByCompanyTypeID(CShort(p.Cafe)), "CompanyName"))
            End Using
            Using reader As New CompanyDataReader()
                Assert.Equal(New String() {"Beta"}, Column(reader.OpenBySuburbID(p.Glebe), "CompanyName"))
            End Using
        End Using
    End Sub

End Class
