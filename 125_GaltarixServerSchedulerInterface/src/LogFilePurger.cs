/*
 * Deletes old scheduler log text files on a separate thread, so the caller of PurgeLogs does not
 * wait for the file work. That thread stores the path and day count in thread-static fields and
 * then tries to take a machine-wide named mutex. Only if it gets the mutex within 50 ms does it
 * delete matching files older than the threshold; otherwise that purge is skipped.
 */
using System;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Threading;

namespace Galtarix.Server.Scheduler.Interface
{
    using System.IO;

    /// <summary>
    /// Class used to kick off a background thread to purge log files.
    /// </summary>
    public static class LogFilePurger
    {
        /// <summary>
        /// ThreadStatic gives each purge thread its own copy, so overlapping PurgeLogs calls do not
        /// overwrite each other's mutex, path or day count.
        /// </summary>
        [ThreadStatic]
        static Mutex _mutex;
        [ThreadStatic]
        static string _logPath;
        [ThreadStatic]
        static int _purgeDays;

        /// <summary>
        /// Kick off the purge log background thread.
        /// </summary>
        /// <param name="logPath">Path to the logs that need to be purged.</param>
        /// <param name="purgeDays">Setting indicating purge threshold.</param>
        public static void PurgeLogs(string logPath, int purgeDays)
        {
            // The values are assigned inside the lambda, because a thread-static field written by
            // the calling thread would not be visible on the new thread.
            Thread thread = new Thread(() =>
            {
                _logPath = logPath;
                _purgeDays = purgeDays;
                PurgeLogsExclusive();
            });
            thread.Start();
        }

        static void PurgeLogsExclusive()
        {
            // Granting full control to the everyone SID lets processes running under other
            // accounts open the same global mutex.
            MutexAccessRule r = new MutexAccessRule(
                new SecurityIdentifier(WellKnownSidType.WorldSid, null), 
                MutexRights.FullControl, 
                AccessControlType.Allow);
            MutexSecurity sec = new MutexSecurity();
            sec.AddAccessRule(r);
            bool createdNew;
            using (_mutex = new Mutex(false, "Global\\KTMLogPurge", out createdNew, sec))
            {
                bool mutexAcquired = false;
                try
                {
                    try
                    {
                        // Waits at most 50 ms; if another thread or process holds the mutex, this
                        // purge is skipped rather than queued.
                        mutexAcquired = _mutex.WaitOne(50, false);
                    }
                    catch (AbandonedMutexException)
                    {
                        // After an abandoned-mutex exception this thread still owns the mutex, so
                        // it counts as acquired and is released in the finally block.
                        mutexAcquired = true;
                    }

                    if (mutexAcquired)
                    {
                        DeleteLogFiles();
                    }
                }
                finally
                {
                    if (mutexAcquired)
                    {
                        _mutex.ReleaseMutex();
                    }
                }
            }
        }

        static void DeleteLogFiles()
        { 
            if(!Directory.Exists(_logPath))
            {
                return;
            }

            string filter = string.Format("{0}*.txt", "Scheduler");
            // Only files whose names start with Scheduler and end in .txt, directly in the folder,
            // are considered.
            string[] files = Directory.GetFiles(_logPath, filter, SearchOption.TopDirectoryOnly);
            
            DateTime now = DateTime.Now;
            // With purgeDays 7 the cutoff is seven days before now, and only files last written
            // before it are deleted; zero cuts off at now, and a negative value moves the cutoff
            // into the future.
            DateTime purgeDateTime = now.Subtract(TimeSpan.FromDays(_purgeDays));
            foreach (string file in files)
            {
                // Errors on a single file are swallowed, so the loop goes on with the next file.
                try 
                {
                    FileInfo fileInfo = new FileInfo(file);
                    // If it's older than the purge threshold, delete it
                    if(fileInfo.LastWriteTime < purgeDateTime)
                    {
                        File.Delete(file);
                    }
                }
                catch { }
            }

        }
    }
}
