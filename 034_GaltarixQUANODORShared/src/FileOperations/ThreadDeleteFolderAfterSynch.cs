/*
 * Thread body that deletes a folder, or only what is inside it, after the threads listed as using
 * it have ended. The argument must be a ThreadParameterDeleteFolder, and a missing folder ends the
 * thread quietly. Waiting works as it does for files: each thread is joined with a one-hour limit,
 * and a timeout is logged rather than treated as fatal. Errors after the argument check are
 * logged, not thrown.
 */
using System;
using System.IO;
using System.Threading;


namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public class ThreadDeleteFolderAfterSynch
    {
        public static void Func(object threadParameter)
        {
            var p = threadParameter as ThreadParameterDeleteFolder;
            if (p == null)
            {
                throw new ArgumentNullException("threadParameter");
            }

            if (string.IsNullOrEmpty(p.FolderPath) ||
                !Directory.Exists(p.FolderPath))
            {
                return;
            }

            try
            {
                if (p.ThreadsUsingTheFolder != null && p.ThreadsUsingTheFolder.Count > 0)
                {
                    ServerLogging.LogDebug("ThreadDeleteFolder() - Start to wait for the end from all the threads using the folder.", p.Logger);
                    TimeSpan timeOut = new TimeSpan(1, 0, 0);
                    bool isJoined = true;
                    foreach (Thread thread in p.ThreadsUsingTheFolder)
                    {
                        isJoined &= thread.Join(timeOut);
                    }
                    if (!isJoined)
                    {
                        string message = "ThreadDeleteFolder() - One of the blocking thread did not finished before the timeout from: " + timeOut.TotalMinutes + ". Try to bypass and perform deletetion.";
                        ServerLogging.LogDebug(message, p.Logger);
                    }
                }

                // The same deletion settings are used for every file and subfolder below.
                var highAvailabilitySettings = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 30));

                if (p.DeleteContentOnly)
                {
                    ServerLogging.LogDebug(string.Format("ThreadDeleteFolder() - The content from the folder '{0}' will now be deleted.", p.FolderPath), p.Logger);

                    var di = new DirectoryInfo(p.FolderPath);
            
                    // Content-only mode deletes the top-level files one by one, then each direct
                    // subfolder as a whole, and leaves the folder itself in place. The catch is
                    // outside both loops, so the first failure stops the rest.
                    foreach (FileInfo fileToDelete in di.GetFiles())
                    {
                        FileOperation.DeleteFile(fileToDelete.FullName, highAvailabilitySettings);
                    }

                    foreach (DirectoryInfo foldeToDelete in di.GetDirectories())
                    {
                        FileOperation.DeleteFolder(foldeToDelete.FullName, highAvailabilitySettings);
                    }
                }
                else
                {
                    ServerLogging.LogDebug(string.Format("ThreadDeleteFolder() - The the folder '{0}' will now be deleted.", p.FolderPath), p.Logger);
                    FileOperation.DeleteFolder(p.FolderPath, highAvailabilitySettings);
                }
            }
            catch(Exception ex)
            {
                ServerLogging.LogError(ex.Message, p.Logger);
            }
        }
    }
}
