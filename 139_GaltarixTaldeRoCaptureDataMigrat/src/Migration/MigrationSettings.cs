using System;
using System.Configuration;
using System.Data.Common;
using System.Linq;
using System.Text;

namespace Galtarix.TaldeRo.CaptureDataMigration.Migration
{
    /// <summary>
    /// Tuning values for the migration. Most of them are read from appSettings by
    /// ReadSettingsFromConfiguration.
    /// </summary>
    internal class MigrationSettings
    {
        public string DbConnectionString { get; set; }

        public bool DoAutomaticBalancing { get; set; }

        /// <summary>
        /// How many rows do we pull from the MigratedContentions table per at a time and pass to the chunker.
        /// </summary>
        public int RootFoldersToReadPerChunk { get; set; }
        
        /// <summary>
        /// How many hierarchies to insert at once.
        /// Should be as low as possible provided manual balancing and 40 if automatic balancing is enabled
        /// </summary>
        public int ChunkCountPerWrite { get; set; }

        /// <summary>
        /// How many writers to create
        /// Should be 1 if manual balancing 2 if automatic balancing is enabled
        /// </summary>
        public int MaxDegreeOfParallelism { get; set; }

        /// <summary>
        /// All readers should be finished in approximately the same time. So we read a little bit at first, measure the time taken and then ask the readers to read more.
        /// </summary>
        public int MinimalChunkSize { get; } = 50;


        /// <summary>
        /// For now no good way to calculate it is found
        /// </summary>
        public int MaximumChunkSize { get; set; } = 500;

        /// <summary>
        /// Upper bound the balancer uses when it changes the writer's chunk count.
        /// </summary>
        public int MaximumWriteChunksNum { get; } = 10;

        /// <summary>
        /// Used as a testing purpose to lower the number of folders to migrate for the first time
        /// </summary>
        public int MaximumFoldersToMigrate { get; set; }

        /// <summary>
        /// In .net, default is 5 min. In very big tables, this is likely to be too short for a 10000 row insert
        /// </summary>
        public int BulkInsertTimeOutSec { get; set; }

        /// <summary>
        /// Recreation indexes on a big table may.take a long time. Timeout should be greater than db schema creation time
        /// </summary>
        public int IndexRebuildTimeout { get; set; }

        /// <summary>
        /// Timeout in seconds for ordinary SQL commands, such as disabling indexes and dropping the
        /// old data.
        /// </summary>
        public int SqlCommandTimeout { get; set; } = 300;

        public bool PreserveOriginalData { get; set; }

        public override string ToString()
        {
            var sb = new StringBuilder();
            sb.AppendLine("DbConnectionString: " + MaskCredentials(this.DbConnectionString));
            sb.AppendLine($"DoAutomaticBalancing: {this.DoAutomaticBalancing}");
            sb.AppendLine($"RootFoldersToReadPerChunk: {this.RootFoldersToReadPerChunk}");
            sb.AppendLine($"ChunkCountPerWrite: {this.ChunkCountPerWrite}");
            sb.AppendLine($"MaxDegreeOfParallelism: {this.MaxDegreeOfParallelism}");
            sb.AppendLine($"BulkInsertTimeOutSec: {this.BulkInsertTimeOutSec}");
            sb.AppendLine($"IndexRebuildTimeout: {this.IndexRebuildTimeout}");
            sb.AppendLine($"SqlCommandTimeout: {this.SqlCommandTimeout}");
            sb.AppendLine($"PreserveOriginalData: {this.PreserveOriginalData}");
            return sb.ToString();
        }

        private static string MaskCredentials(string connectionString)
        {
            if (string.IsNullOrEmpty(connectionString))
            {
                return connectionString;
            }

            try
            {
                var builder = new DbConnectionStringBuilder { ConnectionString = connectionString };
                foreach (var key in new[] { "Password", "Pwd", "User ID", "UID", "User" })
                {
                    if (builder.ContainsKey(key))
                    {
                        builder[key] = "*****";
                    }
                }

                return builder.ToString();
            }
            catch (ArgumentException)
            {
                return "*****";
            }
        }

        /// <summary>
        /// Reads every option from appSettings. When automatic balancing is off, the chunk,
        /// parallelism and folder-limit options must be present, otherwise this throws. When
        /// balancing is on, missing values fall back to their defaults.
        /// </summary>
        public static void ReadSettingsFromConfiguration(MigrationSettings settings)
        {
            settings.DoAutomaticBalancing = ReadBool(
                name: "CaptureMigrationProcess.DoAutomaticBalancing", 
                defaultValue: true);

            // Manual balancing needs explicit values, because the balancer will not adjust them.
            var dontAutoBalance = !settings.DoAutomaticBalancing;

            settings.ChunkCountPerWrite = ReadInt(
                name: "CaptureMigrationProcess.ChunkCountPerWrite", 
                defaultValue: 3, 
                required: dontAutoBalance);

            settings.MaxDegreeOfParallelism = ReadInt(
                name: "CaptureMigrationProcess.MaxDegreeOfParallelism", 
                defaultValue: 2, 
                required: dontAutoBalance);

            settings.RootFoldersToReadPerChunk = ReadInt(
                name: "CaptureMigrationProcess.RootFoldersToReadPerChunk", 
                defaultValue: 300, 
                required: dontAutoBalance);

            // A default of -1 leaves the folder count unlimited.
            settings.MaximumFoldersToMigrate = ReadInt(
                name: "CaptureMigrationProcess.MaximumFoldersToMigrate", 
                defaultValue: -1, 
                required: dontAutoBalance);

            settings.BulkInsertTimeOutSec = ReadInt(
                name: "CaptureMigrationProcess.BulkInsertTimeOutSec", 
                defaultValue: 600);

            settings.IndexRebuildTimeout = ReadInt(
                name: "CaptureMigrationProcess.IndexRebuildTimeout",
                defaultValue: 600);

            settings.SqlCommandTimeout = ReadInt(
                name: "CaptureMigrationProcess.SqlCommandTimeout",
                defaultValue: 300);

            settings.PreserveOriginalData = ReadBool(
                name: "CaptureMigrationProcess.PreserveOriginalData",
                defaultValue: false);
        }

        /// <summary>
        /// Matches the signature of int.TryParse and bool.TryParse, so both can be passed to
        /// ReadOption as they are.
        /// </summary>
        private delegate bool ParserFunc<T>(string input, out T output);

        private static int ReadInt(string name, int defaultValue, bool required = false)
        {
            return ReadOption(
                name,
                int.TryParse,
                defaultValue,
                required);
        }

        private static bool ReadBool(string name, bool defaultValue, bool required = false)
        {
            return ReadOption(
                name,
                bool.TryParse,
                defaultValue,
                required);
        }

        /// <summary>
        /// A key that is present but fails to parse always throws, even when a default exists. Only
        /// a key that is absent falls back to the default, or throws when the option is required.
        /// </summary>
        private static T ReadOption<T>(string name, ParserFunc<T> parser, T defaultValue, bool required)
        {
            // Checks that the key exists, so that a key that is missing can be told apart from one
            // that is present but empty.
            var hasValue = ConfigurationManager.AppSettings.AllKeys
                .FirstOrDefault(key => key == name) != null;

            if (hasValue)
            {
                var strVal = ConfigurationManager.AppSettings[name];
                if (parser(strVal, out var val))
                {
                    return val;
                }

                throw new ConfigurationErrorsException(
                    string.Format(Properties.Resources.ConfigInvalidParamValue, name));
            }
            else
            {
                if (required)
                {
                    throw new ConfigurationErrorsException(
                        string.Format(Properties.Resources.ConfigParamRequired, name));
                }
                else
                {
                    return defaultValue;
                }
            }
        }
    }
}
