using System;
using System.IO;
using System.Threading;
using Galtarix.QUANODOR.Global;

namespace Galtarix.QUANODOR.Server
{
    /// <summary>
    /// Helper to clean up the directory.
    /// Tries for 60 s to delete the directory to realize automatic cleanup.
    /// After this time the code is giving up deleting the directory.
    /// </summary>
    class DeleteDirectoryThread
    {
        /// <summary>
        /// Prefix for error log entries; it is joined to the message with no separator.
        /// </summary>
        private static string m_ClassName = "DeleteDirectoryThread";
        private string m_DirectoryName;
        private ServerLogging m_Log;
        private DatabaseRepresentation m_DBRepresentation;

        internal DeleteDirectoryThread(string Filename, ServerLogging log, DatabaseRepresentation DBRepresentation)
        {
            m_DirectoryName = Filename;
            m_Log = log;
            m_DBRepresentation = DBRepresentation;
        }

        /// <summary>
        /// Tries to delete the directory.
        /// The thread checks for 60 seconds in a sleeping manner if the directory still exists.
        /// If the directory is deleted and cannot be found anymore the function returns.
        /// </summary>
        internal void DeleteThreadFunction()
        {
            // Milliseconds. With 1000 ms steps the loop makes up to 60 attempts before logging a
            // failure.
            int MaxWaitingTime = 60000; // wait one minute
            int WaitingSteps = 1000; // wait 1 second

            do
            {
                if (Directory.Exists(m_DirectoryName))
                {
                    try
                    {
                        // Recursive delete. Files still held open elsewhere can make this throw,
                        // so the next pass tries again.
                        Directory.Delete(m_DirectoryName, true);
                    }
                    catch (Exception)
                    {
                        // Sometimes the directory cannot be deleted
                        // this is not a problem and does not need to be stored in the log
                    }
                }

                // Checked again after the delete attempt so a directory removed by someone else
                // also ends the loop without an error.
                if (Directory.Exists(m_DirectoryName) == false)
                {
                    return;
                }

                // The budget counts only the sleeps, not the time spent deleting, so the real
                // duration can exceed one minute.
                MaxWaitingTime = MaxWaitingTime - WaitingSteps;
                Thread.Sleep(WaitingSteps);
            } while (MaxWaitingTime > 0);

            string description = string.Format(ServerMessages_lng.FailDeleteDirectory, m_DirectoryName);
            ServerLogging.LogError(m_ClassName + description, m_Log);
        }
    } // class DeleteDirectoryThread
} // namespace
