using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.Api
{
    /// <summary>
    /// Class describes current migration progress and estimations.
    /// </summary>
    public class MigrationProgressStatus
    {
        /// <summary>
        /// Current status of the migration.
        /// </summary>
        public enum OverallStatus : int
        {
            /// <summary>
            /// Data is being read and prepared.
            /// </summary>
            Preparing = 0,
            /// <summary>
            /// Data is being written to the destination database.
            /// </summary>
            Migrating = 1,
            /// <summary>
            /// Rebuilding of indexes of the destination database.
            /// </summary>
            RebuildIndexes = 2,
            /// <summary>
            /// Migration is successfully finished.
            /// </summary>
            Finished = 3
        }

        /// <summary>
        /// Only the library creates instances. The two pace values default to 0 and are set
        /// afterwards through their internal setters.
        /// </summary>
        internal MigrationProgressStatus(OverallStatus status, int percentRead, int percentMigrated,
            TimeSpan timeLeftEstimation)
        {
            Status = status;
            PercentRead = percentRead;
            PercentMigrated = percentMigrated;
            TimeLeftEstimation = timeLeftEstimation;
        }

        /// <summary>
        /// Overall migration status.
        /// </summary>
        public OverallStatus Status { get; }

        /// <summary>
        /// A percentage of the data read and prepared, or -1 if unknown value.
        /// </summary>
        public int PercentRead { get; }

        /// <summary>
        /// A percentage of the data written to the destination database, or -1 if unknown value.
        /// </summary>
        public int PercentMigrated { get; }

        /// <summary>
        /// An estimated time until migration finishes.
        /// </summary>
        public TimeSpan TimeLeftEstimation { get; }

        /// <summary>
        /// An amount of data (in megabytes) read per second during the last interval of time, or 0 if unknown.
        /// </summary>
        public double ReadingPace { get; internal set; }

        /// <summary>
        /// An amount of data (in megabytes) written per second during the last interval of time, or 0 if unknown.
        /// </summary>
        public double WritingPace { get; internal set; }
    }
}
