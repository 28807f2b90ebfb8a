// Stand-in for Oracle.DataAccess.Client.OracleCommand: a statement or stored procedure with bound
// parameters on an OracleConnection, which needs the connection to be open.
using System;
using System.Collections.Generic;
using System.Data;

namespace Oracle.DataAccess.Client
{
    public class OracleCommand : IDbCommand
    {
        public OracleCommand()
        {
            Parameters = new OracleParameterCollection();
            CommandType = CommandType.Text;
        }

        public OracleCommand(string commandText, OracleConnection connection)
            : this()
        {
            CommandText = commandText;
            Connection = connection;
        }

        public OracleConnection Connection { get; set; }

        public string CommandText { get; set; }

        public CommandType CommandType { get; set; }

        public int CommandTimeout { get; set; }

        /// <summary>Binds parameters by name rather than by position.</summary>
        public bool BindByName { get; set; }

        public OracleParameterCollection Parameters { get; private set; }

        /// <summary>
        /// ExecuteNonQuery, ExecuteScalar and ExecuteReader always throw in this stub, unlike the
        /// Oracle provider, which runs the command on an open connection: an
        /// InvalidOperationException when there is no connection, else the exception the
        /// connection's NotOpen gives.
        /// </summary>
        public int ExecuteNonQuery()
        {
            throw NotExecutable();
        }

        public object ExecuteScalar()
        {
            throw NotExecutable();
        }

        IDbConnection IDbCommand.Connection
        {
            get { return Connection; }
            set { Connection = (OracleConnection)value; }
        }

        IDataParameterCollection IDbCommand.Parameters
        {
            get { return Parameters; }
        }

        /// <summary>ODP.NET runs a command in the transaction of its connection.</summary>
        IDbTransaction IDbCommand.Transaction { get; set; }

        public UpdateRowSource UpdatedRowSource { get; set; }

        public void Cancel()
        {
        }

        IDbDataParameter IDbCommand.CreateParameter()
        {
            return new OracleParameter(null, OracleDbType.Varchar2);
        }

        IDataReader IDbCommand.ExecuteReader()
        {
            return ExecuteReader();
        }

        /// <summary>
        /// The behavior argument is ignored in this stub, unlike the Oracle provider, which honors
        /// it.
        /// </summary>
        IDataReader IDbCommand.ExecuteReader(CommandBehavior behavior)
        {
            return ExecuteReader();
        }

        public void Prepare()
        {
        }

        public void Dispose()
        {
        }

        private Exception NotExecutable()
        {
            return Connection == null ? new InvalidOperationException("The command has no connection.") : (Exception)Connection.NotOpen();
        }

        public OracleDataReader ExecuteReader()
        {
            if (Connection == null)
            {
                throw new InvalidOperationException("The command has no connection.");
            }

            throw Connection.NotOpen();
        }
    }
}
