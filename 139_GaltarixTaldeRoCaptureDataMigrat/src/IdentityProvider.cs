/*
 * Hands out new numeric ids for folders, documents and binary objects. It reads the current
 * identity values of the FolderData, DocumentData and BinaryObject tables once, then counts up
 * from them in memory. Initialize is the only way to obtain an instance: it queries the seeds,
 * logs them and fills the three counters. Each Generate method atomically increments its own
 * counter, so concurrent callers receive distinct values, and the first id issued is the seed plus
 * one.
 */
namespace Galtarix.TaldeRo.CaptureDataMigration
{
    using CEBPM.DataLayer.Common.Diagnostics;

    using Galtarix.TaldeRo.CaptureDataMigration.Migration;
    using Galtarix.TaldeRo.CaptureDataMigration.Properties;

    using System.Data.SqlClient;
    using System.Threading;
    using System.Threading.Tasks;
    using System;

    /// <summary>
    /// Provides ids (identities) for the structure of repository
    /// </summary>
    internal class IdentityProvider
    {
        private static readonly Logger Logger = Logger.GetAssemblyLogger<IdentityProvider>();

        private long _folderSeed;

        private long _documentSeed;

        private long _binarySeed;

        private IdentityProvider()
        {
        }

        /// <summary>
        /// Create new instance of IdentityProvider
        /// </summary>
        /// <param name="context">Context of migration</param>
        /// <returns>New IdentityProvider instance</returns>
        public static async Task<IdentityProvider> Initialize(MigrationContext context)
        {
            var (folderSeed, docSeed, binarySeed) =
                await RetrieveSeeds(context.Settings.DbConnectionString, context.CancelToken, context.Settings.SqlCommandTimeout);

            Logger.LogInfo("Current identity seeds:");
            Logger.LogInfo($"FolderData: {folderSeed}");
            Logger.LogInfo($"DocumentData: {docSeed}");
            Logger.LogInfo($"BinaryObject: {binarySeed}");
            
            return new IdentityProvider
            {
                _folderSeed = folderSeed,
                _documentSeed = docSeed,
                _binarySeed = binarySeed
            };
        }

        /// <summary>
        /// Generate id for the folder objects
        /// </summary>
        /// <returns>id</returns>
        public long GenerateFolderIdentity()
        {
            // Interlocked.Increment returns the value after incrementing: with a seed of 41, the
            // first call returns 42 and the next returns 43.
            return Interlocked.Increment(ref _folderSeed);
        }

        /// <summary>
        /// Generate id for the document objects
        /// </summary>
        /// <returns>id</returns>
        public long GenerateDocumentIdentity()
        {
            return Interlocked.Increment(ref _documentSeed);
        }

        /// <summary>
        /// Generate id for the binary data objects
        /// </summary>
        /// <returns>id</returns>
        public long GenerateBinaryDataIdentity()
        {
            return Interlocked.Increment(ref _binarySeed);
        }

        private static async Task<(long, long, long)> RetrieveSeeds(string connectionString, CancellationToken token, int sqlTimeout)
        {
            // IDENT_CURRENT returns the last identity value of a table as numeric(38,0), which the
            // reader exposes as decimal, or NULL when the value cannot be obtained.
            var sqlScript = "SELECT IDENT_CURRENT('FolderData'), IDENT_CURRENT('DocumentData'), IDENT_CURRENT('BinaryObject')";
            return await DbAccessHelper.RunSqlQueryReaderAsync(
                connectionString,
                sqlScript,
                token,
                async (reader) =>
                {
                    // An empty result set is treated as a failure and stops initialization with an
                    // exception.
                    if (!await reader.ReadAsync(token))
                    {
                        throw new ApplicationException(Resources.SeedsNotRetreived);
                    }

                    return (FromReader(reader, 0), FromReader(reader, 1), FromReader(reader, 2));
                },
                sqlTimeout);
        }


        /// <summary>
        /// Maps a NULL column to 0, so ids for that table start at 1. Otherwise it converts the
        /// decimal to long, and Convert throws OverflowException beyond the long range.
        /// </summary>
        internal static long FromReader(System.Data.IDataReader reader, int ord) => reader.IsDBNull(ord) ? 0L : Convert.ToInt64(reader.GetDecimal(ord));
    }
}
