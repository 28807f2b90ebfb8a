/*
 * Deletes a directory tree, retrying for about a minute, and logs an error only if the directory
 * still exists at the end. The constructor stores the path, logger and database representation,
 * and DeleteThreadFunction takes no arguments and returns nothing, so it can serve as a thread
 * entry point.
 */
using System;
using System.Threading;
using System.IO;
using Galtarix.QUANODOR.Shared;

namespace Galtarix.QUANODOR.Server
{
    class DeleteDirectoryThread
    {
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

        internal void DeleteThreadFunction()
        {
            // With 60000 and 1000, the loop makes up to 60 attempts one second apart, ending once
            // timeout reaches zero.
            int timeout = 60000;
            int waittime = 1000;
            do
            {
                if (Directory.Exists(m_DirectoryName))
                {
                    try
                    {
                        Directory.Delete(m_DirectoryName, true);
                    }
                    catch (Exception)
                    {
                        //ignore error becasuse we don't want to create a message
                    }
                }
                // Checked outside the try so that a directory already gone, or removed despite an
                // exception, returns without logging.
                if (!Directory.Exists(m_DirectoryName))
                {
                    return;
                }
                timeout = timeout - waittime;
                Thread.Sleep(waittime);
            }
            while (timeout > 0);
            string Info = String.Format(ServerMessages_lng.FailDeleteDirectory, m_DirectoryName);
            ServerLogging.LogError(m_ClassName + Info, m_Log);
        }
    }
}
