// Stand-in for Oracle.DataAccess.Client.OracleConnection. This machine has no Oracle client, so Open
// fails as the provider does without one, and a connection never becomes open.
using System;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleConnection : IDisposable
    {
        public OracleConnection()
        {
            ConnectionString = string.Empty;
        }

        public OracleConnection(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public string ConnectionString { get; set; }

        public ConnectionState State { get; private set; }

        public void Open()
        {
            throw new InvalidOperationException("No Oracle client is installed on this machine, so data source '"
                + new OracleConnectionStringBuilder(ConnectionString).DataSource + "' cannot be opened.");
        }

        public void Close()
        {
            State = ConnectionState.Closed;
        }

        public void Dispose()
        {
            Close();
        }

        public DataTable GetSchema(string collectionName)
        {
            return GetSchema(collectionName, null);
        }

        public DataTable GetSchema(string collectionName, string[] restrictionValues)
        {
            throw NotOpen();
        }

        internal InvalidOperationException NotOpen()
        {
            return new InvalidOperationException("The connection is not open.");
        }
    }
}
