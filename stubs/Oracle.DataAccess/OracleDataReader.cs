// Stand-in for Oracle.DataAccess.Client.OracleDataReader: the rows of a query, read forward one by one
// through the framework's data reader that holds them.
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleDataReader
    {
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
    }
}
