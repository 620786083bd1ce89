' Wraps two Xero API clients, one for core accounting and one for Australian payroll, behind a
' single class whose methods look up, create and update records. Each constructor builds both
' clients together from the same settings and rate-limiter flag, and each method then calls one of
' them. Most lookups build a text filter expression that the API evaluates, upper-casing both the
' field and the argument so text matches ignore case. Single-record lookups return Nothing when
' nothing matches, list lookups return every match, and create or update methods return an empty
' string when the call completes. The earnings-rate lookup searches a PayItems object fetched
' earlier by GetPayItemsAll rather than calling the API, and every catch block rethrows the
' exception it received.
Imports Xero.Api
Imports Xero.Api.Common
Imports Xero.Api.Core
Imports Xero.Api.Core.Model
Imports Xero.Api.Core.Model.Reports
Imports Xero.Api.Core.Endpoints
Imports Xero.Api.Core.Endpoints.Base
Imports Xero.Api.Infrastructure.Interfaces
Imports Xero.Api.Example.Applications.Models

Imports Xero.Api.Payroll.Common
Imports Xero.Api.Payroll.Australia.Model
Imports Xero.Api.Payroll.Australia.Endpoints
Imports Xero.Api.Payroll.Australia.Request
Imports Xero.Api.Payroll.Australia.Response

Imports Xero.Api.Infrastructure.OAuth

Imports Xero.Api.Infrastructure.Exceptions


Public Class clsXero
    ''' <summary>
    ''' Client for the accounting endpoints (accounts, contacts, invoices, journals, reports and so
    ''' on); set once by a constructor and used by every non-payroll method.
    ''' </summary>
    Private m_xeroAPICore As clsXeroApiCore
    ''' <summary>
    ''' Client for the Australian payroll endpoints (employees, timesheets, pay items, payroll
    ''' calendars); built alongside the core client with the same arguments.
    ''' </summary>
    Private m_xeroAPIPayroll As clsXeroAPIPayroll

    ''' <summary>
    ''' Builds both clients with their own default settings; includeRateLimiter is passed to each,
    ''' so core and payroll calls follow the same choice.
    ''' </summary>
    Public Sub New(Optional ByVal includeRateLimiter As Boolean = False)
        m_xeroAPICore = New clsXeroApiCore(includeRateLimiter)
        m_xeroAPIPayroll = New clsXeroAPIPayroll(includeRateLimiter)
    End Sub

    ''' <summary>
    ''' Builds both clients from explicit connection settings, passing the same base URL, signing
    ''' certificate and password, developer key and secret to each, so core and payroll calls share
    ''' one configuration.
    ''' </summary>
    Public Sub New(ByVal strXeroBaseURL As String, ByVal strXeroSigningCertificate As String, ByVal strXeroSigningCertificatePass As String, ByVal strXeroDeveloperKey As String, ByVal strXeroDeveloperSecret As String, Optional ByVal includeRateLimiter As Boolean = False)
        m_xeroAPICore = New clsXeroApiCore(strXeroBaseURL, strXeroSigningCertificate, strXeroSigningCertificatePass, strXeroDeveloperKey, strXeroDeveloperSecret, includeRateLimiter)
        m_xeroAPIPayroll = New clsXeroAPIPayroll(strXeroBaseURL, strXeroSigningCertificate, strXeroSigningCertificatePass, strXeroDeveloperKey, strXeroDeveloperSecret, includeRateLimiter)
    End Sub


#Region "Account"
    ''' <summary>
    ''' Returns every account whose code equals strCode ignoring case, so "abc" matches "ABC", and
    ''' an empty list when none match. A Nothing argument fails on ToUpper before any request is
    ''' sent, and that exception is rethrown.
    ''' </summary>
    Public Function GetAccountsByCode(ByVal strCode As String) As List(Of Account)
        Try
            ' The filter is text evaluated by the API: strCode is upper-cased here and placed in
            ' quotes, while Code is upper-cased inside the expression, which gives the
            ' case-insensitive compare.
            Dim objCollAcc = m_xeroAPICore.Accounts.Where("Code.ToUpper() == """ & strCode.ToUpper & """").Find().ToList
            Return objCollAcc
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Same filter pattern as GetAccountsByCode, applied to the account Type field; all matches
    ''' come back as a list.
    ''' </summary>
    Public Function GetAccountsByType(ByVal strType As String) As List(Of Account)
        Try
            Dim objCollAcc = m_xeroAPICore.Accounts.Where("Type.ToUpper() == """ & strType.ToUpper & """").Find().ToList
            Return objCollAcc
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Contact"

    ''' <summary>
    ''' Fetches contacts with no filter and copies them into a list.
    ''' </summary>
    Public Function GetContactAll() As List(Of Contact)
        Try
            Return m_xeroAPICore.Contacts.Find.ToList()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the first contact whose name matches ignoring case, or Nothing when none does; if
    ''' several share the name, only the first one the API returns is kept.
    ''' </summary>
    Public Function GetContactByName(ByVal strName As String) As Contact
        Try
            Return m_xeroAPICore.Contacts.Where("Name.ToUpper()==""" & strName.ToUpper & """").Find().FirstOrDefault()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "CreditNote"
    ''' <summary>
    ''' Looks up a credit note by its number ignoring case; Nothing when not found, the first match
    ''' when several share the number.
    ''' </summary>
    Public Function GetCreditNotesByNumber(ByVal strCreditNoteNumber As String) As CreditNote
        Try
            Return m_xeroAPICore.CreditNotes.Where("CreditNoteNumber.ToUpper() == """ & strCreditNoteNumber.ToUpper & """").Find().FirstOrDefault()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends one credit note to be created. The empty string is returned only when Create
    ''' completes; any failure leaves the method through the rethrown exception, so callers never
    ''' receive a non-empty result.
    ''' </summary>
    Public Function ImportCreditNote(ByVal objCreditNote As CreditNote) As String

        Try
            m_xeroAPICore.CreditNotes.Create(objCreditNote)

        Catch vex As ValidationException  ' CASE 1: ValidationException occurred
            Throw vex
        Catch xex As XeroApiException    ' CASE 2: Some other type of Xero API exception occurred
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

        Return ""

    End Function
    ''' <summary>
    ''' Creates a batch of credit notes in one Create call. Only the general catch is present, but
    ''' it rethrows every exception type, so failures reach the caller as in the single-note method.
    ''' </summary>
    Public Function ImportCreditNotes(ByVal listCreditNotes As List(Of CreditNote)) As String
        Try
            m_xeroAPICore.CreditNotes.Create(listCreditNotes)
        Catch ex As Exception
            Throw ex
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Sends changes to an existing credit note; returns an empty string on success and rethrows on
    ''' failure.
    ''' </summary>
    Public Function UpdateCreditNote(ByVal objCreditNote As CreditNote) As String

        Try
            m_xeroAPICore.CreditNotes.Update(objCreditNote)
        Catch vex As ValidationException  ' CASE 1: ValidationException occurred
            Throw vex
        Catch xex As XeroApiException    ' CASE 2: Some other type of Xero API exception occurred
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

        Return ""

    End Function
#End Region

#Region "Items"
    ''' <summary>
    ''' Fetches all items without a filter.
    ''' </summary>
    Public Function GetItemsAll() As List(Of Item)
        Try
            Return m_xeroAPICore.Items.Find.ToList()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Fetches one item by its identifier through Find(Guid) rather than a text filter.
    ''' </summary>
    Public Function GetItemsByID(ByVal guiID As System.Guid) As Item
        Try
            Return m_xeroAPICore.Items.Find(guiID)
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Case-insensitive lookup of an item by code; Nothing when none matches, the first match when
    ''' several do.
    ''' </summary>
    Public Function GetItemsByCode(ByVal strCode As String) As Item
        Try
            Return m_xeroAPICore.Items.Where("Code.ToUpper() == """ & strCode.ToUpper & """").Find().FirstOrDefault()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Reports"
    ''' <summary>
    ''' Builds the trial balance report as at dtEndDate; the report call receives only dtEndDate.
    ''' </summary>
    Public Function GetTrialBalanceByDateRange(ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As Report
        Try
            Dim objReport As Report = m_xeroAPICore.Reports.TrailBalance(dtEndDate)
            Return objReport
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Requests the executive summary report for dtEndDate and returns it as received.
    ''' </summary>
    Public Function GetExecutiveSummaryByDateRange(ByVal dtEndDate As DateTime) As Report
        Try
            Dim objReport As Report = m_xeroAPICore.Reports.ExecutiveSummary(dtEndDate)
            Return objReport
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Requests the profit and loss report, passing the current time Now ahead of the two range
    ''' bounds.
    ''' </summary>
    Public Function GetProfitLossByDateRange(ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As Report
        Try
            Dim objReport As Report = m_xeroAPICore.Reports.ProfitAndLoss(Now, dtStartDate, dtEndDate)
            Return objReport
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "ManualJournals"
    ''' <summary>
    ''' Returns all manual journals in the range as a list; passing the same day as both bounds
    ''' returns that day's journals.
    ''' </summary>
    Public Function GetManualJournalsByDateRange(ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As List(Of ManualJournal)
        Try
            ' Only year, month and day of each bound are used, so the time of day is dropped. Journal
            ' dates are whole days, so both bounds are inclusive.
            Dim objReport As List(Of ManualJournal) = m_xeroAPICore.ManualJournals.Where("Date >= DateTime(" & dtStartDate.Year & "," & dtStartDate.Month & "," & dtStartDate.Day & ") && Date <= DateTime(" & dtEndDate.Year & "," & dtEndDate.Month & "," & dtEndDate.Day & ")").Find().ToList
            Return objReport
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Journals"
    ''' <summary>
    ''' Filters journals by their UTC creation timestamp rather than a journal date. For an end day
    ''' that is the last of its month, AddDays(1) rolls over to day 1 of the next month, so the
    ''' exclusive bound is still a valid date.
    ''' </summary>
    Public Function GetJournalsByDateRange(ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As List(Of Journal)
        Try
            ' Only year, month and day of each bound are used. Journals created at any time on the
            ' start day or the end day are included, so the upper bound is midnight after the end day.
            Dim objReport As List(Of Journal) = m_xeroAPICore.Journals.Where("CreatedDateUTC >= DateTime(" & dtStartDate.Year & "," & dtStartDate.Month & "," & dtStartDate.Day & ") && CreatedDateUTC < DateTime(" & dtEndDate.AddDays(1).Year & "," & dtEndDate.AddDays(1).Month & "," & dtEndDate.AddDays(1).Day & ") ").Find().ToList
            Return objReport
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns journals whose Code field matches strAccountCode ignoring case, as a list that is
    ''' empty when none match.
    ''' </summary>
    Public Function GetJournalsByAccCode(ByVal strAccountCode As String) As List(Of Journal)
        Try
            Dim objReport As List(Of Journal) = m_xeroAPICore.Journals.Where("Code.ToUpper() == """ & strAccountCode.ToUpper & """").Find().ToList
            Return objReport
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "TaxRates"
    ''' <summary>
    ''' Looks up a tax rate by name ignoring case; Nothing when not found.
    ''' </summary>
    Public Function GetTaxRateByName(ByVal strName As String) As TaxRate
        Try
            Return m_xeroAPICore.TaxRates.Where("Name.ToUpper()==""" & strName.ToUpper & """").Find().FirstOrDefault()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Invoices"
    ''' <summary>
    ''' Lists invoices dated within the range. Only the general catch is present, and it rethrows
    ''' every exception unchanged.
    ''' </summary>
    Public Function GetInvoicesByDateRange(ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As List(Of Invoice)
        Try
            ' Both bounds use whole days, as invoice dates do, and are inclusive.
            Return m_xeroAPICore.Invoices.Where("Date >= DateTime(" & dtStartDate.Year & "," & dtStartDate.Month & "," & dtStartDate.Day & ") && Date <= DateTime(" & dtEndDate.Year & "," & dtEndDate.Month & "," & dtEndDate.Day & ")").Find().ToList
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Creates a single invoice; returns an empty string on success and rethrows the exception on
    ''' failure.
    ''' </summary>
    Public Function ImportInvoice(ByVal objInvoice As Invoice) As String

        Try
            m_xeroAPICore.Invoices.Create(objInvoice)

        Catch vex As ValidationException  ' CASE 1: ValidationException occurred
            Throw vex
        Catch xex As XeroApiException    ' CASE 2: Some other type of Xero API exception occurred
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

        Return ""

    End Function
    ''' <summary>
    ''' Creates all invoices in the list in one Create call; the empty string is returned only when
    ''' that call completes.
    ''' </summary>
    Public Function ImportInvoices(ByVal listInvoices As List(Of Invoice)) As String

        Try

            m_xeroAPICore.Invoices.Create(listInvoices)
        Catch ex As Exception
            Throw ex
        End Try

        Return ""

    End Function
#End Region

#Region "PurchaseOrder"
    ''' <summary>
    ''' Creates one purchase order; the empty string signals that Create completed.
    ''' </summary>
    Public Function ImportPurchaseOrder(ByVal objPO As PurchaseOrder) As String
        Try
            m_xeroAPICore.PurchaseOrders.Create(objPO)
        Catch ex As Exception
            Throw ex
        End Try

        Return ""

    End Function
    ''' <summary>
    ''' Creates a list of purchase orders in one Create call.
    ''' </summary>
    Public Function ImportPurchaseOrders(ByVal listPOs As List(Of PurchaseOrder)) As String
        Try
            m_xeroAPICore.PurchaseOrders.Create(listPOs)
        Catch ex As Exception
            Throw ex
        End Try

        Return ""

    End Function


    ''' <summary>
    ''' Uses the endpoint's DateFrom and DateTo settings, chained before Find, instead of a text
    ''' filter, and passes the full DateTime values including time of day.
    ''' </summary>
    Public Function GetPurchaseOrdersByDateRange(ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As List(Of PurchaseOrder)
        Try
            Dim objReport As List(Of PurchaseOrder) = m_xeroAPICore.PurchaseOrders.DateFrom(dtStartDate).DateTo(dtEndDate).Find().ToList
            Return objReport
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "Payroll"
#Region "Get Employee By Name"
    ''' <summary>
    ''' Finds an employee whose first and last names both match ignoring case. The &amp;&amp; makes
    ''' both names required, so a match on only one name is not returned. Returns Nothing when no
    ''' employee matches and the first one when several do.
    ''' </summary>
    Public Function GetPayrollEmployeeByName(ByVal strFirstName As String, ByVal strLastName As String) As Xero.Api.Payroll.Australia.Model.Employee
        Try
            Dim c_EmployeeOK = m_xeroAPIPayroll.Employees.Where("FirstName.ToUpper()==""" & strFirstName.ToUpper & """ && LastName.ToUpper()==""" & strLastName.ToUpper & """").Find().FirstOrDefault()
            Return c_EmployeeOK
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "Timesheet"
    ''' <summary>
    ''' Returns the first timesheet for the given employee whose period lies wholly inside the
    ''' range: it starts on or after the start day and ends on or before the end day. A timesheet
    ''' that overlaps either bound is not matched, and Nothing is returned when none fits.
    ''' </summary>
    Public Function GetTimesheetByDateRange(ByVal guidEmployeeID As Guid, ByVal dtStartDate As DateTime, ByVal dtEndDate As DateTime) As Xero.Api.Payroll.Australia.Model.Timesheet
        Try
            ' The Guid is written as text and parsed back inside the filter, so the expression
            ' compares identifiers rather than strings.
            Return m_xeroAPIPayroll.Timesheets.Where("EmployeeID == Guid.Parse(""" & guidEmployeeID.ToString & """) && (StartDate >= DateTime(" & dtStartDate.Year & "," & dtStartDate.Month & "," & dtStartDate.Day & ") && EndDate <= DateTime(" & dtEndDate.Year & "," & dtEndDate.Month & "," & dtEndDate.Day & "))").Find().FirstOrDefault
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reads the StartDate of the payroll calendar with the given ID. When StartDate has no value,
    ''' GetValueOrDefault gives Date.MinValue. When Find returns Nothing, reading StartDate raises a
    ''' NullReferenceException, which is rethrown.
    ''' </summary>
    Public Function GetTimesheetStartDate(ByVal objPayrollCarlendarID As Guid) As Date
        Try
            Return m_xeroAPIPayroll.PayrollCalendars.Find(objPayrollCarlendarID).StartDate.GetValueOrDefault()

        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Creates a timesheet through the payroll client; returns an empty string on success.
    ''' </summary>
    Public Function ImportTimesheet(ByVal objTimesheet As Xero.Api.Payroll.Australia.Model.Timesheet) As String
        Try
            m_xeroAPIPayroll.Timesheets.Create(objTimesheet)
        Catch ex As Exception
            Throw ex
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Updates an existing timesheet through the payroll client; returns an empty string on
    ''' success.
    ''' </summary>
    Public Function UpdateTimesheet(ByVal objTimesheet As Xero.Api.Payroll.Australia.Model.Timesheet) As String
        Try
            m_xeroAPIPayroll.Timesheets.Update(objTimesheet)
        Catch ex As Exception
            Throw ex
        End Try
        Return ""
    End Function

#End Region

#Region "Pay Items"
    ''' <summary>
    ''' Returns the first PayItems object from the endpoint, or Nothing when there is none. Its
    ''' EarningsRates list is what GetEarningsRatesByName searches.
    ''' </summary>
    Public Function GetPayItemsAll() As Xero.Api.Payroll.Australia.Model.PayItems
        Try

            Return m_xeroAPIPayroll.PayItems.Find.FirstOrDefault()
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Get Earnings Rates By Name"
    ''' <summary>
    ''' Searches the supplied PayItems in memory, with no API call, for the first earnings rate
    ''' whose name matches ignoring case; Nothing when none does. A Nothing objPayItems, or a rate
    ''' with no name checked before the match, raises a NullReferenceException.
    ''' </summary>
    Public Function GetEarningsRatesByName(ByVal objPayItems As Xero.Api.Payroll.Australia.Model.PayItems, ByVal strName As String) As Xero.Api.Payroll.Australia.Model.EarningsRate

        Try
            Return objPayItems.EarningsRates.Find(Function(c) c.Name.ToUpper = strName.ToUpper)
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "PayrollCalenders"
    ''' <summary>
    ''' Fetches one payroll calendar by its ID. GetTimesheetStartDate makes the same call and keeps
    ''' only the start date.
    ''' </summary>
    Public Function GetPayrollCalendarByID(ByVal objPayrollCarlendarID As Guid) As Xero.Api.Payroll.Australia.Model.PayrollCalendar
        Try

            Return m_xeroAPIPayroll.PayrollCalendars.Find(objPayrollCarlendarID)
        Catch vex As ValidationException
            Throw vex
        Catch xex As XeroApiException
            Throw xex
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region
#End Region


End Class
