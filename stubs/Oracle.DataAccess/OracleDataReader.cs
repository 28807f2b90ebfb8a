// Stand-in for Oracle.DataAccess.Client.OracleDataReader: the rows of a query, read forward one by one
// through the framework's data reader that holds them.
using System;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleDataReader : IDataReader
    {
        /// <summary>
        /// Every member passes straight to the wrapped reader, so errors on null values, wrong
        /// types or reads past the end are that reader's, not ODP.NET's.
        /// </summary>
        internal OracleDataReader(IDataReader rows)
        {
            Rows = rows;
        }

        internal IDataReader Rows { get; }

        public int FieldCount
        {
            get { return Rows.FieldCount; }
        }

        public object this[int i]
        {
            get { return Rows[i]; }
        }

        public object this[string name]
        {
            get { return Rows[name]; }
        }

        public bool Read()
        {
            return Rows.Read();
        }

        public string GetString(int i)
        {
            return Rows.GetString(i);
        }

        public void Close()
        {
            Rows.Close();
        }

        public int Depth { get { return Rows.Depth; } }
        public bool IsClosed { get { return Rows.IsClosed; } }
        public int RecordsAffected { get { return Rows.RecordsAffected; } }
        public bool NextResult() { return Rows.NextResult(); }
        public void Dispose() { Rows.Dispose(); }
        public DataTable GetSchemaTable() { return Rows.GetSchemaTable(); }
        public string GetName(int i) { return Rows.GetName(i); }
        public int GetOrdinal(string name) { return Rows.GetOrdinal(name); }
        public string GetDataTypeName(int i) { return Rows.GetDataTypeName(i); }
        public Type GetFieldType(int i) { return Rows.GetFieldType(i); }
        public object GetValue(int i) { return Rows.GetValue(i); }
        public int GetValues(object[] values) { return Rows.GetValues(values); }
        public bool IsDBNull(int i) { return Rows.IsDBNull(i); }
        public bool GetBoolean(int i) { return Rows.GetBoolean(i); }
        public byte GetByte(int i) { return Rows.GetByte(i); }
        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length) { return Rows.GetBytes(i, fieldOffset, buffer, bufferoffset, length); }
        public char GetChar(int i) { return Rows.GetChar(i); }
        public long GetChars(int i, long fieldoffset, char[] buffer, int bufferoffset, int length) { return Rows.GetChars(i, fieldoffset, buffer, bufferoffset, length); }
        public Guid GetGuid(int i) { return Rows.GetGuid(i); }
        public short GetInt16(int i) { return Rows.GetInt16(i); }
        public int GetInt32(int i) { return Rows.GetInt32(i); }
        public long GetInt64(int i) { return Rows.GetInt64(i); }
        public float GetFloat(int i) { return Rows.GetFloat(i); }
        public double GetDouble(int i) { return Rows.GetDouble(i); }
        public decimal GetDecimal(int i) { return Rows.GetDecimal(i); }
        public DateTime GetDateTime(int i) { return Rows.GetDateTime(i); }
        public IDataReader GetData(int i) { return Rows.GetData(i); }
    }
}
