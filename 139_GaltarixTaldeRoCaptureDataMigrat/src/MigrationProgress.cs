/*
 * Tracks read and written hierarchy counts, plus accumulated reading and writing time, for one
 * migration run, and turns them into MigrationProgressStatus reports for an optional IProgress
 * callback. The expected order is Initialize, StartMigration, SetTotalHierarchiesToMigrate, any
 * number of LogReadHierarchies and LogHierarchiesWritten calls, and finally
 * LogMigrationIsFinished. Each call goes through FireEvent, which reports percentages, estimated
 * remaining time and paces while migrating, and only a bare status otherwise.
 */
using System;
using System.Diagnostics;
using System.Threading;

using Galtarix.TaldeRo.CaptureDataMigration.Api;

using Galtarix.CEBPM.DataLayer.Implementation.DAL;
namespace Galtarix.TaldeRo.CaptureDataMigration
{
    using CEBPM.DataLayer.Common.Diagnostics;
    using Galtarix.TaldeRo.CaptureDataMigration.Properties;
    using System.Data.SqlClient;

    internal class MigrationProgress
    {
        private long _totalHierarchiesToMigrate;

        /// <summary>
        /// Hierarchies per one percent. It stays zero until SetTotalHierarchiesToMigrate runs and
        /// must be non-zero before any Migrating report, because both percentages divide by it.
        /// </summary>
        private double _percent;

        private long _foldersWritten;

        private TimeSpan _writingTime;

        private long _currentlyRead;

        private TimeSpan _readingTime;


        private readonly Stopwatch _migrationTime = new Stopwatch();

        private long _avgFolderSizeKb;

        private IProgress<MigrationProgressStatus> _progressCallback;

        private MigrationProgress() { }

        public static MigrationProgress Initialize(IProgress<MigrationProgressStatus> progressCallback)
        {
            return new MigrationProgress { _progressCallback = progressCallback };
        }

        public TimeSpan ReadingTime => _readingTime;

        public TimeSpan WritingTime => _writingTime;

        public int MigratedPercent => Convert.ToInt32(_foldersWritten / _percent);

        public int ReadPercent => Convert.ToInt32(_currentlyRead / _percent);

        public long AverageFolderSizeKb => _avgFolderSizeKb;

        public void StartMigration()
        {
            _migrationTime.Start();
            _writingTime = TimeSpan.Zero;
            _readingTime = TimeSpan.Zero;
            FireEvent(MigrationProgressStatus.OverallStatus.Preparing);
        }

        public void UpdateAverageFolderSize(long sizeKb)
        {
            _avgFolderSizeKb = sizeKb;
        }

        public void SetTotalHierarchiesToMigrate(long num)
        {
            // Example: 2000 hierarchies give 20 per percent, so 500 written reports 25 percent.
            _percent = num / 100.0;
            _totalHierarchiesToMigrate = num;
            FireEvent(MigrationProgressStatus.OverallStatus.Migrating);
        }

        public void LogHierarchiesWritten(long num, TimeSpan time)
        {
            _writingTime += time;
            // Counters are added with Interlocked, so concurrent callers do not lose increments.
            Interlocked.Add(ref _foldersWritten, num);
            FireEvent(MigrationProgressStatus.OverallStatus.Migrating);
        }

        public void LogReadHierarchies(long num, TimeSpan time)
        {
            _readingTime += time;
            Interlocked.Add(ref _currentlyRead, num);
            FireEvent(MigrationProgressStatus.OverallStatus.Migrating);
        }

        public void LogRebuildIndexes()
        {
            FireEvent(MigrationProgressStatus.OverallStatus.RebuildIndexes);
        }

        public void LogMigrationIsFinished()
        {
            // With the stopwatch running, FireEvent takes its non-Migrating branch and reports
            // Finished with 0 percent read and written. Otherwise Finished is reported with 100
            // and 100.
            if (_migrationTime.IsRunning)
            {
                FireEvent(MigrationProgressStatus.OverallStatus.Finished);
            }
            else
            {
                var progress = new MigrationProgressStatus(
                    MigrationProgressStatus.OverallStatus.Finished, 100, 100, TimeSpan.Zero);
                
                _progressCallback?.Report(progress);
            }
        }
        private void FireEvent(MigrationProgressStatus.OverallStatus status)
        {
            if (_progressCallback == null)
            {
                return;
            }

            // Every status other than Migrating carries no numbers: both percentages are 0 and the
            // remaining time is zero.
            if (status != MigrationProgressStatus.OverallStatus.Migrating)
            {
                _progressCallback?.Report(new MigrationProgressStatus(
                    status, 0, 0, TimeSpan.Zero));
                return;
            }

            var migratedPercent = Convert.ToInt32(_foldersWritten / _percent);
            var readPercent = Convert.ToInt32(_currentlyRead / _percent);

            if (_migrationTime.IsRunning)
            {
                // Any exception while building or reporting the status, including one thrown by
                // the callback, is swallowed and that update is dropped.
                try
                {
                    var millisecondsSpentInMigration = _migrationTime.ElapsedMilliseconds;
                    // Pace is the read count over total elapsed time. Example: 400 read in 8000 ms
                    // gives 0.05 folders/ms; with 2000 total, 1600 remain, so 32000 ms are
                    // estimated.
                    var cacheMigrationPace = (double) _currentlyRead / millisecondsSpentInMigration; // folders/ms
                    var reminderMilliseconds =
                        (_totalHierarchiesToMigrate - _currentlyRead) / cacheMigrationPace; // ms
                    // ReadingPace is read hierarchies per hour of wall-clock time, so 400 in 8 s
                    // is 180000 per hour. WritingPace is written hierarchies per hour of
                    // accumulated writing time.
                    var progress = new MigrationProgressStatus(status, readPercent, migratedPercent,
                        _currentlyRead > 0 ? TimeSpan.FromMilliseconds(reminderMilliseconds) : TimeSpan.Zero)
                    {
                        ReadingPace = _currentlyRead / (_migrationTime.ElapsedMilliseconds / 1000.0 / 60.0 / 60.0),
                        WritingPace = _foldersWritten / _writingTime.TotalHours
                    };

                    _progressCallback?.Report(progress);
                }
                // ReSharper disable once CatchAllClause
                catch (Exception)
                {
                    // Just skip reporting, no harm
                }
            }
            else
            {
                // Before StartMigration, the remaining time is reported as TimeSpan.MinValue.
                var progress = new MigrationProgressStatus(status, readPercent, migratedPercent, TimeSpan.MinValue);
                _progressCallback?.Report(progress);
            }
        }
    }
}
