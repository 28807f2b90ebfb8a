/*
 * Runs file and folder deletes inside a retry loop controlled by HighAvailabilitySettings, and
 * offers background-thread variants that log failures instead of throwing. A synchronous delete
 * returns once the item is gone or was absent, or it rethrows the error when retrying is off or
 * the deadline has passed. StreamFile writes a stream to disk without retrying.
 */
using System;
using System.IO;
using System.Threading;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    /// <summary>
    /// Deletes and writes files and folders of the database store, retrying as the
    /// HighAvailabilitySettings allow while another thread or process still holds them.
    /// </summary>
    public static class FileOperation
    {
        /// <summary>
        /// Attempts are 100 ms apart, so a 2-second Timeout allows about 20 retries.
        /// </summary>
        private static readonly TimeSpan RetryInterval = new TimeSpan(0, 0, 0, 0, 100);

        public static void DeleteFile(string filePath, HighAvailabilitySettings settings)
        {
            Retry(() =>
            {
                // A missing file counts as done, so a retry after an earlier successful delete
                // does not fail.
                if (File.Exists(filePath))
                {
                    // Clearing the attributes to Normal first lets a read-only file be deleted.
                    File.SetAttributes(filePath, FileAttributes.Normal);
                    File.Delete(filePath);
                }
            }, settings);
        }

        public static void DeleteFolder(string folderPath, HighAvailabilitySettings settings)
        {
            Retry(() =>
            {
                if (Directory.Exists(folderPath))
                {
                    // Passing true deletes the folder together with all its contents.
                    Directory.Delete(folderPath, true);
                }
            }, settings);
        }

        public static void DeleteFileAsynch(string filePath, ServerLogging logger, HighAvailabilitySettings settings)
        {
            // This returns at once, and a failure reaches only the log, never the caller.
            RunInBackground(() => DeleteFile(filePath, settings), logger);
        }

        public static void DeleteFolderAsynch(string folderPath, ServerLogging logger, HighAvailabilitySettings settings)
        {
            RunInBackground(() => DeleteFolder(folderPath, settings), logger);
        }

        /// <summary>
        /// Writes the rest of the stream to a new file, replacing an existing one.
        /// </summary>
        public static void StreamFile(Stream inputStream, string filePath)
        {
            using (var fileStream = new FileStream(filePath, FileMode.Create, FileAccess.Write))
            {
                StreamOperations.CopyStream(inputStream, fileStream, false);
            }
        }

        private static void RunInBackground(Action operation, ServerLogging logger)
        {
            var thread = new Thread(() =>
            {
                try
                {
                    operation();
                }
                catch (Exception ex)
                {
                    ServerLogging.LogError(ex.Message, logger);
                }
            });
            // A background thread does not keep the process alive, so a delete still running at
            // exit can be cut off.
            thread.IsBackground = true;
            thread.Start();
        }

        private static void Retry(Action operation, HighAvailabilitySettings settings)
        {
            // The deadline is fixed once before the first attempt. With a zero Timeout or
            // RetryIfFailed false, the first failure propagates.
            DateTime giveUpAt = DateTime.Now + settings.Timeout;
            while (true)
            {
                try
                {
                    operation();
                    return;
                }
                catch (Exception ex) when ((ex is IOException || ex is UnauthorizedAccessException) && settings.RetryIfFailed && DateTime.Now < giveUpAt)
                {
                    // Only IOException and UnauthorizedAccessException are retried; any other
                    // exception propagates on the first failure.
                    Thread.Sleep(RetryInterval);
                }
            }
        }
    }
}
