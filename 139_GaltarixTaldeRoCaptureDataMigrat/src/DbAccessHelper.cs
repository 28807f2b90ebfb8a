/*
 * Turns collections of GUID identifiers into single-column table-valued parameter rows and runs
 * SQL Server commands through TransactionExecutor.RunWithRetryAsync. A caller builds rows with
 * GetIdsAsSqlArray, attaches them with AddTableParameter inside the beforeExecute callback of
 * RunSqlQueryReaderAsync, and consumes results in readAction. Every run method opens, uses and
 * disposes its own SqlConnection and SqlCommand inside the delegate it hands to the executor. It
 * applies the caller's timeout and cancellation token to both opening and execution.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;

using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;

using Microsoft.SqlServer.Server;

using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Threading;
using System.Threading.Tasks;
using System.Data.SqlTypes;

using Galtarix.TaldeRo.CaptureDataMigration.Properties;

namespace Galtarix.TaldeRo.CaptureDataMigration
{
    /// <summary>
    /// 用于访问数据库的静态工具类, 包含一些有助于构建 SQL 查询、执行 SQL 和从中获取数据的函数
    /// </summary>
    internal static class DbAccessHelper
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger();
        /// <summary>
        /// Single column named ID of type uniqueidentifier; it must match the column of the server
        /// table type named in AddTableParameter.
        /// </summary>
        private static readonly SqlMetaData SqlMetaDataGuidId = new SqlMetaData("ID", System.Data.SqlDbType.UniqueIdentifier);

        /// <summary>
        /// Walks every root in the chunk. A root's folder ID is emitted when there is no filter or
        /// the filter is Folder, followed by each descendant whose Type equals the filter, or every
        /// descendant when unfiltered. Example: a root with one Folder and two Document descendants
        /// yields four rows unfiltered, two with filter Document, and two (the root plus the folder
        /// descendant) with filter Folder.
        /// </summary>
        internal static IEnumerable<SqlDataRecord> GetIdsAsSqlArray(
            this ChunkHierarchiesInfo hierarchyInfo, ObjType? filter = null)
        {
            // One record is reused and overwritten for every yielded row, so a consumer must read
            // each row before advancing instead of keeping the references.
            var sqlDataRecord = new SqlDataRecord(SqlMetaDataGuidId);

            foreach (var rootObject in hierarchyInfo.Roots.Values)
            {
                if (!filter.HasValue || filter == ObjType.Folder)
                {
                    sqlDataRecord.SetSqlGuid(0, new SqlGuid(rootObject.Folder.OriginalId));
                    yield return sqlDataRecord;
                }

                foreach (var repObject in rootObject.Descendants)
                {
                    if (filter.HasValue && repObject.Type != filter.Value)
                    {
                        continue;
                    }

                    sqlDataRecord.SetSqlGuid(0, new SqlGuid(repObject.OriginalId));
                    yield return sqlDataRecord; 
                }
            }
        }

        /// <summary>
        /// Yields one row per string that parses as a Guid and skips unparseable strings without
        /// error, so the pair abc plus one valid GUID gives a single row; the same shared-record
        /// rule applies.
        /// </summary>
        internal static IEnumerable<SqlDataRecord> GetIdsAsSqlArray(IEnumerable<string> guides)
        {
            var sqlDataRecord = new SqlDataRecord(SqlMetaDataGuidId);
            foreach (var stringGuid in guides)
            {
                if (Guid.TryParse(stringGuid, out var guid))
                {
                    sqlDataRecord.SetSqlGuid(0, new SqlGuid(guid));
                    yield return sqlDataRecord;
                }
            }
        }

        /// <summary>
        /// 执行 SQL 查询, 不返回任何内容 (Async Variant)
        /// </summary>
        /// <param name="connString">SQL Server 的链接字符串</param>
        /// <param name="query">传递到数据库的 SQL 查询</param>
        /// <param name="token">用于取消异步操作的取消令牌.</param>
        /// <param name="sqlTimeout">Command timeout.</param>
        /// <returns>带有执行结果的任务.</returns>
        public static async Task RunSqlQueryAsync(string connString, string query, CancellationToken token, int sqlTimeout)
        {
            // The connection is created inside the delegate, so each invocation by the executor
            // gets a new connection and command.
            await TransactionExecutor.RunWithRetryAsync(async () =>
            {
                using (var conn = new SqlConnection(connString))
                {
                    await conn.OpenAsync(token);
                    using (var cmd = new SqlCommand(query, conn))
                    {
                        cmd.CommandTimeout = sqlTimeout;
                        await cmd.ExecuteNonQueryAsync(token);
                    }
                }
            }, token);
        }

        /// <summary>
        /// 执行 SQL 查询, 传递给 reader 做进一步数据处理 (Async Variant)
        /// </summary>
        /// <param name="connString">SQL Server 的链接字符串</param>
        /// <param name="query">传递到数据库的 SQL 查询</param>
        /// <param name="token">用于取消异步操作的取消令牌.</param>
        /// <param name="beforeExecute">方法: 将命令添加项, 如表参数;</param>
        /// <param name="readAction">方法: 进一步处理数据集.</param>
        /// <param name="sqlTimeout">Command timeout.</param>
        /// <returns>带有执行结果的任务.</returns>
        public static async Task RunSqlQueryReaderAsync(
            string connString, string query, CancellationToken token, Action<SqlCommand> beforeExecute, Func<SqlDataReader, Task> readAction, int sqlTimeout)
        {
            await TransactionExecutor.RunWithRetryAsync(async () =>
            {
                using (var conn = new SqlConnection(connString))
                {
                    await conn.OpenAsync(token);
                    using (var cmd = new SqlCommand(query, conn))
                    {
                        cmd.CommandTimeout = sqlTimeout;
                        // Runs after the timeout is set and before execution, which is where
                        // table-valued parameters get attached; a null callback is allowed.
                        beforeExecute?.Invoke(cmd);
                        using (var reader = await cmd.ExecuteReaderAsync(token))
                        {
                            // readAction runs while the reader, command and connection are open;
                            // it must finish consuming the reader before its task completes,
                            // because all three are disposed afterwards.
                            await readAction(reader);
                        }
                    }
                }
            }, token);
        }

        /// <summary>
        /// 执行 SQL 查询, 传递给 reader 做进一步数据处理 (Async Variant with Task result)
        /// </summary>
        /// <typeparam name="T">Task result type</typeparam>
        /// <param name="connString">SQL Server 的链接字符串</param>
        /// <param name="query">传递到数据库的 SQL 查询</param>
        /// <param name="token">用于取消异步操作的取消令牌.</param>
        /// <param name="action">The action of executed SQL data reader</param>
        /// <param name="sqlTimeout">Command timeout.</param>
        /// <returns>计算后的任务结果</returns>
        public static async Task<T> RunSqlQueryReaderAsync<T>(
            string connString, string query, CancellationToken token, Func<SqlDataReader, Task<T>> action, int sqlTimeout)
        {
            return await TransactionExecutor.RunWithRetryAsync(async () =>
            {
                using (var conn = new SqlConnection(connString))
                {
                    await conn.OpenAsync(token);
                    using (var cmd = new SqlCommand(query, conn))
                    {
                        cmd.CommandTimeout = sqlTimeout;
                        using (var reader = await cmd.ExecuteReaderAsync(token))
                        {
                            return await action(reader);
                        }
                    }
                }
            }, token);
        }

        internal static void AddTableParameter(this SqlCommand cmd, string paramName, IEnumerable<SqlDataRecord> values)
        {
            var param = cmd.CreateParameter();
            param.SqlDbType = System.Data.SqlDbType.Structured;
            // Names a table type expected on the server whose single column matches
            // SqlMetaDataGuidId.
            param.TypeName = "GuidIds";
            param.ParameterName = "@" + paramName;
            param.Direction = System.Data.ParameterDirection.Input;
            // The sequence is enumerated when the command executes, not here; SqlClient rejects a
            // sequence that yields no rows at that point.
            param.Value = values;
            cmd.Parameters.Add(param);
        }
    }
}
