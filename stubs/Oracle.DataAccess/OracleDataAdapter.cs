// Stand-in for Oracle.DataAccess.Client.OracleDataAdapter: fills a DataTable with the rows of its
// select command.
using System;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleDataAdapter : IDisposable
    {
        private readonly OracleCommand selectCommand;

        public OracleDataAdapter(OracleCommand selectCommand)
        {
            this.selectCommand = selectCommand;
        }

        public int Fill(DataTable dataTable)
        {
            // This stub opens no connection itself, unlike the provider's adapter, which opens a
            // closed connection for Fill and closes it afterward.
            OracleDataReader reader = selectCommand.ExecuteReader();
            int before = dataTable.Rows.Count;
            dataTable.Load(reader.Rows);
            return dataTable.Rows.Count - before;
        }

        public void Dispose()
        {
        }
    }
}
