Imports Valtatia.XeroInterface
Imports Xero.Api.Core.Model
Imports Xero.Api.Core.Model.Reports
Imports Xero.Api.Infrastructure.Exceptions
Imports Xunit

''' <summary>
''' The accounting jobs of clsXero, each test on a base URL of its own (so on an empty store of the
''' service stand-in), through the constructor that takes the URL and keys. The data is put in
''' place through the part's core client on the same URL.
''' </summary>
Public Class CoreTests
    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets a new Guid; format "N"
    ''' writes it as 32 hex digits without hyphens.
    ''' </summary>
    Private ReadOnly m_url As String = "http://localhost/xero/" & Guid.NewGuid().ToString("N")
    Private ReadOnly m_xero As New clsXero(m_url, "private.pfx", "password", "key", "secret")
    ''' <summary>
    ''' Same URL and keys as m_xero, so the records it creates are the ones m_xero reads.
    ''' </summary>
    Private ReadOnly m_core As New clsXeroApiCore(m_url, "private.pfx", "password", "key", "secret")

    ''' <summary>
    ''' Comma-joins one field of each item in the given order with no spaces, so assertions check
    ''' order as well as content.
    ''' </summary>
    Private Shared Function Joined(Of T)(ByVal items As IEnumerable(Of T), ByVal field As Func(Of T, Object)) As String
        Return String.Join(",", items.Select(field))
    End Function

    <Fact>
    Public Sub AccountsByCode_MatchIgnoresCase()
        m_core.Accounts.Create(New List(Of Account) From {New Account With {.Code = "sal-1"}, New Account With {.Code = "SAL-2"}})

        ' Only sal-1 matches SAL-1: case is ignored, but the code must otherwise be equal, so
        ' SAL-2 is left out.
        Assert.Equal("sal-1", Joined(m_xero.GetAccountsByCode("SAL-1"), Function(a) a.Code))
    End Sub

    <Fact>
    Public Sub AccountsByCode_NothingCode_ThrowsBeforeAnyRequest()
        Assert.Throws(Of NullReferenceException)(Sub() m_xero.GetAccountsByCode(Nothing))
    End Sub

    <Fact>
    Public Sub AccountsByType()
        m_core.Accounts.Create(New List(Of Account) From {
            New Account With {.Code = "200", .Type = "REVENUE"},
            New Account With {.Code = "400", .Type = "EXPENSE"},
            New Account With {.Code = "410", .Type = "EXPENSE"}})

        ' "expense" matches both EXPENSE accounts, in creation order; the REVENUE one is left out.
        Assert.Equal("400,410", Joined(m_xero.GetAccountsByType("expense"), Function(a) a.Code))
    End Sub

    <Fact>
    Public Sub Contacts_AllAndByName_NothingWhenNoneMatches()
        m_core.Contacts.Create(New Contact With {.Name = "Bob Smith"})
        Dim ann = m_core.Contacts.Create(New Contact With {.Name = "Ann Lee"})

        ' Contacts come back in creation order, Bob Smith before Ann Lee.
        Assert.Equal("Bob Smith,Ann Lee", Joined(m_xero.GetContactAll(), Function(c) c.Name))
        Assert.Equal(ann.Id, m_xero.GetContactByName("ANN lee").Id)
        ' A name with no match gives Nothing instead of an exception.
        Assert.Null(m_xero.GetContactByName("Nobody"))
    End Sub

    <Fact>
    Public Sub CreditNote_ImportOne_FoundByNumber()
        ' An empty string is the import's success result.
        Assert.Equal("", m_xero.ImportCreditNote(New CreditNote With {.CreditNoteNumber = "CN-1", .Contact = New Contact With {.Name = "Bob"}}))

        ' The number is matched ignoring case.
        Assert.Equal("Bob", m_xero.GetCreditNotesByNumber("cn-1").Contact.Name)
    End Sub

    <Fact>
    Public Sub CreditNotes_ImportList()
        Dim bob As New Contact With {.Name = "Bob"}
        ' Both notes share one Contact object.
        m_xero.ImportCreditNotes(New List(Of CreditNote) From {
            New CreditNote With {.CreditNoteNumber = "CN-2", .Contact = bob},
            New CreditNote With {.CreditNoteNumber = "CN-3", .Contact = bob}})

        Assert.Equal("CN-2", m_xero.GetCreditNotesByNumber("CN-2").CreditNoteNumber)
        Assert.Equal("CN-3", m_xero.GetCreditNotesByNumber("CN-3").CreditNoteNumber)
    End Sub

    <Fact>
    Public Sub CreditNote_Update_KeepsTheChange()
        m_xero.ImportCreditNote(New CreditNote With {.CreditNoteNumber = "CN-4", .Contact = New Contact With {.Name = "Bob"}})
        Dim note = m_xero.GetCreditNotesByNumber("CN-4")
        note.Contact = New Contact With {.Name = "Ann"}

        ' UpdateCreditNote also answers an empty string on success, and the reread shows the new
        ' contact.
        Assert.Equal("", m_xero.UpdateCreditNote(note))

        Assert.Equal("Ann", m_xero.GetCreditNotesByNumber("CN-4").Contact.Name)
    End Sub

    <Fact>
    Public Sub Items_AllByIdAndByCode()
        Dim a = m_core.Items.Create(New Item With {.Code = "A1"})
        Dim b = m_core.Items.Create(New Item With {.Code = "B2"})

        Assert.Equal("A1,B2", Joined(m_xero.GetItemsAll(), Function(i) i.Code))
        Assert.Equal("B2", m_xero.GetItemsByID(b.Id).Code)
        ' The code lookup ignores case, as it does for accounts.
        Assert.Equal(a.Id, m_xero.GetItemsByCode("a1").Id)
    End Sub

    ''' <summary>A sales and an expense account, with journals in February, March and April 2024.</summary>
    Private Sub MakeLedger()
        ' Each journal carries an account code and an amount; the report tests below add these up
        ' per code.
        m_core.Accounts.Create(New List(Of Account) From {
            New Account With {.Code = "200", .Type = "REVENUE"},
            New Account With {.Code = "400", .Type = "EXPENSE"}})
        m_core.Journals.Create(New List(Of Journal) From {
            New Journal With {.Code = "400", .CreatedDateUTC = New Date(2024, 2, 20), .Amount = 5D},
            New Journal With {.Code = "200", .CreatedDateUTC = New Date(2024, 3, 5), .Amount = 100D},
            New Journal With {.Code = "400", .CreatedDateUTC = New Date(2024, 3, 10), .Amount = 30D},
            New Journal With {.Code = "200", .CreatedDateUTC = New Date(2024, 4, 2), .Amount = 50D}})
    End Sub

    Private Shared Function Rows(ByVal objReport As Report) As String
        Return Joined(objReport.Rows, Function(r) r.Title & "=" & r.Value)
    End Function

    <Fact>
    Public Sub TrialBalance_AddsUpEachAccountToTheEndDate()
        MakeLedger()

        ' Code 400 sums the 5 booked before the range starts and the 30 inside it, giving 35, so
        ' the balance runs from the first journal up to the end date; code 200's 50, booked after
        ' the end, is left out, leaving 100.
        Assert.Equal("200=100,400=35", Rows(m_xero.GetTrialBalanceByDateRange(New Date(2024, 3, 1), New Date(2024, 3, 31))))
    End Sub

    <Fact>
    Public Sub ExecutiveSummary_MonthToDate()
        MakeLedger()

        ' Only the month of the given date counts: income 100 and expenses 30, with the earlier
        ' month's 5 left out, so net profit is 100 - 30 = 70.
        Assert.Equal("Income=100,Expenses=30,Net Profit=70", Rows(m_xero.GetExecutiveSummaryByDateRange(New Date(2024, 3, 31))))
    End Sub

    <Fact>
    Public Sub ProfitLoss_ForTheDates()
        MakeLedger()

        ' Every journal falls in the range: income 100 + 50 = 150, expenses 5 + 30 = 35, net
        ' profit 150 - 35 = 115.
        Assert.Equal("Income=150,Expenses=35,Net Profit=115", Rows(m_xero.GetProfitLossByDateRange(New Date(2024, 2, 1), New Date(2024, 4, 30))))
    End Sub

    <Fact>
    Public Sub ManualJournals_ByDateRange_LeaveOutThoseAfterTheEnd()
        m_core.ManualJournals.Create(New List(Of ManualJournal) From {
            New ManualJournal With {.Date = New Date(2024, 3, 1)},
            New ManualJournal With {.Date = New Date(2024, 3, 5)},
            New ManualJournal With {.Date = New Date(2024, 3, 20)},
            New ManualJournal With {.Date = New Date(2024, 3, 25)}})

        ' Both ends of the range are included, so days 5 and 20 come back and days 1 and 25 do
        ' not.
        Assert.Equal("5,20", Joined(m_xero.GetManualJournalsByDateRange(New Date(2024, 3, 5), New Date(2024, 3, 20)), Function(j) j.Date.Day))
    End Sub

    <Fact>
    Public Sub Journals_ByDateRange()
        m_core.Journals.Create(New List(Of Journal) From {
            New Journal With {.CreatedDateUTC = New Date(2024, 3, 1)},
            New Journal With {.CreatedDateUTC = New Date(2024, 3, 5)},
            New Journal With {.CreatedDateUTC = New Date(2024, 3, 20, 15, 0, 0)},
            New Journal With {.CreatedDateUTC = New Date(2024, 3, 21)}})

        ' The journal at 15:00 on the end day is still in range although the end date has no time,
        ' so the end covers its whole day; day 21 is out.
        Assert.Equal("5,20", Joined(m_xero.GetJournalsByDateRange(New Date(2024, 3, 5), New Date(2024, 3, 20)), Function(j) j.CreatedDateUTC.Day))
    End Sub

    <Fact>
    Public Sub Journals_ByAccountCode()
        m_core.Journals.Create(New List(Of Journal) From {
            New Journal With {.Code = "200", .Amount = 1D},
            New Journal With {.Code = "400", .Amount = 2D},
            New Journal With {.Code = "200", .Amount = 3D}})

        ' Only code 200 journals come back, in creation order: amounts 1 and 3.
        Assert.Equal("1,3", Joined(m_xero.GetJournalsByAccCode("200"), Function(j) j.Amount))
    End Sub

    <Fact>
    Public Sub TaxRate_ByName()
        m_core.TaxRates.Create(New TaxRate With {.Name = "GST on Expenses"})
        Dim income = m_core.TaxRates.Create(New TaxRate With {.Name = "GST on Income"})

        ' The lowercase name finds the income rate, not the expense one.
        Assert.Equal(income.Id, m_xero.GetTaxRateByName("gst on income").Id)
    End Sub

    <Fact>
    Public Sub Invoices_ImportOneAndList_ReadBackByDateRange()
        Dim bob As New Contact With {.Name = "Bob"}
        m_xero.ImportInvoice(New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 6)})
        ' The list import also answers an empty string on success.
        Assert.Equal("", m_xero.ImportInvoices(New List(Of Invoice) From {
            New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 7)},
            New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 8)}}))

        ' The single invoice and the listed ones come back together, in the order they were
        ' imported.
        Assert.Equal("6,7,8", Joined(m_xero.GetInvoicesByDateRange(New Date(2024, 3, 1), New Date(2024, 3, 31)), Function(i) i.Date.Day))
    End Sub

    <Fact>
    Public Sub Invoices_ByDateRange_TakeInBothBoundaryDays()
        Dim bob As New Contact With {.Name = "Bob"}
        m_core.Invoices.Create(New List(Of Invoice) From {
            New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 5)},
            New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 4)},
            New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 20)},
            New Invoice With {.Contact = bob, .Date = New Date(2024, 3, 21)}})

        ' The range starts at 9:00, yet the invoice at midnight on day 5 still comes back, so the
        ' start's time of day is not compared; days 4 and 21 are out.
        Assert.Equal("5,20", Joined(m_xero.GetInvoicesByDateRange(New Date(2024, 3, 5, 9, 0, 0), New Date(2024, 3, 20, 17, 0, 0)), Function(i) i.Date.Day))
    End Sub

    <Fact>
    Public Sub ImportInvoice_WithoutContact_ValidationExceptionReachesCaller()
        ' The missing contact makes the import throw ValidationException to the caller rather than
        ' answer with a string.
        Dim ex = Assert.Throws(Of ValidationException)(Sub() m_xero.ImportInvoice(New Invoice With {.Date = New Date(2024, 3, 6)}))

        Assert.Contains("contact", ex.Message)
        ' The refused invoice was not stored.
        Assert.Empty(m_core.Invoices.Find())
    End Sub

    <Fact>
    Public Sub PurchaseOrders_ImportOneAndList_ByDateRange()
        Dim bob As New Contact With {.Name = "Bob"}
        Assert.Equal("", m_xero.ImportPurchaseOrder(New PurchaseOrder With {.Contact = bob, .Date = New Date(2024, 3, 1)}))
        Assert.Equal("", m_xero.ImportPurchaseOrders(New List(Of PurchaseOrder) From {
            New PurchaseOrder With {.Contact = bob, .Date = New Date(2024, 3, 10)},
            New PurchaseOrder With {.Contact = bob, .Date = New Date(2024, 3, 11)}}))

        ' Day 10, the end of the range, is included, and day 11 is not.
        Assert.Equal("1,10", Joined(m_xero.GetPurchaseOrdersByDateRange(New Date(2024, 3, 1), New Date(2024, 3, 10)), Function(o) o.Date.Day))
    End Sub
End Class
