/*
 * Runs SQL Server work for the ETL agent over one SqlConnection and at most one SqlTransaction,
 * both held in fields, so every command, reader and bulk copy joins whatever transaction BeginWork
 * last started. GetConnection must run first: it opens the connection and reads the database
 * collation. SQLGetType later appends that collation to NVARCHAR columns when GetTableDDL builds
 * temp-table DDL. Temp tables are created by CreateTempTable from a schema read by GetTableSchema,
 * filled with SqlBulkCopy and then read by plain or merge statements. CommitWork and RollbackWork
 * clear the transaction, and CloseConnection drops the connection so the next GetConnection builds
 * a new one.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using Galtarix.Reporting.ETLAgent.Logging;
using System.Data.SqlClient;
using Galtarix.Reporting.ETLAgent.DataAccess;

namespace Galtarix.Reporting.ETLAgent.DataAccess
{
    /// <summary>
    /// Ms Sql server data provider.
    /// </summary>
    internal class SqlDataProvider : IDBMSProvider
    {
        #region fields

        private ILogger _logger = LogRegistry.GetLoggerInstance();
        private readonly string _server;
        private readonly string _database;
        private readonly string _user;
        private readonly string _password;
        private readonly int _port;
        /// <summary>
        /// Seconds allowed for commands and bulk copies. Both constructors overwrite the 300
        /// initializer with commandTimeoutSecs, so the caller's value is the one in effect.
        /// ExecuteScalarString and the ExecuteSP overload that takes its own timeout do not read
        /// it.
        /// </summary>
        private readonly int CMD_TIMEOUT_SECS = 300;//5 minutes
        /// <summary>
        /// Shared connection, created lazily by GetConnection; every other method uses the field
        /// directly and expects it to be open.
        /// </summary>
        private SqlConnection _connection = null;
        /// <summary>
        /// Active transaction or null. It is passed to every SqlCommand and SqlBulkCopy, so all
        /// work joins it while it is set.
        /// </summary>
        private SqlTransaction _tx = null;
        /// <summary>
        /// Collation name of the database, empty until GetConnection has opened the connection;
        /// while it is empty, SQLGetType emits NVARCHAR without a COLLATE clause.
        /// </summary>
        private string _collation = string.Empty;

        private string _connectionString = string.Empty;

        #endregion fields

        #region constructors

        /// <summary>
        /// Builds a connection string with SQL Server authentication. Pooling is off, so closing
        /// the connection ends the server session, and with it any #tmp_ tables created on it. Data
        /// Source takes the form server,port, e.g. db01,1433.
        /// </summary>
        public SqlDataProvider(
            string server,
            string database,
            string user,
            string password,
            int port,
            int commandTimeoutSecs)
        {
            _server = server;
            _database = database;
            _user = user;
            _password = password;
            _port = port;
            CMD_TIMEOUT_SECS = commandTimeoutSecs;

            _connectionString = string.Format(
                "Pooling=false;Persist Security Info=False;Data Source={0},{1};"
                        + "Initial Catalog={2};User ID={3};Password={4}",
                _server,
                _port,
                _database,
                _user,
                _password);

        }

        /// <summary>
        /// Same as the other constructor, but it signs in with integrated Windows authentication of
        /// the running process instead of a user name and password; _user and _password stay null.
        /// </summary>
        public SqlDataProvider(
            string server, 
            string database,
            int port,
            int commandTimeoutSecs)
        {
            _server = server;
            _database = database;
            _port = port;
            CMD_TIMEOUT_SECS = commandTimeoutSecs;

            _connectionString = string.Format(
                "Pooling=false;Persist Security Info=False;Data Source={0},{1};"
                      + "Initial Catalog={2};Trusted_Connection=True",
                _server,
                _port,
                _database);
        }

        #endregion constructors

        #region connection management

        /// <summary>
        /// Closes and disposes the connection only if it is open, then drops the reference so the
        /// next GetConnection creates a new one. A failure in Close is logged and swallowed, and in
        /// that case the field keeps the old connection.
        /// </summary>
        public void CloseConnection()
        {
            try
            {
                if (_connection != null && _connection.State == ConnectionState.Open)
                {
                    _connection.Close();
                    _connection.Dispose();
                }
                _connection = null;
            }
            catch (Exception e)
            {
                _logger.LogError(this.GetType(), "Could not close database connection.", e);
            }
        }

        /// <summary>
        /// Returns the shared connection, creating it on first use and reopening it when it is not
        /// open. Each time it actually opens the connection, it calls sp_get_db_collation with the
        /// configured database name and stores the output in _collation. Callers must use this
        /// before any other method, since the others use _connection directly.
        /// </summary>
        public IDbConnection GetConnection()
        {
            if (_connection == null)
            {
                _connection = new SqlConnection(_connectionString);
            }

            if (_connection.State != ConnectionState.Open)
            {
                _connection.Open();

                //get collation
                IDataParameter paramColl = this.CreateParameter("collation", "");
                // SqlClient rejects a variable-length output parameter whose Size is 0, so a size
                // is set; 255 characters caps the returned collation name.
                paramColl.Direction = ParameterDirection.Output;
                ((SqlParameter)paramColl).Size = 255;
                IDataParameter paramDbName = this.CreateParameter("dbname", this._database);
                this.ExecuteSP("sp_get_db_collation", new IDataParameter[] { paramDbName, paramColl });
                // The output value is available only after ExecuteSP returns; Convert.ToString
                // turns a DBNull result into an empty string, which leaves string columns without
                // COLLATE.
                _collation = Convert.ToString(paramColl.Value);
            }

            return _connection;
        }

        #endregion connection management

        #region select methods
        
        //select with transaction
        public IDataReader Select(string select, IDataParameter[] paramList)
        {
            // Runs the query on the shared connection inside the current transaction and returns
            // the open reader, which the caller owns and must close. The connection string does
            // not enable multiple active result sets, so no other command can run on this
            // connection until that reader is closed.
            using (SqlCommand cmd = new SqlCommand(select, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                // Once added, each parameter object belongs to this command's collection, so
                // callers need new parameter objects for each call.
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add(param);
                }
                
                return cmd.ExecuteReader();
            }
        }

        //select with transaction
        public IDataReader Select(string select, IDataParameter param)
        {

            // Single-parameter form of the overload above, with the same reader ownership rules.
            using (SqlCommand cmd = new SqlCommand(select, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                cmd.Parameters.Add(param);

                return cmd.ExecuteReader();
            }
        }

        //select without parameters
        public IDataReader Select(string select)
        {
            // Parameterless form; the same reader ownership rules apply.
            using (SqlCommand cmd = new SqlCommand(select, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;

                return cmd.ExecuteReader();
            }
        }

        #endregion select methods
        
        #region create sql statement methods

        public IDataParameter CreateParameter(string name, string value)
        {
            // A null string value is turned into DBNull, so SQL NULL is sent.
            IDataParameter param = new SqlParameter(name, SqlDbType.NVarChar)
            {
                Value = (object)value ?? DBNull.Value
            };
            return param;
        }
       
        public IDataParameter CreateParameter(string name, int? value)
        {
            // Same rule as above: a null int? becomes DBNull.
            IDataParameter param = new SqlParameter(name, SqlDbType.Int)
            {
                Value = (object)value ?? DBNull.Value
            };
            return param;
        }

        public IDataParameter CreateParameter(string name, DateTime? value)
        {
            IDataParameter param = new SqlParameter(name, SqlDbType.DateTime);
            // A null value becomes DBNull so SQL NULL is sent; otherwise the DateTime is stored as
            // the value.
            if (value == null)
            {
                param.Value = System.DBNull.Value;
            }
            else
            {
                param.Value = value;
            }
            return param;
        }

        public IDataParameter CreateParameter(string name, bool? value)
        {
            IDataParameter param = new SqlParameter(name, SqlDbType.Bit);
            // A null value becomes DBNull; otherwise true or false is sent as a BIT.
            if (value == null)
            {
                param.Value = System.DBNull.Value;
            }
            else
            {
                param.Value = value;
            }
            return param;
        }

        public DataTable GetTableSchema(string tableName)
        {
            // The always-false condition 1=2 returns no rows, so only metadata comes back.
            // FillSchema with SchemaType.Source fills the table with the server's column names,
            // types and MaxLength, which GetTableDDL turns back into DDL. The table name is
            // concatenated into the SQL text as given.
            using (SqlCommand cmd = new SqlCommand("select * from " + tableName + " where 1=2", _connection, _tx))
            {
                SqlDataAdapter adapter = new SqlDataAdapter(cmd);
                DataTable schema = new DataTable();
                adapter.FillSchema(schema, System.Data.SchemaType.Source);
                return schema;
            }
        }

        public string GetTableDDL(string tableName, DataTable schema)
        {
            // Builds CREATE TABLE from the schema's columns, bracketing each name and mapping its
            // DataType through SQLGetType. E.g. columns id (Int32) and name (String, MaxLength 50)
            // with no collation give: create table [#tmp_t]([id] INT ,[name] NVARCHAR(50) ).
            StringBuilder ddl = new StringBuilder(string.Format("create table [{0}](", tableName));

            foreach (DataColumn column in schema.Columns)
            {
                ddl.Append(string.Format(
                    "[{0}] {1} ,",
                    column.ColumnName,
                    this.SQLGetType(column)));
            }

            // Assumes at least one column was appended; with no columns this removal would strip
            // the opening parenthesis instead.
            ddl.Remove(ddl.Length - 1, 1);//remove last comma

            ddl.Append(")");

            return ddl.ToString();
        }

        /// <summary>
        /// Creates the temporary table.
        /// </summary>
        /// <param name="tableName">Name of the table.</param>
        /// <param name="schema">The table schema.</param>
        /// <returns></returns>
        public int CreateTempTable(string tableName, DataTable schema)
        {
            //drop any an existing temp table first
            tableName = this.GetTempTableName(tableName);
            // GetTempTableName leaves an already prefixed name unchanged, so DropTempTable
            // applying it again does not double the prefix. Dropping first lets the same name be
            // re-created on this session. The return value is always 0.
            this.DropTempTable(tableName);
            this.ExecuteNonQuery(this.GetTableDDL(tableName, schema));
            return 0;
        }

        public int DropTempTable(string tableName)
        {
            tableName = this.GetTempTableName(tableName);
            // object_id on tempdb..#name is non-null only when this session already has that temp
            // table, so a missing table is no error. E.g. 'orders' yields: if
            // object_id('tempdb..#tmp_orders') is not null drop table #tmp_orders.
            string dropTempTableCmd =
                "if object_id('tempdb.." + tableName + "') is not null drop table " + tableName;
            this.ExecuteNonQuery(dropTempTableCmd);
            return 0;
        }
        #endregion create temp tables methods

        #region Execute sql statements methods
        public int ExecuteMergeQuery(string sqlCommand)
        {
            // SQL Server requires a MERGE statement to end with a semicolon, so one is appended
            // only when it is missing.
            if (!sqlCommand.EndsWith(";")) sqlCommand = sqlCommand + ";";
            return this.ExecuteNonQuery(sqlCommand);            
        }

        public int ExecuteNonQuery(string sqlCommand)
        {
            using (SqlCommand cmd = new SqlCommand(sqlCommand, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                // Returns the rows-affected count that SQL Server reports, or -1 for statements
                // such as DDL that report none.
                return cmd.ExecuteNonQuery();
            }
        }

        public int ExecuteBulkCopyTask(string tableName, DataTable data)
        {
            // The bulk copy joins the current transaction, so its rows disappear if RollbackWork
            // follows. Rows go to the server in batches of 10000.
            using (SqlBulkCopy bulkInserter = new SqlBulkCopy(_connection, SqlBulkCopyOptions.Default, _tx))
            {
                bulkInserter.DestinationTableName = tableName;
                bulkInserter.BatchSize = 10000;

                // Each column maps to a destination column of the same name, so a DataTable column
                // that is absent from the destination table makes WriteToServer fail.
                foreach (DataColumn col in data.Columns)
                {
                    bulkInserter.ColumnMappings.Add(new SqlBulkCopyColumnMapping(col.ColumnName, col.ColumnName));
                }

                bulkInserter.BulkCopyTimeout = CMD_TIMEOUT_SECS;
                bulkInserter.WriteToServer(data);
                bulkInserter.Close();
                // Always 0, not the number of rows copied.
                return 0;
            }
        }

        public int ExecuteBulkCopyTask(string tableName, IDataReader data, IDictionary<string, string> mappings = null)
        {
            using (SqlBulkCopy bulkInserter = new SqlBulkCopy(_connection, SqlBulkCopyOptions.Default, _tx))
            {
                bulkInserter.DestinationTableName = tableName;
                bulkInserter.BatchSize = 10000;
                // Without a mapping dictionary, each reader field maps to a destination column of
                // the same name. With one, each key is a source column and its value is the
                // destination column, and only those pairs are copied.
                if (mappings == null)
                {
                    for (int i = 0; i < data.FieldCount; i++)
                    {
                        string columnName = data.GetName(i);
                        bulkInserter.ColumnMappings.Add(new SqlBulkCopyColumnMapping(columnName, columnName));
                    }
                }
                else
                {
                    foreach (KeyValuePair<string, string> pair in mappings)
                    {
						string sourceColumn = pair.Key;
						string destColumn = pair.Value;
                        bulkInserter.ColumnMappings.Add(new SqlBulkCopyColumnMapping(sourceColumn, destColumn));
                    }
                }

                bulkInserter.BulkCopyTimeout = CMD_TIMEOUT_SECS;
                bulkInserter.WriteToServer(data);
                bulkInserter.Close();
                return 0;
            }
        }

        public int ExecuteNonQuery(string sql, params IDataParameter[] paramList)
        {

            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add(param);
                }

                return cmd.ExecuteNonQuery();
            }
        }

        public int ExecuteSP(string sql, IDataParameter[] paramList, int cmdTimoeout)
        {
            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                // Uses the caller's timeout instead of CMD_TIMEOUT_SECS; the overload below passes
                // CMD_TIMEOUT_SECS.
                cmd.CommandTimeout = cmdTimoeout;
                // With StoredProcedure, sql is the procedure name, and output parameters receive
                // their values once execution completes.
                cmd.CommandType = CommandType.StoredProcedure;
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add(param);
                }

                return cmd.ExecuteNonQuery();
            }
        }

        public IAsyncResult BeginExecuteSP(string sql, IDataParameter[] paramList, AsyncCallback callback, int timeout)
        {
            // The command joins the active transaction, if any. The command is left undisposed
            // and is passed as the async state.
            SqlCommand cmd = new SqlCommand(sql, _connection, _tx);
            cmd.CommandType = CommandType.StoredProcedure;
            cmd.CommandTimeout = timeout;

            foreach (IDataParameter param in paramList)
            {
                cmd.Parameters.Add(param);
            }

            // The callback gets the command from IAsyncResult.AsyncState and must call
            // EndExecuteNonQuery on it to finish the call and obtain the row count, then dispose
            // it.
            return cmd.BeginExecuteNonQuery(callback, cmd);
        }

        public int ExecuteSP(string sql, params IDataParameter[] paramList)
        {
            // Delegates with the class-wide timeout.
            return ExecuteSP(sql, paramList, CMD_TIMEOUT_SECS);
        }

        public int ExecuteScalarInt(string sql, params IDataParameter[] paramList)
        {
            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add(param);
                }

                object execScalarResult = cmd.ExecuteScalar();
                // Convert.ToInt32 returns 0 when the query yields no row (null) and throws
                // InvalidCastException for SQL NULL (DBNull). ExecuteScalarIntNullable handles the
                // NULL case.
                return Convert.ToInt32(execScalarResult);
            }
        }

        public int ExecuteScalarInt(string sql, IDataParameter param)
        {
            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                cmd.Parameters.Add(param);

                object execScalarResult = cmd.ExecuteScalar();
                return Convert.ToInt32(execScalarResult);
            }
        }

        public int? ExecuteScalarIntNullable(string sql, IDataParameter param)
        {
            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;

                cmd.Parameters.Add(param);

                object execScalarResult = cmd.ExecuteScalar();
                int? ret = null;
                // No row (null) and SQL NULL (DBNull) both map to null; any other value is
                // converted, e.g. a bigint 7 becomes 7.
                if (execScalarResult != null && execScalarResult != DBNull.Value)
                {
                    ret = Convert.ToInt32(execScalarResult);
                }
                
                return ret;
            }
        }

        public string ExecuteScalarString(string sql, params IDataParameter[] paramList)
        {
            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                // No CommandTimeout is set here, so SqlCommand's default of 30 seconds applies
                // instead of CMD_TIMEOUT_SECS; the same holds for the single-parameter overload.
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add(param);
                }

                object execScalarResult = cmd.ExecuteScalar();
                // Convert.ToString yields an empty string for both no row and SQL NULL, so callers
                // cannot tell those cases from an empty value.
                return Convert.ToString(execScalarResult);
            }
        }

        public string ExecuteScalarString(string sql, IDataParameter param)
        {
            using (SqlCommand cmd = new SqlCommand(sql, _connection, _tx))
            {
                cmd.Parameters.Add(param);

                object execScalarResult = cmd.ExecuteScalar();
                return Convert.ToString(execScalarResult);
            }
        }

        public int InsertOneReturnId(string keyColumnName, string sql, params IDataParameter[] paramList)
        {

            // SCOPE_IDENTITY returns the identity generated by the insert in this batch. The
            // insert itself produces no result set, so ExecuteScalar reads that value and it is
            // converted to int. If no identity row was inserted, the value is NULL and the
            // conversion throws.
            using (SqlCommand cmd = new SqlCommand(sql + "; SELECT SCOPE_IDENTITY()", _connection, _tx))
            {
                cmd.CommandTimeout = CMD_TIMEOUT_SECS;
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add(param);
                }

                object execScalarResult = cmd.ExecuteScalar();
                return Convert.ToInt32(execScalarResult);
            }
        }

        #endregion Execute sql statements methods

        #region Utility methods

        public string GetTempTableName(string tableName)
        {
            // 'orders' becomes '#tmp_orders', and '#tmp_orders' is returned unchanged, so callers
            // may pass either form. The leading # makes it a session-local temp table.
            if (tableName.StartsWith("#tmp_")) return tableName;
            return "#tmp_" + tableName;
        }

        public string GetInsertParameterVarsString(IDataParameter[] paramList)
        {
            StringBuilder vars = new StringBuilder();
            foreach (IDataParameter param in paramList)
            {
                // E.g. parameters a and b give '@a,@b' once the trailing comma is removed. The
                // list must not be empty, because Remove(-1) throws on an empty builder.
                vars.Append("@" + param.ParameterName + ",");
            }
            return vars.ToString().Remove(vars.Length - 1);
        }

        public string FormatParamPlaceHolder(string paramName)
        {
            return "@" + paramName;
        }

        public bool IsTransactionalBulkInsertSupported()
        {
            // SqlBulkCopy accepts the shared SqlTransaction, so bulk inserts can run inside
            // BeginWork's transaction.
            return true;
        }

        #endregion Utility methods

        #region transaction methods

        public IDbTransaction BeginWork()
        {
            // Requires an open connection, so GetConnection comes first. Every later command picks
            // up _tx until CommitWork or RollbackWork clears it.
            _tx = _connection.BeginTransaction(IsolationLevel.ReadCommitted);
            return _tx;
        }
        
        public void CommitWork()
        {
            // With no transaction this does nothing. If Commit throws, the error propagates and
            // _tx stays set, so RollbackWork can still be called.
            if (_tx != null)
            {
                _tx.Commit();
                _tx.Dispose();
                _tx = null;
            }
        }

        public void RollbackWork()
        {
            // Errors from Rollback are logged and swallowed, so this can be called from cleanup
            // paths without throwing; in that case _tx stays set.
            try
            {
                if (_tx != null)
                {
                    _tx.Rollback();
                    _tx.Dispose();
                    _tx = null;
                }
            }
            catch (Exception e)
            {
                _logger.LogError(this.GetType(), "Could not rollback work.", e);
            }
        }
        #endregion transaction methods

        #region private methods

        private string SQLGetType(DataColumn column)
        {
            // MaxLength is -1 for columns without a length limit; precision 38 and scale 10 are
            // fixed here.
            return SQLGetType(column.DataType, column.MaxLength, 38, 10);
        }

        private string SQLGetType(object type, int columnSize, int numericPrecision, int numericScale)
        {
            switch (type.ToString())
            {
                case "System.String":
                    // A length of -1 becomes 255 and lengths over 4000 become MAX, since 4000 is
                    // the largest explicit NVARCHAR length; other lengths are kept. E.g. 50 gives
                    // NVARCHAR(50) and 8000 gives NVARCHAR(MAX).
                    string size = columnSize == -1 ? "255" : (columnSize > 4000 ? "MAX" : columnSize.ToString());
                    // Adding the database collation gives temp-table strings the same collation as
                    // the database's own columns rather than tempdb's default.
                    if (!string.IsNullOrEmpty(_collation))
                    {
                        return string.Format("NVARCHAR({0}) COLLATE {1}", size, this._collation);
                    }
                    else
                    {
                        return string.Format("NVARCHAR({0})", size);
                    }
                case "System.Decimal":
                    // This overload is always called with precision 38 and scale 10, so every
                    // Decimal column becomes DECIMAL(38,10).
                    if (numericScale > 0)
                        return string.Format("DECIMAL({0},{1})", numericPrecision, numericScale);
                    else if (numericPrecision > 10)
                        return "BIGINT";
                    else
                        return "INT";
                case "System.Double":
                    return "FLOAT";
                case "System.Single":
                    return "REAL";
                case "System.Int64":
                    return "BIGINT";
                case "System.Byte":
                // Byte, Int16, Int32 and Boolean columns all become INT.
                case "System.Int16":
                case "System.Int32":
                case "System.Boolean":
                    return "INT";
                case "System.DateTime":
                    return "DATETIME";
                default:
                    // Any other DataType, e.g. System.Guid or System.Byte[], stops DDL generation
                    // with an exception.
                    throw new Exception(type + " not implemented.");
            }
        }
        #endregion private methods

        #region Tools
        public void TruncateTable(string tableName)
        {
            // The name is inserted into the statement as given; the TRUNCATE runs inside the
            // current transaction if one is open.
            ExecuteNonQuery(string.Format("truncate table {0}",
                tableName));
        }
        #endregion
    }
}
