/*
 * Bulk-copies a batch of migrated hierarchies into four destination tables, then records how much
 * was written. WriteHierarchies gets the batch as chunks of HierarchyToInsert and builds a lazy
 * row stream for each table with GetRows, which flattens every hierarchy in every chunk through a
 * selector. PerformBulkInsert feeds each stream to SqlBulkCopy. The four inserts run at the same
 * time. Only after all of them finish does GetSum recount rows for the migration log, the
 * performance counters and the progress report. All of these use the caller's MigrationContext for
 * the connection string, timeout and cancellation token.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.DAL;
using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;

namespace Galtarix.TaldeRo.CaptureDataMigration.DataWriter
{
    internal static class DestinationWriter
    {
        internal static async Task WriteHierarchies(MigrationContext context, IReadOnlyList<HierarchyToInsert[]> chunks)
        {
            using (Logger.StartNewActivity("DestinationWriter.WriteHierarchies()"))
            {
                var token = context.CancelToken;

                // Counts hierarchies, not rows: two chunks of 3 and 2 hierarchies give 5.
                var hierarchiesNum = chunks.Sum(chunk => chunk.Length);

                var migrationTime = Stopwatch.StartNew();
                try
                {
                    // Each table is written by its own SqlBulkCopy, and Task.WhenAll faults if any
                    // of the four fails. Each lambda calls GetRows itself, so every time
                    // RunWithRetryAsync invokes it the rows are enumerated again from the first
                    // chunk. MigrationWriteTime is handed to TimeMeasureWriter, and GetReport
                    // checks that bag before it builds anything.
                    using (new TimeMeasureWriter(PerformanceCounters.Instance.MigrationWriteTime,
                               $"Writing time of {hierarchiesNum} hierarchies "))
                        await Task.WhenAll(
                            TransactionExecutor.RunWithRetryAsync(async () => await PerformBulkInsert(context, "FolderData",
                                GetRows<DestinationFolder.Row>(chunks, h => h.Folders), token), token),
                            TransactionExecutor.RunWithRetryAsync(async () => await PerformBulkInsert(context, "DocumentData",
                                GetRows<DestinationDocument.Row>(chunks, h => h.Documents), token), token),
                            TransactionExecutor.RunWithRetryAsync(async () => await PerformBulkInsert(context, "FolderHierarchy",
                                GetRows<DestinationFolderHierarchy.Row>(chunks, h => h.FolderHierarchy), token), token),
                            TransactionExecutor.RunWithRetryAsync(async () => await PerformBulkInsert(context, "BinaryObject",
                                GetRows<DestinationBinaryData.Row>(chunks, h => h.BinaryDataObjects), token), token)
                        );
                }
                catch (Exception ex)
                {
                    Logger.LogError("Writing failed: " + ex);
                    // Rethrowing skips the counting and logging below, so a failed batch is not
                    // recorded as migrated.
                    throw;
                }

                migrationTime.Stop();

                // Counts come from the in-memory lists, not from the server; FolderHierarchy rows
                // are inserted but not counted or logged here.
                var folderRowsCount = GetSum(chunks, h => h.Folders);
                var documentsRowsCount = GetSum(chunks, h => h.Documents);
                var binaryDataCount = GetSum(chunks, h => h.BinaryDataObjects);

                MigrationLog.Log(MigrationLog.Source.Migration, $"{hierarchiesNum} hierarchy migrated");
                MigrationLog.Log(MigrationLog.Source.Migration, $"{folderRowsCount} rows is migrated to FolderData");
                MigrationLog.Log(MigrationLog.Source.Migration, $"{documentsRowsCount} rows is migrated to DocumentData");
                MigrationLog.Log(MigrationLog.Source.Migration, $"{binaryDataCount} rows is migrated to BinaryObject");

                PerformanceCounters.Instance.LogWrittenFolders(folderRowsCount);
                PerformanceCounters.Instance.LogWrittenDocuments(documentsRowsCount);
                PerformanceCounters.Instance.LogWrittenHierarchies(hierarchiesNum);

                // The elapsed time covers only the inserts, since the stopwatch is stopped before
                // the counting and logging.
                context.Progress.LogHierarchiesWritten(hierarchiesNum, migrationTime.Elapsed);
            }
        }

        /// <summary>
        /// Streams rows through TypedDataReader into one table, with SqlBulkCopy opening its own
        /// connection from the connection string on each call. The timeout from settings is in
        /// seconds, and SqlBulkCopy treats 0 as no limit. The token lets WriteToServerAsync be
        /// cancelled mid-copy. Errors are logged with the table name and rethrown, so the caller
        /// sees the original exception.
        /// </summary>
        private static async Task PerformBulkInsert<T>(MigrationContext context, string tableName, IEnumerable<T> rows,
            CancellationToken token)
        {
            using (Logger.StartNewActivity($"DestinationWriter.PerformBulkInsert to '{tableName}'"))
            {
                try
                {
                    using (var reader = new TypedDataReader<T>(rows))
                    {
                        using (var bulkCopy = new SqlBulkCopy(context.ConnString, InsertOptions))
                        {
                            bulkCopy.BulkCopyTimeout = context.Settings.BulkInsertTimeOutSec;
                            bulkCopy.DestinationTableName = tableName;
                            await bulkCopy.WriteToServerAsync(reader, token);

                            bulkCopy.Close();
                        }
                    }
                }
                catch (Exception e)
                {
                    Logger.LogError("Bulk insert to '" + tableName + "' failed: " + e);
                    throw;
                }
            }
        }

        /// <summary>
        /// Lazily yields the selected rows of each hierarchy in chunk order; a hierarchy whose
        /// selector returns null adds no rows instead of throwing.
        /// </summary>
        private static IEnumerable<T> GetRows<T>(IEnumerable<HierarchyToInsert[]> chunks,
            Func<HierarchyToInsert, IEnumerable<T>> getRows)
        {
            foreach (var chunk in chunks)
            {
                foreach (var hierarchy in chunk)
                {
                    var rows = getRows(hierarchy);

                    if (rows != null)
                        foreach (var row in rows)
                            yield return row;
                }
            }
        }

        /// <summary>
        /// Adds the Count of each selected list, with null counted as 0: chunks [[3 rows, null], [2
        /// rows]] give 5.
        /// </summary>
        private static int GetSum<T>(IEnumerable<HierarchyToInsert[]> chunks,
            Func<HierarchyToInsert, IReadOnlyList<T>> getRows)
        {
            int folderRowsCount = 0;

            foreach (var chunk in chunks)
            foreach (var hierarchy in chunk)
            {
                var rows = getRows(hierarchy);

                if (rows != null)
                    folderRowsCount += rows.Count;
            }

            return folderRowsCount;
        }

        private static readonly Logger Logger = Logger.GetAssemblyLogger();

        /// <summary>
        /// KeepIdentity writes identity values from the rows instead of letting the server generate
        /// them. TableLock takes a bulk update lock on the table, KeepNulls stores nulls rather
        /// than column defaults, and UseInternalTransaction commits each batch in its own
        /// transaction.
        /// </summary>
        private static SqlBulkCopyOptions InsertOptions =
            SqlBulkCopyOptions.KeepIdentity | SqlBulkCopyOptions.TableLock | SqlBulkCopyOptions.KeepNulls |
            SqlBulkCopyOptions.UseInternalTransaction;
    }
}
