// Stand-in for the Deklarit runtime over SQL Server (written from RALBETO's callers): the commands
// that run the adapters' SQL, rewritten for SQLite, with the parameters the files add.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using Mono.Data.Sqlite;

namespace Deklarit.Data
{
    /// <summary>
    /// One SQL text with its parameters. The files add SqlClient parameters to IDbCommand.Parameters
    /// and set their values by position; the command binds them by name when it runs. After a run,
    /// DupKey, ForeignKeyError and Locked tell which database error the run met (see ErrorMask).
    /// </summary>
    public abstract class Command
    {
        private readonly Connection connection;
        private readonly SqlText command;

        internal Command(Connection connection, string sql)
        {
            this.connection = connection;
            command = new SqlText(sql);
        }

        public IDbCommand IDbCommand { get { return command; } }
        public ErrorMask ErrorMask { get; set; }

        /// <summary>Whether the reader FetchData returned stands on a row; the adapters set it after each Read.</summary>
        public bool HasMoreRows { get; set; }

        public bool DupKey { get; private set; }
        public bool ForeignKeyError { get; private set; }
        public bool Locked { get; private set; }

        public void SetParameter(int index, object value)
        {
            ((IDataParameter)command.Parameters[index]).Value = value ?? DBNull.Value;
        }

        public void SetParameterDateTimeObject(int index, object value)
        {
            SetParameter(index, value);
        }

        /// <summary>A date parameter keeps the day only.</summary>
        public void SetParameterDateObject(int index, object value)
        {
            SetParameter(index, value is DateTime ? (object)((DateTime)value).Date : value);
        }

        /// <summary>Runs the SQL and returns its reader on the first row, HasMoreRows telling whether there is one.</summary>
        public IDataReader FetchData()
        {
            IDataReader reader = Run(CommandBehavior.Default);
            HasMoreRows = reader.Read();
            return reader;
        }

        public IDataReader ExecuteReader()
        {
            return Run(CommandBehavior.Default);
        }

        /// <summary>With CloseConnection, closing the reader closes the data store's connection.</summary>
        public IDataReader ExecuteReader(CommandBehavior behavior)
        {
            return Run(behavior);
        }

        public void ExecuteStmt()
        {
            Run(CommandBehavior.Default).Close();
        }

        private IDataReader Run(CommandBehavior behavior)
        {
            DupKey = false;
            ForeignKeyError = false;
            Locked = false;
            HasMoreRows = false;
            TSql sql = TSql.Rewrite(command.CommandText);
            StoreConnection store = connection.Open();
            try
            {
                if (sql.LockedTable != null && store.InTransaction && !store.WriteLocked)
                {
                    // (UPDLOCK): the read takes the write lock first, as SQL Server's update lock
                    // keeps other writers off the row until the transaction ends.
                    store.Execute("DELETE FROM [" + sql.LockedTable + "] WHERE 0");
                    store.WriteLocked = true;
                }
                SqliteCommand cmd = store.Sqlite.CreateCommand();
                cmd.CommandText = sql.Text;
                Bind(cmd, sql);
                SqliteDataReader reader = cmd.ExecuteReader(behavior & ~CommandBehavior.CloseConnection);
                if (sql.Writes && store.InTransaction)
                    store.WriteLocked = true;
                bool closes = (behavior & CommandBehavior.CloseConnection) != 0 && connection.Store.Owns(store);
                return new StoreReader(reader, cmd, closes ? store : null);
            }
            catch (SqliteException e)
            {
                switch (e.ErrorCode)
                {
                    case SQLiteErrorCode.Busy:
                    case SQLiteErrorCode.Locked:
                        // Only an UPDLOCK read, or a command whose mask holds Lock, reports it
                        // through Locked; any other command throws.
                        Locked = true;
                        if (sql.LockedTable == null && (ErrorMask & ErrorMask.Lock) == 0)
                            throw;
                        break;
                    case SQLiteErrorCode.Constraint:
                        if (e.Message.IndexOf("FOREIGN KEY", StringComparison.OrdinalIgnoreCase) >= 0)
                        {
                            ForeignKeyError = true;
                            if ((ErrorMask & ErrorMask.ForeignKey) == 0)
                                throw;
                        }
                        else if (e.Message.IndexOf("UNIQUE", StringComparison.OrdinalIgnoreCase) >= 0
                            || e.Message.IndexOf("PRIMARY KEY", StringComparison.OrdinalIgnoreCase) >= 0)
                            DupKey = true;
                        else
                            throw;
                        break;
                    default:
                        throw;
                }
                return new StoreReader(null, null, null);
            }
        }

        /// <summary>Binds each parameter that the SQL names, by name, as the value SQLite stores.</summary>
        private void Bind(SqliteCommand cmd, TSql sql)
        {
            foreach (IDataParameter p in command.Parameters)
            {
                string name = p.ParameterName.StartsWith("@") ? p.ParameterName : "@" + p.ParameterName;
                string used = sql.Parameter(name);
                if (used != null)
                    cmd.Parameters.Add(new SqliteParameter(used, StoreValue(p.Value)));
            }
        }

        /// <summary>
        /// Values as SQLite keeps them: integers and booleans as integers, decimals as reals,
        /// dates as ISO text (which sorts and compares as the dates do).
        /// </summary>
        internal static object StoreValue(object value)
        {
            if (value == null || value is DBNull)
                return DBNull.Value;
            if (value is bool)
                return (bool)value ? 1L : 0L;
            if (value is DateTime)
                return ((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF", CultureInfo.InvariantCulture);
            if (value is decimal || value is float)
                return Convert.ToDouble(value, CultureInfo.InvariantCulture);
            if (value is Enum || value is byte || value is sbyte || value is short || value is ushort
                || value is int || value is uint || value is long)
                return Convert.ToInt64(value, CultureInfo.InvariantCulture);
            if (value is Guid || value is TimeSpan || value is char)
                return value.ToString();
            return value;
        }
    }

    public class ReadOnlyCommand : Command
    {
        internal ReadOnlyCommand(ReadOnlyConnection connection, string sql) : base(connection, sql) { }
    }

    public class ReadWriteCommand : Command
    {
        internal ReadWriteCommand(ReadWriteConnection connection, string sql) : base(connection, sql) { }
    }

    /// <summary>The IDbCommand the files see: the SQL text and the parameters they add.</summary>
    internal sealed class SqlText : IDbCommand
    {
        private readonly ParameterList parameters = new ParameterList();

        internal SqlText(string sql)
        {
            CommandText = sql;
        }

        public string CommandText { get; set; }
        public int CommandTimeout { get; set; }
        public CommandType CommandType { get { return CommandType.Text; } set { } }
        public IDbConnection Connection { get; set; }
        public IDataParameterCollection Parameters { get { return parameters; } }
        public IDbTransaction Transaction { get; set; }
        public UpdateRowSource UpdatedRowSource { get; set; }

        public void Cancel() { }
        public IDbDataParameter CreateParameter() { return new SqliteParameter(); }
        public void Prepare() { }
        public void Dispose() { }

        public int ExecuteNonQuery() { throw new NotSupportedException("Run the command through its Deklarit command."); }
        public IDataReader ExecuteReader() { throw new NotSupportedException("Run the command through its Deklarit command."); }
        public IDataReader ExecuteReader(CommandBehavior behavior) { throw new NotSupportedException("Run the command through its Deklarit command."); }
        public object ExecuteScalar() { throw new NotSupportedException("Run the command through its Deklarit command."); }
    }

    /// <summary>A parameter collection that takes any provider's parameters.</summary>
    internal sealed class ParameterList : ArrayList, IDataParameterCollection
    {
        public object this[string parameterName]
        {
            get { return this[IndexOf(parameterName)]; }
            set { this[IndexOf(parameterName)] = value; }
        }

        public bool Contains(string parameterName)
        {
            return IndexOf(parameterName) >= 0;
        }

        public int IndexOf(string parameterName)
        {
            for (int i = 0; i < Count; i++)
                if (string.Equals(((IDataParameter)this[i]).ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
                    return i;
            return -1;
        }

        public void RemoveAt(string parameterName)
        {
            RemoveAt(IndexOf(parameterName));
        }
    }
}
