/*
 * Sets up a migration run and prepares the target database around the bulk load. Initialize
 * registers a serialization surrogate and fills the given settings from configuration.
 * PrepareDatabaseBefore disables the nonclustered indexes of the four target tables in one batch.
 * PrepareDatabaseAfter rebuilds every index on those tables, which enables them again, then runs
 * an embedded drop script unless original data is to be preserved. Indexes disabled by the first
 * call stay disabled until the second.
 */
using Galtarix.CEBPM.DataLayer.Common.Diagnostics;
using Galtarix.CEBPM.DataLayer.Implementation.Serialization;
using System;
using System.Data.SqlClient;
using System.Text;
using System.Threading.Tasks;

namespace Galtarix.TaldeRo.CaptureDataMigration.Migration
{
    internal class MigrationInitialization
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger<MigrationInitialization>();
        /// <summary>
        /// The same list drives disabling and rebuilding, so every table whose indexes are disabled
        /// is also rebuilt.
        /// </summary>
        private static readonly string[] TargetTableNames = { "BinaryObject", "FolderData", "DocumentData", "FolderHierarchy" };

        public static void Initialize(MigrationSettings settings)
        {
            using (Logger.StartNewActivity("MigrationInitialization.Initialize"))
            {
                SizeSurrogate.RegisterSurrogate();
                MigrationSettings.ReadSettingsFromConfiguration(settings);

                Logger.LogInfo("Configured settings:");
                Logger.LogInfo(settings.ToString());
            }
        }

        public static async Task PrepareDatabaseBefore(MigrationContext context)
        {
            using (Logger.StartNewActivity("MigrationInitialization.PrepareDatabaseBefore"))
            {
                var cmd = new StringBuilder();
                foreach (var tableName in TargetTableNames)
                {
                    // All tables' statements go into one batch sent in a single call.
                    GenerateDisableIndexesCommand(cmd, tableName);
                }

                await DbAccessHelper.RunSqlQueryAsync(
                    context.Settings.DbConnectionString, 
                    cmd.ToString(), 
                    context.CancelToken,
                    context.Settings.SqlCommandTimeout);

                Logger.LogInfo("Indexes are disabled.");
            }
        }

        public static async Task PrepareDatabaseAfter(MigrationContext context)
        {
            using (Logger.StartNewActivity("MigrationInitialization.PrepareDatabaseAfter"))
            {
                var cmd = new StringBuilder();
                foreach (var tableName in TargetTableNames)
                {
                    // REBUILD with ALL also enables the indexes that were disabled.
                    cmd.AppendLine("ALTER INDEX ALL ON ").Append(tableName).Append(" REBUILD;");
                }

                // Progress is reported before the rebuild, which runs under IndexRebuildTimeout
                // rather than SqlCommandTimeout.
                context.Progress.LogRebuildIndexes();

                await DbAccessHelper.RunSqlQueryAsync(
                    context.Settings.DbConnectionString, 
                    cmd.ToString(), 
                    context.CancelToken,
                    context.Settings.IndexRebuildTimeout);

                Logger.LogInfo("Indexes are rebuilt.");

                // Reached only when the rebuild succeeded; an exception there skips the drop.
                if (!context.Settings.PreserveOriginalData)
                {
                    Logger.LogInfo("Dropping original data...");
                    await DropOriginalData(context);
                    Logger.LogInfo("Dropping original dropped.");
                }
            }
        }

        public static async Task DropOriginalData(MigrationContext context)
        {
            using (Logger.StartNewActivity("MigrationInitialization.DropOriginalData"))
            {
                try
                {
                    var assembly = System.Reflection.Assembly.GetExecutingAssembly();
                    var resourceName = "Galtarix.TaldeRo.CaptureDataMigration.Repository.Drop.sql";

                    string resource;
                    // GetManifestResourceStream returns null when no resource has that name, and
                    // StreamReader then throws. Like any failure here, it is logged and rethrown.
                    using (var stream = assembly.GetManifestResourceStream(resourceName))
                    using (var reader = new System.IO.StreamReader(stream))
                    {
                        resource = reader.ReadToEnd();
                    }

                    await DbAccessHelper.RunSqlQueryAsync(
                        context.Settings.DbConnectionString,
                        resource,
                        context.CancelToken,
                        context.Settings.SqlCommandTimeout);
                }
                catch (Exception e)
                {
                    Logger.LogError("Failed to drop original data tables: ", e);
                    throw;
                }
            }
        }

        /// <summary>
        /// Appends T-SQL for one table. It declares a per-table variable and concatenates an ALTER
        /// INDEX … DISABLE statement for each nonclustered index found in sys.indexes, then runs
        /// the result with EXEC. Clustered indexes are left alone, since disabling one makes the
        /// table's data unreachable.
        /// </summary>
        private static void GenerateDisableIndexesCommand(StringBuilder sb, string tableName)
        {
            // Reference: https://docs.microsoft.com/en-us/sql/relational-databases/indexes/disable-indexes-and-constraints

            var varName = "@sql" + tableName;

            // The variable name carries the table name, e.g. @sqlFolderData, so the four DECLAREs
            // do not clash inside one batch.
            sb.AppendLine("DECLARE " + varName +" AS VARCHAR(MAX)='';")
                .Append("SELECT " + varName+ " = " + varName + " + 'ALTER INDEX ' + sys.indexes.name + ' ON  ' + sys.objects.name + ")
                .AppendLine("' DISABLE;' +CHAR(13)+CHAR(10)")
                .Append("FROM sys.indexes JOIN sys.objects ON sys.indexes.object_id = sys.objects.object_id ")
                .Append("WHERE sys.indexes.type_desc = 'NONCLUSTERED' AND sys.objects.name = '" + tableName + "'")
                .AppendLine("EXEC(" + varName + ");");
        }
    }
}
