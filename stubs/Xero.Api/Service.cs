// Stand-in for Xero's service, which can't be reached here: an in-process store for each base URL,
// so every client made with the same URL sees the same items. Create and Update keep what they are
// sent, Find answers from what is kept, and the reports are added up from the kept journals.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using Xero.Api.Common;
using Xero.Api.Core.Model;
using Xero.Api.Core.Model.Reports;
using Xero.Api.Infrastructure.Exceptions;
using Xero.Api.Payroll.Australia.Model;
using Limiter = Xero.Api.Infrastructure.RateLimiter.RateLimiter;

namespace Xero.Api.Service
{
    /// <summary>A client's way to its service: every request waits for the rate limiter, if there is one.</summary>
    internal sealed class Connection
    {
        private readonly XeroService _service;
        private readonly Limiter _limiter;

        internal Connection(string baseUri, Limiter limiter)
        {
            _service = XeroService.At(baseUri);
            _limiter = limiter;
        }

        internal XeroService Request()
        {
            _limiter?.WaitForTurn();
            return _service;
        }
    }

    internal sealed class XeroService
    {
        private static readonly ConcurrentDictionary<string, XeroService> Services = new ConcurrentDictionary<string, XeroService>();

        private readonly Dictionary<Type, List<XeroItem>> _kept = new Dictionary<Type, List<XeroItem>>();

        internal static XeroService At(string baseUri) => Services.GetOrAdd(baseUri, _ => new XeroService());

        private List<XeroItem> Kept(Type type)
        {
            if (!_kept.TryGetValue(type, out var items))
                _kept[type] = items = new List<XeroItem>();
            return items;
        }

        // Callers get copies, so what they change stays theirs until they send it back.
        internal List<T> Find<T>() where T : XeroItem
        {
            lock (_kept)
                return Kept(typeof(T)).Select(i => (T)i.Copy()).ToList();
        }

        internal T Find<T>(Guid id) where T : XeroItem
        {
            lock (_kept)
                return (T)Kept(typeof(T)).FirstOrDefault(i => i.Id == id)?.Copy();
        }

        /// <summary>Keeps the items, each with a new ID, or none of them when one lacks what is required.</summary>
        internal IEnumerable<T> Create<T>(IEnumerable<T> items) where T : XeroItem
        {
            var sent = items.ToList();
            sent.ForEach(Validate);
            lock (_kept)
                foreach (var item in sent)
                {
                    item.Id = Guid.NewGuid();
                    Kept(typeof(T)).Add(item.Copy());
                }
            return sent;
        }

        internal T Update<T>(T item) where T : XeroItem
        {
            Validate(item);
            lock (_kept)
            {
                var items = Kept(typeof(T));
                var index = items.FindIndex(i => i.Id == item.Id);
                if (index < 0)
                    throw new XeroApiException(typeof(T).Name + " " + item.Id + " was not found.");
                items[index] = item.Copy();
            }
            return item;
        }

        private static void Validate(XeroItem item)
        {
            string reason = null;
            switch (item)
            {
                case Invoice invoice when invoice.Contact == null:
                    reason = "An invoice must have a contact.";
                    break;
                case CreditNote note when note.Contact == null:
                    reason = "A credit note must have a contact.";
                    break;
                case PurchaseOrder order when order.Contact == null:
                    reason = "A purchase order must have a contact.";
                    break;
                case Timesheet sheet when sheet.EmployeeID == Guid.Empty:
                    reason = "A timesheet must have an employee.";
                    break;
            }
            if (reason != null)
                throw new ValidationException(reason);
        }

        /// <summary>Each account code's journals up to the end of the day, added up.</summary>
        internal Report TrialBalance(DateTime date)
        {
            var rows = Find<Journal>().Where(j => j.CreatedDateUTC < date.Date.AddDays(1))
                .GroupBy(j => j.Code).OrderBy(g => g.Key)
                .Select(g => new ReportRow { Title = g.Key, Value = g.Sum(j => j.Amount) });
            return new Report { Rows = rows.ToList() };
        }

        /// <summary>Income, expenses and net profit from the first of the month to the end of the day.</summary>
        internal Report ExecutiveSummary(DateTime date)
        {
            return ProfitAndLoss(date, new DateTime(date.Year, date.Month, 1), date);
        }

        /// <summary>Income (REVENUE accounts), expenses (EXPENSE accounts) and net profit, from the first day to the end of the last.</summary>
        internal Report ProfitAndLoss(DateTime date, DateTime from, DateTime to)
        {
            var income = Total("REVENUE", from, to);
            var expenses = Total("EXPENSE", from, to);
            return new Report
            {
                Rows = new List<ReportRow>
                {
                    new ReportRow { Title = "Income", Value = income },
                    new ReportRow { Title = "Expenses", Value = expenses },
                    new ReportRow { Title = "Net Profit", Value = income - expenses },
                },
            };
        }

        private decimal Total(string accountType, DateTime from, DateTime to)
        {
            var codes = new HashSet<string>(Find<Account>().Where(a => string.Equals(a.Type, accountType, StringComparison.OrdinalIgnoreCase))
                .Select(a => a.Code).Where(c => c != null), StringComparer.OrdinalIgnoreCase);
            return Find<Journal>().Where(j => j.Code != null && codes.Contains(j.Code)
                    && j.CreatedDateUTC >= from.Date && j.CreatedDateUTC < to.Date.AddDays(1))
                .Sum(j => j.Amount);
        }
    }
}
