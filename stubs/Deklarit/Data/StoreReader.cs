// Stand-in for the Deklarit runtime over SQL Server (written from RALBETO's callers): the reader
// the commands return, giving each value as the .NET type the caller asks for.
using System;
using System.Data;
using System.Globalization;
using Mono.Data.Sqlite;

namespace Deklarit.Data
{
    /// <summary>
    /// Reads the rows of a command. SQLite keeps few storage types, so each GetX converts what was
    /// stored (an integer for a SMALLINT or a BIT, a real for a DECIMAL, ISO text for a DATETIME) to
    /// the type asked for. A reader of a command that met a reported error has no rows.
    /// </summary>
    internal sealed class StoreReader : IDataReader
    {
        private readonly SqliteDataReader reader;
        private readonly SqliteCommand command;
        private StoreConnection closes;
        private bool closed;

        internal StoreReader(SqliteDataReader reader, SqliteCommand command, StoreConnection closes)
        {
            this.reader = reader;
            this.command = command;
            this.closes = closes;
        }

        public void Close()
        {
            if (closed)
                return;
            closed = true;
            if (reader != null)
                reader.Close();
            if (command != null)
                command.Dispose();
            if (closes != null)
                closes.Close();
        }

        public void Dispose()
        {
            Close();
        }

        public bool Read()
        {
            return reader != null && !closed && reader.Read();
        }

        public bool NextResult()
        {
            return reader != null && reader.NextResult();
        }

        public int Depth { get { return 0; } }
        public bool IsClosed { get { return closed; } }
        public int RecordsAffected { get { return reader == null ? 0 : reader.RecordsAffected; } }
        public int FieldCount { get { return reader == null ? 0 : reader.FieldCount; } }

        private SqliteDataReader Rows
        {
            get
            {
                if (reader == null || closed)
                    throw new InvalidOperationException("No current row.");
                return reader;
            }
        }

        public DataTable GetSchemaTable() { return Rows.GetSchemaTable(); }
        public string GetName(int i) { return Rows.GetName(i); }
        public int GetOrdinal(string name) { return Rows.GetOrdinal(name); }
        public string GetDataTypeName(int i) { return Rows.GetDataTypeName(i); }
        public Type GetFieldType(int i) { return Rows.GetFieldType(i); }

        public object this[int i] { get { return GetValue(i); } }
        public object this[string name] { get { return GetValue(GetOrdinal(name)); } }

        public object GetValue(int i)
        {
            return Rows.GetValue(i);
        }

        public int GetValues(object[] values)
        {
            int n = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < n; i++)
                values[i] = GetValue(i);
            return n;
        }

        public bool IsDBNull(int i)
        {
            return Rows.IsDBNull(i);
        }

        private object NotNull(int i)
        {
            object value = GetValue(i);
            if (value is DBNull)
                throw new InvalidCastException("The value of column " + i + " is NULL.");
            return value;
        }

        public bool GetBoolean(int i)
        {
            object value = NotNull(i);
            string text = value as string;
            if (text != null)
                return text == "1" || string.Equals(text, "true", StringComparison.OrdinalIgnoreCase);
            return Convert.ToBoolean(value, CultureInfo.InvariantCulture);
        }

        public byte GetByte(int i) { return Convert.ToByte(NotNull(i), CultureInfo.InvariantCulture); }
        public char GetChar(int i) { return Convert.ToChar(NotNull(i), CultureInfo.InvariantCulture); }
        public short GetInt16(int i) { return Convert.ToInt16(NotNull(i), CultureInfo.InvariantCulture); }
        public int GetInt32(int i) { return Convert.ToInt32(NotNull(i), CultureInfo.InvariantCulture); }
        public long GetInt64(int i) { return Convert.ToInt64(NotNull(i), CultureInfo.InvariantCulture); }
        public float GetFloat(int i) { return Convert.ToSingle(NotNull(i), CultureInfo.InvariantCulture); }
        public double GetDouble(int i) { return Convert.ToDouble(NotNull(i), CultureInfo.InvariantCulture); }
        public decimal GetDecimal(int i) { return Convert.ToDecimal(NotNull(i), CultureInfo.InvariantCulture); }

        public string GetString(int i)
        {
            object value = NotNull(i);
            if (value is DateTime)
                return ((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF", CultureInfo.InvariantCulture);
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        public DateTime GetDateTime(int i)
        {
            object value = NotNull(i);
            if (value is DateTime)
                return (DateTime)value;
            return DateTime.Parse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture);
        }

        public Guid GetGuid(int i)
        {
            object value = NotNull(i);
            return value is Guid ? (Guid)value : new Guid(Convert.ToString(value, CultureInfo.InvariantCulture));
        }

        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length)
        {
            return Rows.GetBytes(i, fieldOffset, buffer, bufferoffset, length);
        }

        public long GetChars(int i, long fieldoffset, char[] buffer, int bufferoffset, int length)
        {
            return Rows.GetChars(i, fieldoffset, buffer, bufferoffset, length);
        }

        public IDataReader GetData(int i)
        {
            throw new NotSupportedException();
        }
    }
}
