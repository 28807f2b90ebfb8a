// The data layer's data access (Galtarix.CEBPM.DataLayer.Implementation.DAL), with what the
// migration calls: retries of transient SQL Server failures, the database session's connection,
// and a data reader over objects for bulk copies.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;

namespace Galtarix.CEBPM.DataLayer.Implementation.DAL
{
    public static class TransactionExecutor
    {
        /// <summary>
        /// Tries at most this often; a failure that is not transient ends at once.
        /// </summary>
        public const int MaximumAttempts = 3;

        // SQL Server errors worth a retry: deadlock victim, lock timeout, timeout, connection
        // broken or refused.
        private static readonly int[] TransientErrors = { 1205, 1222, -2, 233, 10053, 10054, 10060, 40197, 40501, 40613 };

        public static Task RunWithRetryAsync(Func<Task> action, CancellationToken token) =>
            RunWithRetryAsync(async () => { await action(); return true; }, token);

        public static async Task<T> RunWithRetryAsync<T>(Func<Task<T>> action, CancellationToken token)
        {
            for (int attempt = 1; ; attempt++)
            {
                token.ThrowIfCancellationRequested();
                try
                {
                    return await action();
                }
                catch (SqlException e) when (attempt < MaximumAttempts && IsTransient(e))
                {
                    await Task.Delay(TimeSpan.FromSeconds(attempt), token);
                }
            }
        }

        public static bool IsTransient(SqlException exception) => exception.Errors.Cast<SqlError>().Any(e => TransientErrors.Contains(e.Number));
    }

    public class DatabaseSession
    {
        private readonly string _connectionString;

        public DatabaseSession(string connectionString)
        {
            _connectionString = connectionString;
        }

        /// <summary>
        /// An open connection to the database; the caller disposes it.
        /// </summary>
        public SqlConnection GetConnection()
        {
            var connection = new SqlConnection(_connectionString);
            connection.Open();
            return connection;
        }
    }

    /// <summary>
    /// Reads a sequence of objects as rows, one column per public readable property in declaration
    /// order, for SqlBulkCopy (which maps columns by position).
    /// </summary>
    public sealed class TypedDataReader<T> : IDataReader
    {
        private static readonly PropertyInfo[] Columns = typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanRead && p.GetIndexParameters().Length == 0).ToArray();
        private readonly IEnumerator<T> _rows;

        public TypedDataReader(IEnumerable<T> rows)
        {
            _rows = rows.GetEnumerator();
        }

        public int FieldCount => Columns.Length;
        public bool Read() => _rows.MoveNext();
        public object GetValue(int i) => Columns[i].GetValue(_rows.Current) ?? DBNull.Value;
        public string GetName(int i) => Columns[i].Name;
        public int GetOrdinal(string name) => Array.FindIndex(Columns, c => c.Name == name);
        public Type GetFieldType(int i) => Nullable.GetUnderlyingType(Columns[i].PropertyType) ?? Columns[i].PropertyType;
        public bool IsDBNull(int i) => GetValue(i) == DBNull.Value;
        public object this[int i] => GetValue(i);
        public object this[string name] => GetValue(GetOrdinal(name));
        public void Dispose() => _rows.Dispose();
        public void Close() => Dispose();
        public int Depth => 0;
        public bool IsClosed => false;
        public int RecordsAffected => -1;
        public bool NextResult() => false;
        public DataTable GetSchemaTable() => null;
        public int GetValues(object[] values)
        {
            int count = Math.Min(values.Length, Columns.Length);
            for (int i = 0; i < count; i++)
                values[i] = GetValue(i);
            return count;
        }
        public string GetDataTypeName(int i) => GetFieldType(i).Name;
        public bool GetBoolean(int i) => (bool)GetValue(i);
        public byte GetByte(int i) => (byte)GetValue(i);
        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length) => throw new NotSupportedException();
        public char GetChar(int i) => (char)GetValue(i);
        public long GetChars(int i, long fieldoffset, char[] buffer, int bufferoffset, int length) => throw new NotSupportedException();
        public IDataReader GetData(int i) => throw new NotSupportedException();
        public DateTime GetDateTime(int i) => (DateTime)GetValue(i);
        public decimal GetDecimal(int i) => (decimal)GetValue(i);
        public double GetDouble(int i) => (double)GetValue(i);
        public float GetFloat(int i) => (float)GetValue(i);
        public Guid GetGuid(int i) => (Guid)GetValue(i);
        public short GetInt16(int i) => (short)GetValue(i);
        public int GetInt32(int i) => (int)GetValue(i);
        public long GetInt64(int i) => (long)GetValue(i);
        public string GetString(int i) => (string)GetValue(i);
    }
}
