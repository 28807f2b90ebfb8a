/*
 * Thread body that deletes a file once the threads listed as using it have ended. It takes an
 * object so it can be passed as a parameterized thread start, and the argument must be a
 * ThreadParameterDeleteFile. Each listed thread is joined with a one-hour limit, and the deletion
 * goes ahead even if some threads did not end. Errors after the argument check are logged through
 * the parameter's logger instead of thrown.
 */
using System;
using System.IO;
using System.Threading;


namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public class ThreadDeleteFileAfterSynch
    {
        public static void Func(object threadParameter)
        {
            var p = threadParameter as ThreadParameterDeleteFile;
            if (p == null)
            {
                throw new ArgumentNullException("threadParameter");
            }

            // A missing path or an already absent file ends the thread quietly.
            if (string.IsNullOrEmpty(p.FilePath) || !File.Exists(p.FilePath))
            {
                return;
            }

            try
            {
                if (p.ThreadsUsingTheFile != null && p.ThreadsUsingTheFile.Count > 0)
                {
                    ServerLogging.LogDebug("ThreadDeleteFile() - Start to wait for the end from all the threads using the file.", p.Logger);
                    TimeSpan timeOut = new TimeSpan(1, 0, 0);
                    bool isJoined = true;
                    foreach (Thread thread in p.ThreadsUsingTheFile)
                    {
                        // &= does not short-circuit, so every thread is still joined after one
                        // times out. The limit applies per thread, so three stalled threads can
                        // delay the deletion by three hours.
                        isJoined &= thread.Join(timeOut);
                    }
                    if (!isJoined)
                    {
                        string message = "ThreadDeleteFile() - One of the blocking thread did not finished before the timeout from: " + timeOut.TotalMinutes + ". Try to bypass and perform deletetion.";
                        ServerLogging.LogDebug(message, p.Logger);
                    }
                }

                ServerLogging.LogDebug("ThreadDeleteFile() - The file will now be deleted.", p.Logger);
                HighAvailabilitySettings highAvailabilitySettings = new HighAvailabilitySettings(true, new TimeSpan(0, 0, 30));
                FileOperation.DeleteFile(p.FilePath, highAvailabilitySettings);
            }
            catch (Exception ex)
            {
                ServerLogging.LogError(ex.Message, p.Logger);
            }
        }
    }
}
