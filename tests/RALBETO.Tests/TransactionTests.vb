Imports Deklarit.Data
Imports Xunit

''' <summary>
''' The factory's DeklaritTransaction: the adapters' saves on the thread join it, so its Commit
''' keeps them all and its Rollback discards them all.
''' </summary>
Public Class TransactionTests

    ' A company type, then a company of that type, saved through the factory's adapters; the
    ' company's save checks its type against the row the transaction has not committed yet.
    Private Shared Sub SaveTypeAndCompany(ByVal factory As SimpleDataAdapterFactory, ByVal suburbID As Integer, ByVal stateID As Integer)
        Dim types As New CompanyTypeDataSet()
        Dim companyType As CompanyTypeDataSet.CompanyTypeRow = types.CompanyType.NewCompanyTypeRow()
        companyType.CompanyTypeDesc = "Wholesale"
        companyType.CompanyTypeInactive = False
        types.CompanyType.AddCompanyTypeRow(companyType)
        ' The type is saved first, and its CompanyTypeID is read from the row after this save for
        ' the company below.
        factory.GetCompanyTypeDataAdapter().Update(types)

        Dim companies As New CompanyDataSet()
        Dim company As CompanyDataSet.CompanyRow = companies.Company.NewCompanyRow()
        company.CompanyName = "Harbour Bakery"
        company.SuburbID = suburbID
        company.StateID = stateID
        ' This key comes from the type's save, not from a value the test set.
        company.CompanyTypeID = companyType.CompanyTypeID
        companies.Company.AddCompanyRow(company)
        factory.GetCompanyDataAdapter().Update(companies)
    End Sub

    Private Shared Function PutSuburb(ByVal db As FreshDatabase) As Integer
        ' The insert and last_insert_rowid run as one batch, and CInt narrows the returned Long to
        ' the key; suburb and state are written before any transaction opens, so a rollback leaves
        ' them in place.
        Return CInt(db.Execute("INSERT INTO [Suburb] ([SuburbName], [SuburbPostcode], [SuburbState]) VALUES (@p0, @p1, @p2); SELECT last_insert_rowid()", "Footscray", "3011", "VIC"))
    End Function

    Private Shared Function PutState(ByVal db As FreshDatabase) As Integer
        Return CInt(db.Execute("INSERT INTO [State] ([StateName]) VALUES (@p0); SELECT last_insert_rowid()", "Victoria"))
    End Function

    <Fact>
    Public Sub CommitKeepsBothSaves()
        Using db As New FreshDatabase()
            Dim suburbID As Integer = PutSuburb(db), stateID As Integer = PutState(db)
            Dim factory As New SimpleDataAdapterFactory()
            ' The transaction is opened before either save, and Using disposes it after Commit or
            ' Rollback.
            Using transaction As IDeklaritTransaction = factory.GetDeklaritTransaction()
                SaveTypeAndCompany(factory, suburbID, stateID)
                transaction.Commit()
            End Using
            ' The join finds the company together with its type, so both saves were kept.
            Assert.Equal("Wholesale", db.Execute("SELECT T.[CompanyTypeDesc] FROM [Company] C INNER JOIN [CompanyType] T ON T.[CompanyTypeID] = C.[CompanyTypeID] WHERE C.[CompanyName] = @p0", "Harbour Bakery"))
        End Using
    End Sub

    <Fact>
    Public Sub RollbackDiscardsBothSaves()
        Using db As New FreshDatabase()
            Dim suburbID As Integer = PutSuburb(db), stateID As Integer = PutState(db)
            Dim factory As New SimpleDataAdapterFactory()
            Using transaction As IDeklaritTransaction = factory.GetDeklaritTransaction()
                SaveTypeAndCompany(factory, suburbID, stateID)
                ' Rollback runs before the Using block ends, discarding both saves.
                transaction.Rollback()
            End Using
            ' The type's count is zero too, not only the company's.
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [CompanyType]"))
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [Company]"))
        End Using
    End Sub

    ' Another thread's transaction ends while this thread's is open; the saves still join this
    ' thread's transaction, so its Rollback discards them.
    <Fact>
    Public Sub AnotherThreadsTransactionEndingLeavesThisOneInPlace()
        Using db As New FreshDatabase()
            Dim suburbID As Integer = PutSuburb(db), stateID As Integer = PutState(db)
            Dim factory As New SimpleDataAdapterFactory()
            Using transaction As IDeklaritTransaction = factory.GetDeklaritTransaction()
                ' The second transaction is opened and committed on its own thread, with nothing
                ' saved in it.
                Dim other As New System.Threading.Thread(Sub()
                                                             Using second As IDeklaritTransaction = factory.GetDeklaritTransaction()
                                                                 second.Commit()
                                                             End Using
                                                         End Sub)
                other.Start()
                ' Join waits until that transaction has ended before this thread saves.
                other.Join()
                SaveTypeAndCompany(factory, suburbID, stateID)
                transaction.Rollback()
            End Using
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [CompanyType]"))
            Assert.Equal(0L, db.Execute("SELECT COUNT(*) FROM [Company]"))
        End Using
    End Sub
End Class
