// Stand-in for the Deklarit runtime over SQL Server (written from RALBETO's callers): the data
// store that an adapter or reader opens per call, and its connections.
using System;
using System.Data;
using System.Threading;

namespace Deklarit.Data
{
    /// <summary>
    /// Hands out the connections of one adapter or reader call. Its read-only and read-write
    /// connections share one connection to the database, so a read sees what the same call has
    /// written but not yet committed (what SQL Server's NOLOCK reads give the adapters). While a
    /// DeklaritTransaction is in the thread's "_Deklarit_Transaction" slot, or when a connection
    /// is asked for with a transaction, every connection runs on that transaction's connection.
    /// Dispose closes the store's own connection; a transaction's connection stays open.
    /// </summary>
    public class DataStore : IDisposable
    {
        private readonly SqlServerHandler handler;
        private readonly string connectionString;
        private StoreConnection own;

        public DataStore(SqlServerHandler handler, string connectionString)
        {
            this.handler = handler;
            this.connectionString = connectionString;
        }

        /// <summary>The mask the read-only commands run with.</summary>
        public static ErrorMask DefaultReadOnlyErrorMask
        {
            get { return ErrorMask.DefaultErrorMask; }
        }

        /// <summary>Reads column values from this store's readers.</summary>
        public SqlServerHandler Db
        {
            get { return handler; }
        }

        public ReadOnlyConnection GetReadOnlyConnection()
        {
            return new ReadOnlyConnection(this, Physical(null));
        }

        public ReadOnlyConnection GetReadOnlyExternalConnection(IDbConnection connection, IDbTransaction transaction)
        {
            StoreConnection store = StoreOf(transaction);
            if (store == null)
                store = connection as StoreConnection;
            return new ReadOnlyConnection(this, store ?? Physical(null));
        }

        public ReadWriteConnection GetReadWriteConnection()
        {
            return new ReadWriteConnection(this, Physical(null));
        }

        public ReadWriteConnection GetReadWriteConnection(IDbTransaction transaction)
        {
            return new ReadWriteConnection(this, Physical(transaction));
        }

        public void CloseConnection(Connection connection)
        {
            if (connection != null)
                connection.Close();
        }

        public void Dispose()
        {
            if (own != null)
            {
                own.Dispose();
                own = null;
            }
        }

        /// <summary>The connection of the given transaction, else of the thread's, else the store's own.</summary>
        private StoreConnection Physical(IDbTransaction transaction)
        {
            StoreConnection store = StoreOf(transaction);
            if (store == null)
                store = StoreOf(Thread.GetData(Thread.GetNamedDataSlot("_Deklarit_Transaction")) as IDbTransaction);
            if (store != null)
                return store;
            if (own == null)
                own = new StoreConnection(connectionString);
            return own;
        }

        private static StoreConnection StoreOf(IDbTransaction transaction)
        {
            if (transaction == null)
                return null;
            var store = transaction.Connection as StoreConnection;
            if (store == null && transaction.Connection != null)
                throw new NotSupportedException("The transaction does not run on a connection from Configuration.GetConnection.");
            return store;
        }

        /// <summary>True when the connection is the store's own, which a reader may close.</summary>
        internal bool Owns(StoreConnection store)
        {
            return store == own;
        }

        internal void Opened(StoreConnection store)
        {
            if (store.State != ConnectionState.Open)
                store.Open();
        }
    }

    /// <summary>Reads column values the way the adapters expect them, a NULL as the type's empty value.</summary>
    public class SqlServerHandler
    {
        /// <summary>An unopened connection to the database that the connection string names.</summary>
        public IDbConnection GetConnection(string connectionString)
        {
            return new StoreConnection(connectionString);
        }

        public short GetInt16(IDataReader reader, int i) { bool n; return GetInt16(reader, i, out n); }
        public int GetInt32(IDataReader reader, int i) { bool n; return GetInt32(reader, i, out n); }
        public long GetInt64(IDataReader reader, int i) { bool n; return GetInt64(reader, i, out n); }
        public decimal GetDecimal(IDataReader reader, int i) { bool n; return GetDecimal(reader, i, out n); }
        public bool GetBoolean(IDataReader reader, int i) { bool n; return GetBoolean(reader, i, out n); }
        public string GetString(IDataReader reader, int i) { bool n; return GetString(reader, i, out n); }
        public DateTime GetDateTime(IDataReader reader, int i) { bool n; return GetDateTime(reader, i, out n); }

        public short GetInt16(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? (short)0 : reader.GetInt16(i);
        }

        public int GetInt32(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? 0 : reader.GetInt32(i);
        }

        public long GetInt64(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? 0L : reader.GetInt64(i);
        }

        public decimal GetDecimal(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? 0m : reader.GetDecimal(i);
        }

        public bool GetBoolean(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? false : reader.GetBoolean(i);
        }

        public string GetString(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? "" : reader.GetString(i);
        }

        public DateTime GetDateTime(IDataReader reader, int i, out bool isNull)
        {
            isNull = reader.IsDBNull(i);
            return isNull ? DateTime.MinValue : reader.GetDateTime(i);
        }
    }
}
