// Stand-in for the Deklarit runtime over SQL Server (written from RALBETO's callers): the
// read-only and read-write connections a DataStore hands out.
using System;

namespace Deklarit.Data
{
    /// <summary>A DataStore's view of its database connection; Close leaves a shared connection open.</summary>
    public abstract class Connection
    {
        internal readonly DataStore Store;
        internal readonly StoreConnection Physical;

        internal Connection(DataStore store, StoreConnection physical)
        {
            Store = store;
            Physical = physical;
        }

        /// <summary>The open database connection that the commands run on.</summary>
        internal StoreConnection Open()
        {
            Store.Opened(Physical);
            return Physical;
        }

        public virtual void Close()
        {
        }
    }

    public class ReadOnlyConnection : Connection
    {
        internal ReadOnlyConnection(DataStore store, StoreConnection physical) : base(store, physical) { }

        public ReadOnlyCommand GetCommand(string sql, bool prepare)
        {
            return new ReadOnlyCommand(this, sql);
        }
    }

    /// <summary>
    /// A connection that writes. BeginTransaction, Commit and Rollback bracket an adapter's save;
    /// inside a transaction already open on the connection (a DeklaritTransaction) they only
    /// mark a savepoint of it, so the outer transaction decides what is kept.
    /// </summary>
    public class ReadWriteConnection : Connection
    {
        private int begun;

        internal ReadWriteConnection(DataStore store, StoreConnection physical) : base(store, physical) { }

        public ReadWriteCommand GetCommand(string sql, bool prepare)
        {
            return new ReadWriteCommand(this, sql);
        }

        public void BeginTransaction()
        {
            Open().Begin();
            begun++;
        }

        public void Commit()
        {
            if (begun == 0)
                return;
            begun--;
            Physical.Commit();
        }

        public void Rollback()
        {
            if (begun == 0)
                return;
            begun--;
            Physical.Rollback();
        }
    }
}
