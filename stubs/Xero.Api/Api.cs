// Stand-in for the Xero API SDK (no registry serves it): the core and Australian payroll clients and
// their endpoints, as the Valtatia Xero interface calls them. Requests go to the in-process stand-in
// of Xero's service (Service.cs), one for each base URL.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Dynamic.Core;
using System.Linq.Dynamic.Core.Exceptions;
using Xero.Api.Common;
using Xero.Api.Core.Endpoints;
using Xero.Api.Core.Endpoints.Base;
using Xero.Api.Core.Model;
using Xero.Api.Core.Model.Reports;
using Xero.Api.Example.Applications.Private;
using Xero.Api.Infrastructure.Exceptions;
using Xero.Api.Infrastructure.OAuth;
using Xero.Api.Payroll.Australia.Model;
using Xero.Api.Serialization;
using Xero.Api.Service;
using Limiter = Xero.Api.Infrastructure.RateLimiter.RateLimiter;

namespace Xero.Api.Core
{
    public class XeroCoreApi
    {
        public XeroCoreApi(string baseUri, PrivateAuthenticator authenticator, Consumer consumer, object user,
            DefaultMapper jsonMapper, DefaultMapper xmlMapper, Limiter rateLimiter)
        {
            var connection = new Connection(baseUri, rateLimiter);
            Accounts = new XeroEndpoint<Account>(connection);
            Contacts = new XeroEndpoint<Contact>(connection);
            CreditNotes = new XeroEndpoint<CreditNote>(connection);
            Items = new XeroEndpoint<Item>(connection);
            ManualJournals = new XeroEndpoint<ManualJournal>(connection);
            Journals = new XeroEndpoint<Journal>(connection);
            TaxRates = new XeroEndpoint<TaxRate>(connection);
            Invoices = new XeroEndpoint<Invoice>(connection);
            PurchaseOrders = new PurchaseOrdersEndpoint(connection);
            Reports = new ReportsEndpoint(connection);
        }

        public XeroEndpoint<Account> Accounts { get; }
        public XeroEndpoint<Contact> Contacts { get; }
        public XeroEndpoint<CreditNote> CreditNotes { get; }
        public XeroEndpoint<Item> Items { get; }
        public XeroEndpoint<ManualJournal> ManualJournals { get; }
        public XeroEndpoint<Journal> Journals { get; }
        public XeroEndpoint<TaxRate> TaxRates { get; }
        public XeroEndpoint<Invoice> Invoices { get; }
        public PurchaseOrdersEndpoint PurchaseOrders { get; }
        public ReportsEndpoint Reports { get; }
    }
}

namespace Xero.Api.Payroll
{
    public class AustralianPayroll
    {
        public AustralianPayroll(string baseUri, PrivateAuthenticator authenticator, Consumer consumer, object user,
            DefaultMapper jsonMapper, DefaultMapper xmlMapper, Limiter rateLimiter)
        {
            var connection = new Connection(baseUri, rateLimiter);
            Employees = new XeroEndpoint<Employee>(connection);
            Timesheets = new XeroEndpoint<Timesheet>(connection);
            PayItems = new XeroEndpoint<PayItems>(connection);
            PayrollCalendars = new XeroEndpoint<PayrollCalendar>(connection);
        }

        public XeroEndpoint<Employee> Employees { get; }
        public XeroEndpoint<Timesheet> Timesheets { get; }
        public XeroEndpoint<PayItems> PayItems { get; }
        public XeroEndpoint<PayrollCalendar> PayrollCalendars { get; }
    }
}

namespace Xero.Api.Core.Endpoints.Base
{
    /// <summary>
    /// The items of one kind on the service. Where (and DateFrom, DateTo) give a new endpoint that
    /// also holds the condition, so the client's own endpoint stays unfiltered.
    /// </summary>
    public class XeroEndpoint<T> where T : XeroItem
    {
        private readonly Connection _connection;
        private List<Func<T, bool>> _conditions = new List<Func<T, bool>>();

        internal XeroEndpoint(Connection connection)
        {
            _connection = connection;
        }

        /// <summary>Keeps the items for which the filter text (a Dynamic LINQ expression over T) is true.</summary>
        public XeroEndpoint<T> Where(string filter)
        {
            Func<T, bool> test;
            try
            {
                test = DynamicExpressionParser.ParseLambda<T, bool>(ParsingConfig.Default, false, filter).Compile();
            }
            catch (ParseException e)
            {
                throw new XeroApiException("The filter could not be read: " + e.Message, e);
            }
            // As on the service, an item whose field is empty does not match rather than failing the request.
            return With(item =>
            {
                try { return test(item); }
                catch (NullReferenceException) { return false; }
            });
        }

        internal XeroEndpoint<T> With(Func<T, bool> condition)
        {
            var endpoint = (XeroEndpoint<T>)MemberwiseClone();
            endpoint._conditions = new List<Func<T, bool>>(_conditions) { condition };
            return endpoint;
        }

        public IEnumerable<T> Find() => _connection.Request().Find<T>().Where(item => _conditions.All(c => c(item))).ToList();

        /// <summary>The item with the ID, or null when the service holds none.</summary>
        public T Find(Guid id) => _connection.Request().Find<T>(id);

        public T Create(T item) => Create(new[] { item }).Single();

        public IEnumerable<T> Create(IEnumerable<T> items) => _connection.Request().Create(items);

        public T Update(T item) => _connection.Request().Update(item);
    }
}

namespace Xero.Api.Core.Endpoints
{
    public class PurchaseOrdersEndpoint : XeroEndpoint<PurchaseOrder>
    {
        internal PurchaseOrdersEndpoint(Connection connection) : base(connection) { }

        /// <summary>Keeps the orders dated on or after the day.</summary>
        public PurchaseOrdersEndpoint DateFrom(DateTime date) => (PurchaseOrdersEndpoint)With(o => o.Date >= date.Date);

        /// <summary>Keeps the orders dated on or before the day.</summary>
        public PurchaseOrdersEndpoint DateTo(DateTime date) => (PurchaseOrdersEndpoint)With(o => o.Date < date.Date.AddDays(1));
    }

    public class ReportsEndpoint
    {
        private readonly Connection _connection;

        internal ReportsEndpoint(Connection connection)
        {
            _connection = connection;
        }

        public Report TrailBalance(DateTime date) => _connection.Request().TrialBalance(date);

        public Report ExecutiveSummary(DateTime date) => _connection.Request().ExecutiveSummary(date);

        public Report ProfitAndLoss(DateTime date, DateTime from, DateTime to) => _connection.Request().ProfitAndLoss(date, from, to);
    }
}
