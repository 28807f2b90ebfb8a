/*
 * Keeps one lazily opened connection and at most one transaction per instance. Every command is
 * built by CreateCommand on that connection, so GetConnection must have opened it before any
 * query, insert or transaction call. The select, scalar, non-query and stored-procedure helpers
 * all go through CreateCommand. The temp-table helpers derive names with GetTempTableName and
 * build DDL from a DataTable schema through OracleGetType, while ExecuteBulkCopyTask picks
 * parameter types with OracleGetDbType. Errors while closing the connection or rolling back are
 * logged, not thrown; other errors reach the caller.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Text;
using Galtarix.Reporting.ETLAgent.Logging;
using Oracle.DataAccess.Client;

namespace Galtarix.Reporting.ETLAgent.DataAccess
{
    /// <summary>
    /// Oracle data provider (ODP.NET), the counterpart of <see cref="SqlDataProvider"/>. Parameters
    /// are bound by name with ':' placeholders, temporary tables are global temporary tables named
    /// tmp_&lt;table&gt;, and bulk copies insert the rows with bound parameters. After the connection
    /// opens, the session's current schema is set to the configured schema.
    /// </summary>
    internal class OracleDataProvider : IDBMSProvider
    {
        /// <summary>
        /// {2}, {3} and {4} are host, port and SID. With pooling off, closing the connection ends
        /// the Oracle session, and with it the session's CURRENT_SCHEMA and its global temporary
        /// rows.
        /// </summary>
        private const string CONNSTR_MASK = "User Id={0};Password={1};Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL=TCP)(HOST={2})(PORT={3}))(CONNECT_DATA=(SID={4})));Pooling=false";
        private const string CONNSTR_TNS_MASK = "User Id={0};Password={1};Data Source={2};Pooling=false";

        private ILogger _logger = LogRegistry.GetLoggerInstance();
        private readonly string _user;
        private readonly string _schema;
        /// <summary>
        /// Both constructors replace the 300 with their commandTimeoutSecs argument.
        /// </summary>
        private readonly int CMD_TIMEOUT_SECS = 300;
        private readonly string _connectionString;
        /// <summary>
        /// Created by the first GetConnection and set back to null by CloseConnection, so the next
        /// GetConnection builds a new connection.
        /// </summary>
        private OracleConnection _connection = null;
        /// <summary>
        /// Set by BeginWork and cleared by CommitWork or RollbackWork.
        /// </summary>
        private OracleTransaction _tx = null;

        /// <summary>
        /// Connects through a TNS alias (the SID names the entry of tnsnames.ora).
        /// </summary>
        public OracleDataProvider(string sid, string user, string password, string schema, int commandTimeoutSecs)
        {
            _user = user;
            _schema = schema;
            CMD_TIMEOUT_SECS = commandTimeoutSecs;
            _connectionString = string.Format(CONNSTR_TNS_MASK, user, password, sid);
        }

        /// <summary>
        /// Connects to host and port with the SID of the database.
        /// </summary>
        public OracleDataProvider(string server, int port, string sid, string user, string password, string schema, int commandTimeoutSecs)
        {
            _user = user;
            _schema = schema;
            CMD_TIMEOUT_SECS = commandTimeoutSecs;
            _connectionString = string.Format(CONNSTR_MASK, user, password, server, port, sid);
        }

        #region connection management

        public IDbConnection GetConnection()
        {
            if (_connection == null)
            {
                _connection = new OracleConnection(_connectionString);
            }

            if (_connection.State != ConnectionState.Open)
            {
                _connection.Open();
                // The schema switch runs only right after an open, and only when a schema other
                // than the user's own is configured; the names are compared case-insensitively.
                // Example: user REP with schema rep sends nothing, while schema STAGE sends ALTER
                // SESSION SET CURRENT_SCHEMA=STAGE.
                if (!string.IsNullOrEmpty(_schema) && !string.Equals(_schema, _user, StringComparison.OrdinalIgnoreCase))
                {
                    // ExecuteNonQuery uses _connection directly, so it works here before
                    // GetConnection has returned.
                    ExecuteNonQuery("ALTER SESSION SET CURRENT_SCHEMA=" + _schema);
                }
            }

            return _connection;
        }

        public void CloseConnection()
        {
            try
            {
                if (_connection != null)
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

        #endregion connection management

        #region commands

        private OracleCommand CreateCommand(string sql, IDataParameter[] paramList)
        {
            // The command is bound to _connection as it is, without calling GetConnection.
            OracleCommand cmd = new OracleCommand(sql, _connection);
            cmd.CommandTimeout = CMD_TIMEOUT_SECS;
            // By-name binding lets the parameters be listed in any order. Without it, ODP.NET
            // binds them by position.
            cmd.BindByName = true;
            if (paramList != null)
            {
                foreach (IDataParameter param in paramList)
                {
                    cmd.Parameters.Add((OracleParameter)param);
                }
            }
            return cmd;
        }

        public IDataReader Select(string select, IDataParameter[] paramList)
        {
            // The caller owns the returned reader and must dispose it.
            using (OracleCommand cmd = CreateCommand(select, paramList))
            {
                return cmd.ExecuteReader();
            }
        }

        public IDataReader Select(string select, IDataParameter param)
        {
            return Select(select, new IDataParameter[] { param });
        }

        public IDataReader Select(string select)
        {
            return Select(select, new IDataParameter[] { });
        }

        public int ExecuteNonQuery(string sqlCommand)
        {
            return ExecuteNonQuery(sqlCommand, new IDataParameter[] { });
        }

        public int ExecuteNonQuery(string sql, params IDataParameter[] paramList)
        {
            using (OracleCommand cmd = CreateCommand(sql, paramList))
            {
                return cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Oracle takes a merge statement without the terminating ';' that SQL Server needs.
        /// </summary>
        public int ExecuteMergeQuery(string sqlCommand)
        {
            // Example: "merge ...;  " loses first its trailing blanks and then the semicolon.
            return ExecuteNonQuery(sqlCommand.TrimEnd().TrimEnd(';'));
        }

        public int ExecuteSP(string sql, params IDataParameter[] paramList)
        {
            return ExecuteSP(sql, paramList, CMD_TIMEOUT_SECS);
        }

        public int ExecuteSP(string sql, IDataParameter[] paramList, int cmdTimoeout)
        {
            using (OracleCommand cmd = CreateCommand(sql, paramList))
            {
                cmd.CommandType = CommandType.StoredProcedure;
                // The timeout passed in replaces the default that CreateCommand set.
                cmd.CommandTimeout = cmdTimoeout;
                return cmd.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// ODP.NET has no asynchronous execution, so the procedure runs on a pool thread through
        /// <see cref="BeginExecuteSPDelegate"/>.
        /// </summary>
        public IAsyncResult BeginExecuteSP(string sql, IDataParameter[] paramList, AsyncCallback callback, int timeout)
        {
            BeginExecuteSPDelegate execute = new BeginExecuteSPDelegate(ExecuteSP);
            // The delegate itself is passed as the async state. The callback can read it from
            // AsyncState and call EndInvoke to get the row count or the exception.
            return execute.BeginInvoke(sql, paramList, timeout, callback, execute);
        }

        public int ExecuteScalarInt(string sql, params IDataParameter[] paramList)
        {
            using (OracleCommand cmd = CreateCommand(sql, paramList))
            {
                // Convert.ToInt32 returns 0 for a null result and throws for DBNull. The nullable
                // variant below returns null for both.
                return Convert.ToInt32(cmd.ExecuteScalar());
            }
        }

        public int ExecuteScalarInt(string sql, IDataParameter param)
        {
            return ExecuteScalarInt(sql, new IDataParameter[] { param });
        }

        public int? ExecuteScalarIntNullable(string sql, IDataParameter param)
        {
            using (OracleCommand cmd = CreateCommand(sql, new IDataParameter[] { param }))
            {
                object result = cmd.ExecuteScalar();
                if (result == null || result == DBNull.Value)
                {
                    return null;
                }
                return Convert.ToInt32(result);
            }
        }

        public string ExecuteScalarString(string sql, params IDataParameter[] paramList)
        {
            using (OracleCommand cmd = CreateCommand(sql, paramList))
            {
                // Convert.ToString gives an empty string for both null and DBNull.
                return Convert.ToString(cmd.ExecuteScalar());
            }
        }

        public string ExecuteScalarString(string sql, IDataParameter param)
        {
            return ExecuteScalarString(sql, new IDataParameter[] { param });
        }

        /// <summary>
        /// The generated key comes back through "returning ... into" an output parameter.
        /// </summary>
        public int InsertOneReturnId(string keyColumnName, string sql, params IDataParameter[] paramList)
        {
            OracleParameter id = new OracleParameter("ret_id", OracleDbType.Int32);
            id.Direction = ParameterDirection.Output;
            List<IDataParameter> all = new List<IDataParameter>(paramList);
            all.Add(id);
            // Example: key column id with "insert into t (a) values (:a)" runs as "insert into t
            // (a) values (:a) returning id into :ret_id". Because binding is by name, the output
            // parameter can be listed last. The caller's parameters must not be named ret_id.
            ExecuteNonQuery(sql + " returning " + keyColumnName + " into :ret_id", all.ToArray());
            return Convert.ToInt32(id.Value);
        }

        #endregion commands

        #region parameters

        public IDataParameter CreateParameter(string name, string value)
        {
            // A null value is bound as DBNull, so the column gets NULL.
            return new OracleParameter(name, OracleDbType.NVarchar2) { Value = (object)value ?? DBNull.Value };
        }

        public IDataParameter CreateParameter(string name, int? value)
        {
            return new OracleParameter(name, OracleDbType.Int32) { Value = (object)value ?? DBNull.Value };
        }

        public IDataParameter CreateParameter(string name, DateTime? value)
        {
            return new OracleParameter(name, OracleDbType.Date) { Value = (object)value ?? DBNull.Value };
        }

        /// <summary>
        /// Oracle has no boolean column type: flags are bound as 1 and 0.
        /// </summary>
        public IDataParameter CreateParameter(string name, bool? value)
        {
            // true binds 1, false binds 0, and null binds NULL.
            return new OracleParameter(name, OracleDbType.Int16) { Value = value.HasValue ? (object)(short)(value.Value ? 1 : 0) : DBNull.Value };
        }

        public string GetInsertParameterVarsString(IDataParameter[] paramList)
        {
            List<string> vars = new List<string>();
            foreach (IDataParameter param in paramList)
            {
                vars.Add(FormatParamPlaceHolder(param.ParameterName));
            }
            // Example: parameters a and b give ":a,:b".
            return string.Join(",", vars.ToArray());
        }

        public string FormatParamPlaceHolder(string paramName)
        {
            return ":" + paramName;
        }

        #endregion parameters

        #region tables

        public DataTable GetTableSchema(string tableName)
        {
            // The condition 1=2 matches no rows, so Fill loads only the columns and their types.
            using (OracleCommand cmd = CreateCommand("select * from " + tableName + " where 1=2", null))
            using (OracleDataAdapter adapter = new OracleDataAdapter(cmd))
            {
                DataTable schema = new DataTable();
                adapter.Fill(schema);
                return schema;
            }
        }

        /// <summary>
        /// A global temporary table whose rows stay until the session ends.
        /// </summary>
        public string GetTableDDL(string tableName, DataTable schema)
        {
            List<string> columns = new List<string>();
            foreach (DataColumn column in schema.Columns)
            {
                columns.Add(column.ColumnName + " " + OracleGetType(column));
            }
            // Example: a string column name with MaxLength 50 and an int column id give "create
            // global temporary table tmp_x (name NVARCHAR2(50), id NUMBER(10)) on commit preserve
            // rows".
            return string.Format("create global temporary table {0} ({1}) on commit preserve rows", tableName, string.Join(", ", columns.ToArray()));
        }

        /// <summary>
        /// tmp_&lt;table&gt;, cut to the 30 characters an Oracle name may have; applying it again
        /// does not change the name.
        /// </summary>
        public string GetTempTableName(string tableName)
        {
            string name = tableName.StartsWith("tmp_") ? tableName : "tmp_" + tableName;
            // Example: orders_fact_staging_history has 27 characters, becomes
            // tmp_orders_fact_staging_history with 31, and is cut to
            // tmp_orders_fact_staging_histor.
            return name.Length > 30 ? name.Substring(0, 30) : name;
        }

        public int CreateTempTable(string tableName, DataTable schema)
        {
            tableName = GetTempTableName(tableName);
            // An existing table of that name is dropped first, so creating the table twice
            // replaces it instead of failing.
            DropTempTable(tableName);
            ExecuteNonQuery(GetTableDDL(tableName, schema));
            return 0;
        }

        /// <summary>
        /// A temporary table in use by the session has to be emptied before it can be dropped; a
        /// table that does not exist is no error.
        /// </summary>
        public int DropTempTable(string tableName)
        {
            tableName = GetTempTableName(tableName);
            // Oracle error -942 means the table or view does not exist. That error is swallowed
            // and any other is raised again. If the truncate fails with it, the drop is skipped.
            ExecuteNonQuery(string.Format(
                "begin execute immediate 'truncate table {0}'; execute immediate 'drop table {0}'; exception when others then if sqlcode != -942 then raise; end if; end;",
                tableName));
            return 0;
        }

        public void TruncateTable(string tableName)
        {
            // Truncate is DDL in Oracle, so it commits any open transaction on the session.
            ExecuteNonQuery(string.Format("truncate table {0}", tableName));
        }

        public int ExecuteBulkCopyTask(string tableName, DataTable data)
        {
            using (DataTableReader reader = data.CreateDataReader())
            {
                // With no mappings, each DataTable column goes to the target column of the same
                // name.
                return ExecuteBulkCopyTask(tableName, reader, null);
            }
        }

        /// <summary>
        /// Inserts the rows one by one with bound parameters. Without mappings every reader column
        /// goes to the column of the same name.
        /// </summary>
        public int ExecuteBulkCopyTask(string tableName, IDataReader data, IDictionary<string, string> mappings = null)
        {
            List<string> sources = new List<string>();
            List<string> targets = new List<string>();
            if (mappings == null)
            {
                for (int i = 0; i < data.FieldCount; i++)
                {
                    sources.Add(data.GetName(i));
                    targets.Add(data.GetName(i));
                }
            }
            else
            {
                // Keys are reader column names and values are target column names. Both lists are
                // filled in dictionary order, so they stay aligned position by position.
                foreach (KeyValuePair<string, string> pair in mappings)
                {
                    sources.Add(pair.Key);
                    targets.Add(pair.Value);
                }
            }

            List<string> placeHolders = new List<string>();
            for (int i = 0; i < targets.Count; i++)
            {
                // Placeholders are :p0, :p1 and so on, by position, for example "insert into t (a,
                // b) values (:p0, :p1)".
                placeHolders.Add(FormatParamPlaceHolder("p" + i));
            }
            string insert = string.Format("insert into {0} ({1}) values ({2})", tableName,
                string.Join(", ", targets.ToArray()), string.Join(", ", placeHolders.ToArray()));

            while (data.Read())
            {
                IDataParameter[] values = new IDataParameter[sources.Count];
                for (int i = 0; i < sources.Count; i++)
                {
                    // Source columns are read by name, so a mapping key the reader lacks fails
                    // here. Booleans become 0 or 1, as in CreateParameter.
                    object value = data[sources[i]];
                    if (value is bool)
                    {
                        value = (short)((bool)value ? 1 : 0);
                    }
                    // The parameter type follows the reader column's .NET type. The ?? only
                    // replaces a null reference, so a DBNull read from the reader is passed on as
                    // it is.
                    values[i] = new OracleParameter("p" + i, OracleGetDbType(data.GetFieldType(data.GetOrdinal(sources[i])))) { Value = value ?? DBNull.Value };
                }
                // One insert runs per row with a fresh parameter set. Nothing here begins or
                // commits a transaction.
                ExecuteNonQuery(insert, values);
            }
            // The result is always 0, not the number of rows.
            return 0;
        }

        #endregion tables

        #region transactions

        /// <summary>
        /// The rows of a bulk copy are inserted in their own statements, not in the caller's
        /// transaction, so callers read and bulk insert on separate connections.
        /// </summary>
        public bool IsTransactionalBulkInsertSupported()
        {
            return false;
        }

        public IDbTransaction BeginWork()
        {
            // _connection is used directly, so GetConnection must have opened it first.
            _tx = _connection.BeginTransaction(IsolationLevel.ReadCommitted);
            return _tx;
        }

        public void CommitWork()
        {
            if (_tx != null)
            {
                _tx.Commit();
                _tx.Dispose();
                _tx = null;
            }
        }

        public void RollbackWork()
        {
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

        #endregion transactions

        #region types

        private static string OracleGetType(DataColumn column)
        {
            switch (column.DataType.ToString())
            {
                case "System.String":
                    // An unknown length (-1) gives 255, and longer lengths are capped at 2000. For
                    // example, MaxLength 4000 gives NVARCHAR2(2000).
                    return string.Format("NVARCHAR2({0})", column.MaxLength == -1 ? 255 : Math.Min(column.MaxLength, 2000));
                case "System.Byte":
                case "System.Int16":
                case "System.Int32":
                case "System.Boolean":
                    // Booleans get a numeric column, which holds the 0 and 1 that the parameters
                    // bind.
                    return "NUMBER(10)";
                case "System.Int64":
                    return "NUMBER(19)";
                case "System.Decimal":
                case "System.Double":
                case "System.Single":
                    return "NUMBER";
                case "System.DateTime":
                    return "DATE";
                default:
                    // Any other column type stops the DDL with an exception.
                    throw new Exception(column.DataType + " not implemented.");
            }
        }

        private static OracleDbType OracleGetDbType(Type type)
        {
            if (type == typeof(string)) return OracleDbType.NVarchar2;
            if (type == typeof(DateTime)) return OracleDbType.Date;
            if (type == typeof(long)) return OracleDbType.Int64;
            if (type == typeof(decimal) || type == typeof(double) || type == typeof(float)) return OracleDbType.Decimal;
            if (type == typeof(bool) || type == typeof(short)) return OracleDbType.Int16;
            // Every other type, including int and byte, is bound as Int32.
            return OracleDbType.Int32;
        }

        #endregion types
    }
}
