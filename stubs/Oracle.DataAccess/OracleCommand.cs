// Stand-in for Oracle.DataAccess.Client.OracleCommand: a statement on an OracleConnection, which needs
// the connection to be open.
using System;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleCommand
    {
        public OracleConnection Connection { get; set; }

        public string CommandText { get; set; }

        public CommandType CommandType { get; set; }

        public OracleParameterCollection Parameters { get; } = new OracleParameterCollection();

        public OracleDataReader ExecuteReader()
        {
            if (Connection == null)
            {
                throw new InvalidOperationException("The command has no connection.");
            }

            throw Connection.NotOpen();
        }

        public int ExecuteNonQuery()
        {
            if (Connection == null)
            {
                throw new InvalidOperationException("The command has no connection.");
            }

            throw Connection.NotOpen();
        }
    }
}
