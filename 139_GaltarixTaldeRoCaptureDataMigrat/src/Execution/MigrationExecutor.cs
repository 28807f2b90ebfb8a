using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading.Tasks;
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.TaldeRo.CaptureDataMigration.Database;
using Galtarix.TaldeRo.CaptureDataMigration.DataWriter;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    /// <summary>
    /// Runs a migration: settings, identity seeds, the root folders to migrate, indexes off, reading
    /// threads that read chunks of hierarchies, one writing thread that bulk-writes them, the
    /// balancer when automatic balancing is on, then the indexes rebuilt.
    /// </summary>
    internal class MigrationExecutor
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger<MigrationExecutor>();
        private readonly MigrationContext _context;

        public MigrationExecutor(MigrationContext context)
        {
            _context = context;
        }

        /// <summary>
        /// Root folders are the source folders without a parent; the excluded ones (a GuidIds
        /// table-valued parameter) stay; MaximumFoldersToMigrate above 0 takes that many.
        /// </summary>
        internal static string RootFoldersSql(bool excluding, bool limited) =>
            "SELECT " + (limited ? "TOP (@max) " : string.Empty) + "[" + FolderTable.Columns.Id.Name + "] FROM [" + FolderTable.TableName + "] WITH (NOLOCK)"
            + " WHERE ([" + FolderTable.Columns.ParentId.Name + "] IS NULL OR [" + FolderTable.Columns.ParentId.Name + "] = @empty)"
            + (excluding ? " AND [" + FolderTable.Columns.Id.Name + "] NOT IN (SELECT ID FROM @excluded)" : string.Empty);

        /// <summary>
        /// Folders whose parent folder is not there: their hierarchy cannot be restored.
        /// </summary>
        internal static readonly string DefaultPreCheckSql =
            "SELECT f.[" + FolderTable.Columns.Id.Name + "] FROM [" + FolderTable.TableName + "] f WITH (NOLOCK)"
            + " WHERE f.[" + FolderTable.Columns.ParentId.Name + "] IS NOT NULL AND f.[" + FolderTable.Columns.ParentId.Name + "] <> '" + Guid.Empty + "'"
            + " AND NOT EXISTS (SELECT 1 FROM [" + FolderTable.TableName + "] p WITH (NOLOCK) WHERE p.[" + FolderTable.Columns.Id.Name + "] = f.[" + FolderTable.Columns.ParentId.Name + "])";

        public async Task RunMigration()
        {
            MigrationInitialization.Initialize(_context.Settings);
            _context.IdProvider = await IdentityProvider.Initialize(_context);
            List<Guid> roots = await ReadRootFolderIds();
            _context.Progress.SetTotalHierarchiesToMigrate(roots.Count);
            _context.Progress.StartMigration();
            await MigrationInitialization.PrepareDatabaseBefore(_context);

            var storage = new MigrationDataStorage();
            foreach (Guid root in roots)
                storage.PutFolderId(root, _context.CancelToken);
            storage.CompleteAddingFoldersToRead();
            await Migrate(_context, storage,
                (context, ids) => HierarchyReader.ReadHierarchies(context, context.IdProvider, ids),
                DestinationWriter.WriteHierarchies);

            await MigrationInitialization.PrepareDatabaseAfter(_context);
            PerformanceCounters.Instance.StopMigration();
            _context.Progress.LogMigrationIsFinished();
            Logger.LogInfo(PerformanceCounters.Instance.GetReport());
        }

        /// <summary>
        /// Reads and writes every root folder in the storage: MaxDegreeOfParallelism reading threads,
        /// one writing thread, and the balancer between them when automatic balancing is on. The
        /// error of a failing thread ends the run once the threads before it have finished.
        /// </summary>
        internal static async Task Migrate(MigrationContext context, MigrationDataStorage storage,
            Func<MigrationContext, IReadOnlyCollection<Guid>, HierarchyToInsert[]> read,
            Func<MigrationContext, IReadOnlyList<HierarchyToInsert[]>, Task> write)
        {
            ReadingThread[] readers = Enumerable.Range(0, Math.Max(1, context.Settings.MaxDegreeOfParallelism))
                .Select(i => new ReadingThread(context, storage, "Reader " + i, read)).ToArray();
            var writer = new WritingThread(context, storage, write);
            Task writing = writer.StartAsync();
            Task reading = Task.WhenAll(readers.Select(r => r.StartAsync()));
            LoadBalancerThread balancer = context.Settings.DoAutomaticBalancing ? new LoadBalancerThread(context, writer, readers) : null;
            Task balancing = balancer?.StartAsync() ?? Task.CompletedTask;
            try
            {
                await reading;
            }
            finally
            {
                storage.CompleteAddingFoldersToMigrate();
            }
            try
            {
                await writing;
            }
            finally
            {
                balancer?.Stop();
            }
            await balancing;
        }

        /// <summary>
        /// Runs the pre-check SQL (the default: folders whose parent is missing) and gives what it
        /// finds: the id in its first column, with the second column's text if it has one.
        /// </summary>
        public Task<Dictionary<string, string>> RunPreCheck(string preCheckSql)
        {
            return DbAccessHelper.RunSqlQueryReaderAsync(
                _context.ConnString,
                string.IsNullOrEmpty(preCheckSql) ? DefaultPreCheckSql : preCheckSql,
                _context.CancelToken,
                async reader =>
                {
                    var broken = new Dictionary<string, string>();
                    while (await reader.ReadAsync(_context.CancelToken))
                        broken[Convert.ToString(reader.GetValue(0))] = reader.FieldCount > 1 ? Convert.ToString(reader.GetValue(1)) : string.Empty;
                    return broken;
                },
                _context.Settings.SqlCommandTimeout);
        }

        private async Task<List<Guid>> ReadRootFolderIds()
        {
            var excluded = _context.ExcludedHierarchies?.ToList() ?? new List<string>();
            int maximum = _context.Settings.MaximumFoldersToMigrate;
            var roots = new List<Guid>();
            await DbAccessHelper.RunSqlQueryReaderAsync(
                _context.ConnString,
                RootFoldersSql(excluded.Count > 0, maximum > 0),
                _context.CancelToken,
                command =>
                {
                    command.Parameters.Add("@empty", SqlDbType.UniqueIdentifier).Value = Guid.Empty;
                    if (maximum > 0)
                        command.Parameters.Add("@max", SqlDbType.Int).Value = maximum;
                    if (excluded.Count > 0)
                        command.AddTableParameter("excluded", DbAccessHelper.GetIdsAsSqlArray(excluded));
                },
                async reader =>
                {
                    roots.Clear();
                    while (await reader.ReadAsync(_context.CancelToken))
                        roots.Add(reader.GetGuid(0));
                },
                _context.Settings.SqlCommandTimeout);
            Logger.LogInfo("{0} root folders to migrate.", roots.Count);
            return roots;
        }
    }
}
