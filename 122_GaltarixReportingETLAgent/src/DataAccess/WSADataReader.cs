/*
 * Presents an in-memory DataTable through the IDataReader interface that the extract steps expect.
 * The constructor can copy the table into a sorted snapshot. It then records the row count and
 * opens a DataTableReader over the result, and every later member forwards to that reader. Callers
 * read forward with Read and then Close or Dispose it.
 */
using System;
using System.Data;

namespace Galtarix.Reporting.ETLAgent.DataAccess
{
    /// <summary>
    /// Reads the rows of a table received from the web service (and mapped in memory) forward, in
    /// the order of the given column, as the extract tasks read staging tables from the database.
    /// RecordsAffected is the number of rows.
    /// </summary>
    internal class WSADataReader : IDataReader
    {
        /// <summary>
        /// Opened once in the constructor over the table or its sorted copy. Every member below
        /// delegates to it, so its current row and closed state are this reader's state.
        /// </summary>
        private readonly DataTableReader _reader;
        /// <summary>
        /// Taken before any row is read, so it does not change while rows are consumed.
        /// </summary>
        private readonly int _rowCount;

        public WSADataReader(DataTable table, string sortColumn)
        {
            // A null or empty sort column reads the table in its own row order. Otherwise DataView
            // sorts by the column (its Sort syntax also takes "col DESC" or a comma list) and
            // keeps only current rows, and ToTable copies them in that order: keys 3, 1, 2 sorted
            // by key come out 1, 2, 3.
            DataTable rows = string.IsNullOrEmpty(sortColumn)
                ? table
                : new DataView(table, null, sortColumn, DataViewRowState.CurrentRows).ToTable();
            _rowCount = rows.Rows.Count;
            _reader = rows.CreateDataReader();
        }

        /// <summary>
        /// Reports the number of rows in the table being read, not a count of rows written
        /// anywhere.
        /// </summary>
        public int RecordsAffected { get { return _rowCount; } }
        public int Depth { get { return _reader.Depth; } }
        public bool IsClosed { get { return _reader.IsClosed; } }
        public int FieldCount { get { return _reader.FieldCount; } }
        public object this[int i] { get { return _reader[i]; } }
        public object this[string name] { get { return _reader[name]; } }

        public bool Read() { return _reader.Read(); }
        /// <summary>
        /// The reader wraps a single table, so there is no further result to move to.
        /// </summary>
        public bool NextResult() { return _reader.NextResult(); }
        public void Close() { _reader.Close(); }
        public void Dispose() { _reader.Dispose(); }
        public DataTable GetSchemaTable() { return _reader.GetSchemaTable(); }

        public string GetName(int i) { return _reader.GetName(i); }
        public int GetOrdinal(string name) { return _reader.GetOrdinal(name); }
        public string GetDataTypeName(int i) { return _reader.GetDataTypeName(i); }
        public Type GetFieldType(int i) { return _reader.GetFieldType(i); }
        public object GetValue(int i) { return _reader.GetValue(i); }
        public int GetValues(object[] values) { return _reader.GetValues(values); }
        public bool IsDBNull(int i) { return _reader.IsDBNull(i); }
        public bool GetBoolean(int i) { return _reader.GetBoolean(i); }
        public byte GetByte(int i) { return _reader.GetByte(i); }
        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length) { return _reader.GetBytes(i, fieldOffset, buffer, bufferoffset, length); }
        public char GetChar(int i) { return _reader.GetChar(i); }
        public long GetChars(int i, long fieldoffset, char[] buffer, int bufferoffset, int length) { return _reader.GetChars(i, fieldoffset, buffer, bufferoffset, length); }
        public Guid GetGuid(int i) { return _reader.GetGuid(i); }
        public short GetInt16(int i) { return _reader.GetInt16(i); }
        public int GetInt32(int i) { return _reader.GetInt32(i); }
        public long GetInt64(int i) { return _reader.GetInt64(i); }
        public float GetFloat(int i) { return _reader.GetFloat(i); }
        public double GetDouble(int i) { return _reader.GetDouble(i); }
        public string GetString(int i) { return _reader.GetString(i); }
        public decimal GetDecimal(int i) { return _reader.GetDecimal(i); }
        public DateTime GetDateTime(int i) { return _reader.GetDateTime(i); }
        public IDataReader GetData(int i) { return _reader.GetData(i); }
    }
}
