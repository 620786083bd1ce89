// Stand-in for the Xero API SDK (no registry serves it): the accounting and payroll items that the
// Valtatia Xero interface reads and that its callers fill, with the members they use, written from
// those calls.
using System;
using System.Collections.Generic;

namespace Xero.Api.Common
{
    /// <summary>An item the service keeps; Create gives it its Id.</summary>
    public abstract class XeroItem
    {
        public Guid Id { get; set; }

        internal XeroItem Copy() => (XeroItem)MemberwiseClone();
    }
}

namespace Xero.Api.Core.Model
{
    using Xero.Api.Common;

    public class Account : XeroItem
    {
        public string Code { get; set; }
        /// <summary>REVENUE and EXPENSE accounts make the profit and loss.</summary>
        public string Type { get; set; }
    }

    public class Contact : XeroItem
    {
        public string Name { get; set; }
    }

    public class CreditNote : XeroItem
    {
        public string CreditNoteNumber { get; set; }
        public Contact Contact { get; set; }
    }

    public class Item : XeroItem
    {
        public string Code { get; set; }
    }

    public class ManualJournal : XeroItem
    {
        public DateTime Date { get; set; }
    }

    /// <summary>One entry of the ledger: an amount on the account with the code, which the reports add up.</summary>
    public class Journal : XeroItem
    {
        public string Code { get; set; }
        public DateTime CreatedDateUTC { get; set; }
        public decimal Amount { get; set; }
    }

    public class TaxRate : XeroItem
    {
        public string Name { get; set; }
    }

    public class Invoice : XeroItem
    {
        public Contact Contact { get; set; }
        public DateTime Date { get; set; }
    }

    public class PurchaseOrder : XeroItem
    {
        public Contact Contact { get; set; }
        public DateTime Date { get; set; }
    }
}

namespace Xero.Api.Core.Model.Reports
{
    public class Report
    {
        public List<ReportRow> Rows { get; set; } = new List<ReportRow>();
    }

    public class ReportRow
    {
        public string Title { get; set; }
        public decimal Value { get; set; }
    }
}

namespace Xero.Api.Payroll.Australia.Model
{
    using Xero.Api.Common;

    public class Employee : XeroItem
    {
        public string FirstName { get; set; }
        public string LastName { get; set; }
    }

    public class Timesheet : XeroItem
    {
        public Guid EmployeeID { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime EndDate { get; set; }
    }

    /// <summary>The organisation's pay items: one object that holds the lists of rates.</summary>
    public class PayItems : XeroItem
    {
        public List<EarningsRate> EarningsRates { get; set; } = new List<EarningsRate>();
    }

    public class EarningsRate
    {
        public string Name { get; set; }
    }

    public class PayrollCalendar : XeroItem
    {
        public DateTime? StartDate { get; set; }
    }
}
