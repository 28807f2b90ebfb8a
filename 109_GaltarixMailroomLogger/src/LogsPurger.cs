/*
 * Deletes old log files from LogSettings.LogPath. InitPurger runs PurgeLogsExclusive on a new
 * thread, which tries a machine-wide named mutex so that only one process purges at a time. For
 * each ModuleNames member, top-level files matching *name*.txt and last written more than
 * PurgeDays ago are deleted, and a failure on one file does not stop the rest.
 */
namespace Galtarix.Mailroom.Logger
{
    using System;
    using System.IO;
    using System.Security.AccessControl;
    using System.Security.Principal;
    using System.Threading;
    using Galtarix.Mailroom.Logger.Helpers;
    using Galtarix.Mailroom.Logger.Interfaces;

    public class LogsPurger : ILogsPurger
    {
        private Mutex _mutex;
        private readonly IFileSystemHandler _fileHandler;

        public LogsPurger(IFileSystemHandler fileHandler)
        {
            _fileHandler = fileHandler;
        }
        public LogsPurger()
        {
            _fileHandler = new FileHandler();
        }

        public void InitPurger()
        {
            var thread = new Thread(PurgeLogsExclusive);
            thread.Start();
        }

        public void PurgeLogsExclusive()
        {
            bool mutexAlreadyExists;

            //mutexName is allowed to be access by all users
            const string mutexName = @"Global\KTMLogPurge";
            // Granting everyone full control lets processes under different accounts open the same
            // Global mutex.
            var everyone = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
            var mutexAccessRule = new MutexAccessRule(everyone, MutexRights.FullControl, AccessControlType.Allow);

            var mutexAcl = new MutexSecurity();
            mutexAcl.AddAccessRule(mutexAccessRule);

            using (_mutex = new Mutex(false, mutexName, out mutexAlreadyExists, mutexAcl))
            {
                bool hasLock = false;
                try
                {
                    try
                    {
                        // Waits only 50 ms; if another process holds the mutex, this run skips
                        // purging instead of blocking.
                        hasLock = _mutex.WaitOne(50, false);
                    }
                    catch (AbandonedMutexException)
                    {
                        // An abandoned mutex still passes ownership to this thread, so purging
                        // goes ahead.
                        hasLock = true;
                    }
                    if (hasLock)
                    {
                        DeleteLogsForAllModules(LogSettings.LogPath, LogSettings.PurgeDays);
                    }
                }
                finally
                {
                    // Released only when owned, since ReleaseMutex on a mutex this thread does not
                    // own throws.
                    if (hasLock) 
                        _mutex.ReleaseMutex();
                }
            }
        }

        public void DeleteLogsForAllModules(string logPath, int purgeDays)
        {
            // A missing log folder means nothing to purge and avoids the exception
            // Directory.GetFiles would raise.
            if (!_fileHandler.IsDirExists(logPath))
                return;

            foreach (var moduleName in Enum.GetValues(typeof(ModuleNames)))
            {
                DeleteLogsForModule(moduleName.ToString(), logPath, purgeDays);
            }
        }

        public void DeleteLogsForModule(string moduleName, string logPath, int purgeDays)
        {
            // E.g. "*Server*.txt" matches every .txt file whose name contains Server, application
            // or batch alike.
            string fileSearchPattern = $"*{moduleName}*.txt";
            var files = _fileHandler.GetFilesInDirectory(path: logPath, searchPattern: fileSearchPattern, searchOptions: SearchOption.TopDirectoryOnly);
            DateTime purgeTime = GetPurgeTimeFromDays(purgeDays);
            DeleteFiles(files, purgeTime);
        }

        public DateTime GetPurgeTimeFromDays(int days)
        {
            // E.g. 30 days gives now minus 30 days; 0 gives the current moment, so every file
            // written before now qualifies.
            var timeSpan = TimeSpan.FromDays(days);
            var purgeTime = DateTime.Now.Subtract(timeSpan);
            return purgeTime;
        }

        public void DeleteFiles(string[] files, DateTime purgeTime)
        {
            if (files == null)
            {
                return;
            }
            
            foreach (string file in files)
            {
                DeleteFile(file, purgeTime);
            }
        }

        private void DeleteFile(string fileName, DateTime purgeTime)
        {
            try
            {
                DateTime lastWriteTime = _fileHandler.GetLastWriteTime(fileName);
                // Only files strictly older are deleted; a file written exactly at the purge time
                // stays.
                if (lastWriteTime < purgeTime)
                {
                    _fileHandler.Delete(fileName);
                }
            }
            catch (Exception)
            {
                // for safely purging continue on exception.
            }
        }
    }
}
