// Stand-in for the Deklarit runtime over SQL Server (written from RALBETO's callers): one
// connection to the SQLite database file that the connection string names.
using System;
using System.Data;
using Mono.Data.Sqlite;

namespace Deklarit.Data
{
    /// <summary>
    /// A connection to the database file, opened with foreign keys enforced. It is the connection
    /// a DeklaritTransaction runs on (Configuration.GetConnection) and the one a DataStore shares
    /// between its read-only and read-write connections. Transactions on it are counted, so a
    /// transaction begun inside another one is a savepoint of it.
    /// </summary>
    public sealed class StoreConnection : IDbConnection
    {
        internal readonly SqliteConnection Sqlite;
        private StoreTransaction transaction;

        public StoreConnection(string connectionString)
        {
            Sqlite = new SqliteConnection(ToSqlite(connectionString));
        }

        /// <summary>
        /// The caller's connection string names the file ("Data Source=file"); a wait for another
        /// session's lock is bounded by "Default Timeout" (seconds), 2 unless given.
        /// </summary>
        private static string ToSqlite(string connectionString)
        {
            var builder = new SqliteConnectionStringBuilder(connectionString ?? "");
            if (!builder.ContainsKey("Default Timeout"))
                builder.DefaultTimeout = 2;
            return builder.ConnectionString;
        }

        public string ConnectionString
        {
            get { return Sqlite.ConnectionString; }
            set { Sqlite.ConnectionString = ToSqlite(value); }
        }

        public int ConnectionTimeout { get { return Sqlite.ConnectionTimeout; } }
        public string Database { get { return Sqlite.Database; } }
        public ConnectionState State { get { return Sqlite.State; } }

        public void Open()
        {
            Sqlite.Open();
            Execute("PRAGMA foreign_keys = ON");
        }

        public void Close()
        {
            if (transaction != null)
                transaction.Dispose();
            Sqlite.Close();
        }

        public void Dispose()
        {
            Close();
            Sqlite.Dispose();
        }

        public void ChangeDatabase(string databaseName)
        {
            Sqlite.ChangeDatabase(databaseName);
        }

        public IDbCommand CreateCommand()
        {
            return Sqlite.CreateCommand();
        }

        public IDbTransaction BeginTransaction()
        {
            return BeginTransaction(IsolationLevel.ReadCommitted);
        }

        /// <summary>
        /// SQLite isolates every transaction fully; the level asked for is kept and reported.
        /// </summary>
        public IDbTransaction BeginTransaction(IsolationLevel il)
        {
            if (transaction != null)
                throw new InvalidOperationException("The connection already has a transaction.");
            Begin();
            transaction = new StoreTransaction(this, il);
            return transaction;
        }

        /// <summary>The transaction begun on this connection, while it is open.</summary>
        internal StoreTransaction Transaction { get { return transaction; } }

        internal bool InTransaction { get { return depth > 0; } }

        private int depth;

        /// <summary>
        /// Begins a transaction, or, inside one, a savepoint that Commit releases and Rollback
        /// undoes without ending the outer transaction. Deferred: the write lock is taken by the
        /// first write or UPDLOCK read.
        /// </summary>
        internal void Begin()
        {
            if (depth == 0)
                Execute("BEGIN");
            else
                Execute("SAVEPOINT dk" + depth);
            depth++;
        }

        internal void Commit()
        {
            if (depth == 0)
                return;
            depth--;
            Execute(depth == 0 ? "COMMIT" : "RELEASE dk" + depth);
            if (depth == 0) WriteLocked = false;
        }

        internal void Rollback()
        {
            if (depth == 0)
                return;
            depth--;
            if (depth == 0)
            {
                Execute("ROLLBACK");
                WriteLocked = false;
            }
            else
            {
                Execute("ROLLBACK TO dk" + depth);
                Execute("RELEASE dk" + depth);
            }
        }

        internal void TransactionEnded(StoreTransaction ended)
        {
            if (transaction == ended)
                transaction = null;
        }

        /// <summary>True once this connection's open transaction holds the database's write lock.</summary>
        internal bool WriteLocked;

        internal void Execute(string sql)
        {
            using (var cmd = Sqlite.CreateCommand())
            {
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
            }
        }
    }

    /// <summary>The transaction that a DeklaritTransaction holds and puts in the thread's slot.</summary>
    public sealed class StoreTransaction : IDbTransaction
    {
        private readonly StoreConnection connection;
        private readonly IsolationLevel level;
        private bool done;

        internal StoreTransaction(StoreConnection connection, IsolationLevel level)
        {
            this.connection = connection;
            this.level = level;
        }

        public IDbConnection Connection { get { return done ? null : connection; } }
        internal StoreConnection Store { get { return connection; } }
        public IsolationLevel IsolationLevel { get { return level; } }

        public void Commit()
        {
            End();
            while (connection.InTransaction)
                connection.Commit();
        }

        public void Rollback()
        {
            End();
            while (connection.InTransaction)
                connection.Rollback();
        }

        public void Dispose()
        {
            if (!done)
                Rollback();
        }

        private void End()
        {
            if (done)
                throw new InvalidOperationException("The transaction has already been committed or rolled back.");
            done = true;
            connection.TransactionEnded(this);
        }
    }
}
