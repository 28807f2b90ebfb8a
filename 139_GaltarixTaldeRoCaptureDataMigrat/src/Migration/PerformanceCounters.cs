/*
 * Collects migration statistics in one process-wide instance and formats them into a text report.
 * Reader and writer code add times, row counts and usage figures from any thread, and concurrent
 * collections and Interlocked keep simultaneous updates from being lost. BeginMigration starts the
 * overall timer and StopMigration stops it. GetReport divides the counted root folders by the
 * summed read and write times and by that timer's elapsed time.
 */
using System;
using System.Collections.Concurrent;
using System.Diagnostics;
using System.Linq;
using System.Text;
using System.Threading;

namespace Galtarix.TaldeRo.CaptureDataMigration.Migration
{
    public class PerformanceCounters
    {
        /// <summary>
        /// Lazy with the default constructor creates the instance once, on first access to
        /// Instance, even when several threads ask at the same time.
        /// </summary>
        private static readonly Lazy<PerformanceCounters> _instance = new Lazy<PerformanceCounters>(() =>
        {
            var res = new PerformanceCounters();
            return res;
        });

        /// <summary>
        /// Holds one entry per reported duration. The report adds them up, so overlapping durations
        /// from parallel work are summed rather than merged.
        /// </summary>
        private readonly ConcurrentBag<TimeSpan> _hierarchiesReadTimeMs = new ConcurrentBag<TimeSpan>();

        private readonly ConcurrentBag<TimeSpan> _migrationTimeMs = new ConcurrentBag<TimeSpan>();

        private readonly ConcurrentDictionary<string, int> MigratedFolderTypes =
            new ConcurrentDictionary<string, int>();

        private long _fieldsNum;

        private long _fieldsBytes;

        private Stopwatch _migrationTimer = new Stopwatch();

        public static PerformanceCounters Instance => _instance.Value;

        private long _foldersRowsMigrated;
        private long _docRowsMigrated;
        private long _rootFoldersMigrated;

        public bool MigrationStarted { get; set; }

        /// <summary>
        /// Only the first call starts the timer, so repeated calls keep one continuous measurement.
        /// After StopMigration the timer is not restarted unless MigrationStarted is set back to
        /// false.
        /// </summary>
        public void BeginMigration()
        {
            if (!MigrationStarted)
            {
                _migrationTimer.Start();
                MigrationStarted = true;
            }
        }

        public void StopMigration()
        {
            _migrationTimer.Stop();
        }

        public void LogFieldsStatistics(long fieldsNum, long sizeBytes)
        {
            Interlocked.Add(ref _fieldsNum, fieldsNum);
            Interlocked.Add(ref _fieldsBytes, sizeBytes);
        }

        /// <summary>
        /// The count is updated atomically, so two threads counting the same name at once are both
        /// counted.
        /// </summary>
        public void LogFolderTypeUsage(string name)
        {
            // A name seen for the first time is stored as 1, and each later call adds one to its
            // value.
            MigratedFolderTypes.AddOrUpdate(name, 1, (key, usageCount) => usageCount + 1);
        }

        public void HierarchyReadTime(TimeSpan time)
        {
            _hierarchiesReadTimeMs.Add(time);
        }

        public void MigrationWriteTime(TimeSpan time)
        {
            _migrationTimeMs.Add(time);
        }

        public void LogWrittenFolders(long foldersNumber)
        {
            Interlocked.Add(ref _foldersRowsMigrated, foldersNumber);
        }

        public void LogWrittenDocuments(long docsNumbers)
        {
            Interlocked.Add(ref _docRowsMigrated, docsNumbers);
        }

        public string GetReport()
        {
            // With no write time recorded there is no report at all, even if read times or row
            // counts exist.
            if (!_migrationTimeMs.Any())
            {
                return string.Empty;
            }
            var builder = new StringBuilder();
            var totalReadTime = TimeSpan.FromMilliseconds(_hierarchiesReadTimeMs.Sum(ts => ts.TotalMilliseconds));
            var totalWriteTime = TimeSpan.FromMilliseconds(_migrationTimeMs.Sum(ts => ts.TotalMilliseconds));

            builder.AppendLine($"Number of migrated root folders: {_rootFoldersMigrated}");
            // Each rate is root folders per second, rounded to a whole number, and 0 when the time
            // is zero. For example, 120 folders over 60 s of write time give 2, printed as 7200
            // per hour.
            var readTime = Math.Round(totalReadTime.TotalSeconds == 0
                ? 0
                : (double) _rootFoldersMigrated / totalReadTime.TotalSeconds);
            var writeTime = Math.Round(totalWriteTime.TotalSeconds == 0
                ? 0
                : (double) _rootFoldersMigrated / totalWriteTime.TotalSeconds);
            var throughput = Math.Round(_migrationTimer.Elapsed.TotalSeconds == 0
                ? 0
                : (double) _rootFoldersMigrated / _migrationTimer.Elapsed.TotalSeconds);
            // Unlike the rates, this is seconds per folder and is not rounded: 300 s elapsed over
            // 150 folders gives 2.
            var absoluteTime = _rootFoldersMigrated != 0
                ? _migrationTimer.Elapsed.TotalSeconds / _rootFoldersMigrated
                : 0;
            builder.AppendLine($"Total migrated folder rows: {_foldersRowsMigrated}");
            builder.AppendLine($"Total migrated documents rows: {_docRowsMigrated}");
            builder.AppendLine($"Total reading time: {totalReadTime} ms");
            builder.AppendLine(
                $"Average read time per root folder (per thread): ~{readTime} secs or ~{readTime * 60 * 60} folders per hour");
            builder.AppendLine($"Total write time: {totalWriteTime} ms");
            builder.AppendLine(
                $"Average write time per root folder: ~{writeTime} secs or ~{writeTime * 60 * 60} folders per hour");
            builder.AppendLine($"Absolute migration time: {_migrationTimer.Elapsed.ToString()} ");
            builder.AppendLine($"Absolute time per root folder (sec): {absoluteTime}");
            builder.AppendLine($"Absolute throughput (folders per hr): {throughput * 60 * 60}");

            return builder.ToString();
        }

        public void LogWrittenHierarchies(int hierarchiesNum)
        {
            Interlocked.Add(ref _rootFoldersMigrated, hierarchiesNum);
        }
    }
}
