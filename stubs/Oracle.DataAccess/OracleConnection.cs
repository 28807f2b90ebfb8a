// Stand-in for Oracle.DataAccess.Client.OracleConnection. This machine has no Oracle client, so Open
// fails as the provider does without one, and a connection never becomes open.
using System;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleConnection : IDbConnection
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

        /// <summary>Begins a local transaction; the connection must be open.</summary>
        public OracleTransaction BeginTransaction(IsolationLevel isolationLevel)
        {
            if (State != ConnectionState.Open)
            {
                throw NotOpen();
            }
            return new OracleTransaction(this, isolationLevel);
        }

        public int ConnectionTimeout
        {
            get { return new OracleConnectionStringBuilder(ConnectionString).ConnectionTimeout; }
        }

        public string Database
        {
            get { return string.Empty; }
        }

        /// <summary>
        /// ODP.NET also offers a public parameterless BeginTransaction, but this stub reaches it
        /// only through IDbConnection, with ReadCommitted as the level.
        /// </summary>
        IDbTransaction IDbConnection.BeginTransaction()
        {
            return BeginTransaction(IsolationLevel.ReadCommitted);
        }

        IDbTransaction IDbConnection.BeginTransaction(IsolationLevel isolationLevel)
        {
            return BeginTransaction(isolationLevel);
        }

        public void ChangeDatabase(string databaseName)
        {
            throw new NotSupportedException("Oracle has no databases to change to.");
        }

        /// <summary>
        /// ODP.NET's OracleConnection has a public CreateCommand that returns an OracleCommand, but
        /// this stub offers it only through IDbConnection, so callers get an IDbCommand.
        /// </summary>
        IDbCommand IDbConnection.CreateCommand()
        {
            return new OracleCommand(null, this);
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
