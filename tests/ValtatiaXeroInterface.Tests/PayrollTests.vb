Imports System.Configuration
Imports Valtatia.XeroInterface
Imports Xero.Api.Payroll.Australia.Model
Imports Xunit

''' <summary>
''' The payroll jobs of clsXero through the parameterless constructor, which reads the base URL and
''' keys from this assembly's .config (with the rate limiter on). The data is put in place through the
''' part's payroll client made with that URL, so both meet in one store of the service stand-in;
''' each test makes its own employees and calendars.
''' </summary>
Public Class PayrollTests
    Private ReadOnly m_xero As New clsXero(True)
    Private ReadOnly m_payroll As New clsXeroAPIPayroll(ConfigurationManager.AppSettings("Uri"), "private.pfx", "password", "key", "secret")

    <Fact>
    Public Sub Employee_ByFirstAndLastName_BothMustMatchIgnoringCase()
        Dim lee = "Lee" & Guid.NewGuid().ToString("N")
        m_payroll.Employees.Create(New Employee With {.FirstName = "Bob", .LastName = lee})
        Dim ann = m_payroll.Employees.Create(New Employee With {.FirstName = "Ann", .LastName = lee})

        Assert.Equal(ann.Id, m_xero.GetPayrollEmployeeByName("ANN", lee.ToLower()).Id)
    End Sub

    <Fact>
    Public Sub Timesheet_ByDateRange_OfTheEmployeeWithinTheDays()
        Dim employeeID = Guid.NewGuid()
        m_payroll.Timesheets.Create(New Timesheet With {.EmployeeID = Guid.NewGuid(), .StartDate = New Date(2024, 3, 4), .EndDate = New Date(2024, 3, 10)})
        Dim sheet = m_payroll.Timesheets.Create(New Timesheet With {.EmployeeID = employeeID, .StartDate = New Date(2024, 3, 4), .EndDate = New Date(2024, 3, 10)})

        Assert.Equal(sheet.Id, m_xero.GetTimesheetByDateRange(employeeID, New Date(2024, 3, 4, 9, 0, 0), New Date(2024, 3, 10)).Id)
        Assert.Null(m_xero.GetTimesheetByDateRange(employeeID, New Date(2024, 3, 5), New Date(2024, 3, 10)))
    End Sub

    <Fact>
    Public Sub Timesheet_ImportThenUpdate()
        Dim employeeID = Guid.NewGuid()
        Assert.Equal("", m_xero.ImportTimesheet(New Timesheet With {.EmployeeID = employeeID, .StartDate = New Date(2024, 3, 4), .EndDate = New Date(2024, 3, 10)}))
        Dim sheet = m_xero.GetTimesheetByDateRange(employeeID, New Date(2024, 3, 4), New Date(2024, 3, 10))
        sheet.EndDate = New Date(2024, 3, 8)

        Assert.Equal("", m_xero.UpdateTimesheet(sheet))

        Assert.Equal(sheet.Id, m_xero.GetTimesheetByDateRange(employeeID, New Date(2024, 3, 4), New Date(2024, 3, 8)).Id)
    End Sub

    <Fact>
    Public Sub TimesheetStartDate_FromTheCalendar_MinValueWhenItHasNone()
        Dim weekly = m_payroll.PayrollCalendars.Create(New PayrollCalendar With {.StartDate = New Date(2024, 3, 4)})
        Dim unset = m_payroll.PayrollCalendars.Create(New PayrollCalendar())

        Assert.Equal(New Date(2024, 3, 4), m_xero.GetTimesheetStartDate(weekly.Id))
        Assert.Equal(Date.MinValue, m_xero.GetTimesheetStartDate(unset.Id))
    End Sub

    <Fact>
    Public Sub PayrollCalendar_ByID()
        m_payroll.PayrollCalendars.Create(New PayrollCalendar With {.StartDate = New Date(2024, 3, 4)})
        Dim fortnightly = m_payroll.PayrollCalendars.Create(New PayrollCalendar With {.StartDate = New Date(2024, 3, 11)})

        Assert.Equal(New Date(2024, 3, 11), m_xero.GetPayrollCalendarByID(fortnightly.Id).StartDate.Value)
    End Sub

    <Fact>
    Public Sub PayItems_All_AndEarningsRateByName()
        ' The pay items are one object a store, so this test takes a base URL of its own.
        Dim url = "http://localhost/xero/" & Guid.NewGuid().ToString("N")
        Dim xero As New clsXero(url, "private.pfx", "password", "key", "secret")
        Dim items As New PayItems
        items.EarningsRates.Add(New EarningsRate With {.Name = "Ordinary Hours"})
        items.EarningsRates.Add(New EarningsRate With {.Name = "Overtime Hours"})
        Call New clsXeroAPIPayroll(url, "private.pfx", "password", "key", "secret").PayItems.Create(items)

        Dim all = xero.GetPayItemsAll()

        Assert.Equal(2, all.EarningsRates.Count)
        Assert.Equal("Overtime Hours", xero.GetEarningsRatesByName(all, "OVERTIME hours").Name)
    End Sub
End Class
