// Stand-in for the Deklarit runtime (written from RALBETO's callers): the transaction interfaces
// RALBETO's DeklaritTransaction and its factory implement.
using System;
using System.Data;

namespace Deklarit.Data
{
    /// <summary>A transaction that data access on the same thread joins while it is open.</summary>
    public interface IDeklaritTransaction : IDisposable
    {
        IDbConnection Connection { get; }
        IsolationLevel IsolationLevel { get; }
        void Commit();
        void Rollback();
    }

    public interface IDeklaritTransactionFactory
    {
        IDeklaritTransaction GetDeklaritTransaction();
        IDeklaritTransaction GetDeklaritTransaction(IsolationLevel level);
    }
}
