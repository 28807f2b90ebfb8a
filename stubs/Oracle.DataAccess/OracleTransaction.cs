// Stand-in for Oracle.DataAccess.Client.OracleTransaction: the local transaction of an open
// connection. A connection never opens here, so none is ever begun.
using System;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleTransaction : IDbTransaction
    {
        internal OracleTransaction(OracleConnection connection, IsolationLevel isolationLevel)
        {
            Connection = connection;
            IsolationLevel = isolationLevel;
        }

        public OracleConnection Connection { get; }

        IDbConnection IDbTransaction.Connection
        {
            get { return Connection; }
        }

        public IsolationLevel IsolationLevel { get; }

        public void Commit()
        {
            throw Connection.NotOpen();
        }

        public void Rollback()
        {
            throw Connection.NotOpen();
        }

        public void Dispose()
        {
        }
    }
}
