/*
 * Database-neutral access layer that the ETL code calls instead of a specific driver. It covers
 * connection and transaction control, queries that return readers, typed parameters for nullable
 * values, and scalar and non-query execution. It also runs stored procedures, with an async
 * variant, and supports temp tables plus bulk copy so DataTables can be staged before set-based
 * inserts.
 */
using System;
using System.Collections.Generic;

using System.Data;

namespace Galtarix.Reporting.ETLAgent.DataAccess
{
    /// <summary>
    /// Same shape as the three-argument ExecuteSP overload: SQL text, parameters and a timeout,
    /// returning an int.
    /// </summary>
    delegate int BeginExecuteSPDelegate(string sql, IDataParameter[] paramList, int timeout);

    interface IDBMSProvider
    {
        IDbConnection GetConnection();
        void CloseConnection();

        IDbTransaction BeginWork();

        IDataReader Select(string select, IDataParameter[] paramList);
        IDataReader Select(string select, IDataParameter param);
        IDataReader Select(string select);

        IDataParameter CreateParameter(string name, string value);
        IDataParameter CreateParameter(string name, int? value);
        IDataParameter CreateParameter(string name, DateTime? value);
        IDataParameter CreateParameter(string name, bool? value);


        DataTable GetTableSchema(string tableName);
        string GetTableDDL(string tableName, DataTable schema);

        /// <summary>
        /// The staging loaders pass a table's own name here and use the result for both
        /// CreateTempTable and ExecuteBulkCopyTask, then insert from that temp table into the real
        /// one.
        /// </summary>
        string GetTempTableName(string tableName);

        int CreateTempTable(string tableName, DataTable schema);
        int DropTempTable(string tableName);

        int ExecuteNonQuery(string sqlCommand);
		int ExecuteMergeQuery(string sqlCommand);
		
		int ExecuteBulkCopyTask(string tableName, DataTable data);
        /// <summary>
        /// mappings defaults to null; when given, it is a string-to-string column mapping for the
        /// copy from the reader.
        /// </summary>
        int ExecuteBulkCopyTask(string tableName, IDataReader data, IDictionary<string, string> mappings = null);

        int ExecuteNonQuery(string sql, params IDataParameter[] paramList);

        int ExecuteSP(string sql, params IDataParameter[] paramList);
        int ExecuteSP(string sql, IDataParameter[] paramList, int cmdTimoeout);

        int ExecuteScalarInt(string sql, params IDataParameter[] paramList);
        int ExecuteScalarInt(string sql, IDataParameter param);
        int? ExecuteScalarIntNullable(string sql, IDataParameter param);


        string ExecuteScalarString(string sql, params IDataParameter[] paramList);
        string ExecuteScalarString(string sql, IDataParameter param);

        /// <summary>
        /// Runs the insert and returns the new row's key, read from the column named by
        /// keyColumnName.
        /// </summary>
        int InsertOneReturnId(string keyColumnName, string sql, params IDataParameter[] paramList);
        string GetInsertParameterVarsString(IDataParameter[] paramList);

        string FormatParamPlaceHolder(string paramName);

        /// <summary>
        /// Callers can check this before relying on CommitWork or RollbackWork to cover a bulk
        /// insert made after BeginWork.
        /// </summary>
        bool IsTransactionalBulkInsertSupported();
        void CommitWork();
        void RollbackWork();

        // async
        IAsyncResult BeginExecuteSP(string sql, IDataParameter[] paramList, AsyncCallback callback, int timeout);

        void TruncateTable(string tableName);
    }
}
