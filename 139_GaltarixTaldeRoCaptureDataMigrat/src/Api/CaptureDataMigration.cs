using Galtarix.TaldeRo.CaptureDataMigration.DestinationDataModel;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.Execution;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Galtarix.TaldeRo.CaptureDataMigration.Properties;

namespace Galtarix.TaldeRo.CaptureDataMigration.Api
{
    /// <summary>
    /// The main Capture Data Migration class.
    /// </summary>
    public static class CaptureDataMigration
    {
        /// <summary>
        /// This method is obsolete, needed only for keeping binary compatibility with the 1.0.0 version.
        /// Run migration within an existing Transformation database between a source and a destination schema.
        /// The migration can be cancelled with a cancellation token.
        /// The method provides progress information with an implementation of the <see cref="IProgress{T}"/> interface.
        /// Before migration is ran, it is recommended to run a pre-check to see if source data is consistent.
        /// </summary>
        /// <param name="documentsDbConnectionString">
        /// <para>
        /// Connection string, with database name and user credentials.
        /// </para>
        /// <para>
        /// Two different schemas need to exist within a Transformation database: source schema, named <c>TransformationData_Temporary</c>, with the old DataModel, and destination schema, named <c>TransformationData</c>,
        /// with the new DataModel. They need to be in a root of a firebird/microsoft sql database.
        /// </para>
        /// </param>
        /// <param name="progress"> Progress reporter to check the status&#160;the of running migration.</param>
        /// <param name="cancellationToken">Cancellation token to cancel the migration.</param>
        /// <returns>Result of the migration.</returns>
        [Obsolete("This method is obsolete. Use another version of Run instead.")]
        public static Task<MigrationResult> Run(string documentsDbConnectionString, IProgress<MigrationProgressStatus> progress, CancellationToken cancellationToken)
            => Run(documentsDbConnectionString, progress, new List<string>(), cancellationToken);

        /// <summary>
        /// Run migration within an existing Transformation database between a source and a destination schema.
        /// The migration can be cancelled with a cancellation token.
        /// The method provides progress information with an implementation of the <see cref="IProgress{T}"/> interface.
        /// Before migration is ran, it is recommended to run a pre-check to see if source data is consistent.
        /// </summary>
        /// <param name="documentsDbConnectionString">
        /// Connection string, with database name and user credentials.
        /// Two different schemas need to exist within a Transformation database: source schema, named <c>TransformationData_Temporary</c>, with the old DataModel, and destination schema, named <c>TransformationData</c>,
        /// with the new DataModel. They need to be in a root of a firebird/microsoft sql database.
        /// </param>
        /// <param name="progress"> Progress reporter to check the status&#160;the of running migration.</param>
        /// <param name="excludedRootFolders">A set of root folder ids that should not be migrated.</param>
        /// <param name="cancellationToken">Cancellation token to cancel the migration.</param>
        /// <returns>Result of the migration.</returns>
        public static async Task<MigrationResult> Run(string documentsDbConnectionString, IProgress<MigrationProgressStatus> progress, IReadOnlyList<string> excludedRootFolders, CancellationToken cancellationToken)
        {
            // Cancellation is checked before validation, so a token that is already cancelled
            // throws even when the connection string is empty, and this throw is not turned into a
            // MigrationResult.
            cancellationToken.ThrowIfCancellationRequested();
            if (String.IsNullOrEmpty(documentsDbConnectionString))
            {
                // Both null and empty strings are reported as ArgumentNullException, and this
                // throw reaches the caller directly instead of appearing in the result.
                throw new ArgumentNullException(nameof(documentsDbConnectionString), Resources.ConnectionStringIsEmpty);
            }
            // Duplicate excluded ids are dropped here, and a null list stays null.
            MigrationContext migrationContext = MigrationContext.Create(progress, documentsDbConnectionString, cancellationToken, excludedRootFolders?.Distinct());
            MigrationResult result = new MigrationResult();

            // Once setup has passed, every failure is caught and returned as Succeeded = false
            // with Error set. BrokenRootFolders is then left null.
            try
            {
                var executor = new MigrationExecutor(migrationContext);
                await executor.RunMigration();
                result.Succeeded = true;
                // The same root can be recorded more than once during the run, so the list is
                // de-duplicated before it is returned.
                result.BrokenRootFolders = migrationContext.BrokenHierarchies.Distinct().ToList();
            }
            catch (Exception e)
            {
                result.Succeeded = false;
                result.Error = e;
            }

            return result;
        }

        /// <summary>
        /// Clears all tables in the destination schema.
        /// This method is not a part of the Capture Data Migration process, as it is not always needed.
        /// It should be ran in case of the Capture Data Migration process fail and the data in the destination schema should be cleared.
        /// </summary>
        /// <param name="connectionString">Connection string, with database name and user credentials.</param>
        /// <param name="cancellationToken">Cancellation token to cancel the execution.</param>
        /// <param name="sqlTimeout">Timeout for SQL query execution.</param>
        /// <returns>Task to be awaited.</returns>
        public static async Task DiscardMigrationData(string connectionString, CancellationToken cancellationToken, int sqlTimeout)
        {
            if (String.IsNullOrEmpty(connectionString))
            {
                throw new ArgumentNullException(nameof(connectionString), Resources.ConnectionStringIsEmpty);
            }
            // Four statements go in a single batch. If one fails partway through, the earlier
            // tables may already be empty.
            string cleanSql = "TRUNCATE TABLE BinaryObject \n\r" +
                              "TRUNCATE TABLE FolderData \n\r" +
                              "TRUNCATE TABLE DocumentData \n\r" +
                              "TRUNCATE TABLE FolderHierarchy \n\r";
            await DbAccessHelper.RunSqlQueryAsync(connectionString, cleanSql, cancellationToken, sqlTimeout);
        }

        /// <summary>
        /// Verify that data stored in the source schema is valid and has a hierarchy that is possible to be restored for every document and folder.
        /// If a result comes empty or only with a few issues, it means that migration can be ran on the remaining data.
        /// If a result is not empty and illustrates that a big amount of data is affected, it is recommended to stop and save the database for a further investigation/fix.
        /// </summary>
        /// <param name="connectionString">Connection string, with database name and user credentials.</param>
        /// <param name="cancellationToken">Cancellation token to cancel the check.</param>
        /// <param name="preCheckSql">Custom SQL to check broken folders.</param>
        /// <returns>Result of the check.</returns>
        public static async Task<PreCheckResult> RunMigrationPreCheck(string connectionString, string preCheckSql, CancellationToken cancellationToken)
        {
            // Unlike Run, all failures here, including cancellation and a missing connection
            // string, come back in the result and are never thrown.
            var result = new PreCheckResult();
            try
            {
                cancellationToken.ThrowIfCancellationRequested();

                if (String.IsNullOrEmpty(connectionString))
                {
                    throw new ArgumentNullException(nameof(connectionString), Resources.ConnectionStringIsEmpty);
                }
                // The pre-check gets no progress reporter and no exclusions, so it inspects every
                // root folder.
                var executor = new MigrationExecutor(MigrationContext.Create(null, connectionString, cancellationToken, null));
                result.BrokenHierarchies = await executor.RunPreCheck(preCheckSql);
                // The data counts as consistent only when no broken hierarchy at all is reported.
                result.IsDataConsistent = result.BrokenHierarchies.Count == 0;
            }
            catch (Exception e)
            {
                result.IsDataConsistent = false;
                result.Error = e;
            }

            return result;
        }
    }
}
