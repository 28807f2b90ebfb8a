/*
 * Appends timestamped lines to a log file in the temporary folder, shared by every class of the
 * run.
 */
using System;
using System.IO;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// The install log, a text file in the user's temporary folder.
    /// </summary>
    public static class InstallCommon
    {
        private static readonly object LogLock = new object();

        public static string LogFile { get; private set; }

        public static void SetupLoggerFile(string fileName)
        {
            LogFile = Path.Combine(Path.GetTempPath(), fileName);
            Log("Install log started");
        }

        public static void SetupLoggerConfigFile(string fileName)
        {
            SetupLoggerFile(fileName);
        }

        public static void Log(string message)
        {
            // Until SetupLoggerFile names the file, messages are dropped.
            if (LogFile == null)
            {
                return;
            }
            // The lock keeps appends from several threads apart in the file.
            lock (LogLock)
            {
                File.AppendAllText(LogFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + message + Environment.NewLine);
            }
        }
    }
}
