/*
 * Tests the server logger. It writes each message at or above its level to a file, keeps lists of
 * recent messages and recent error messages, and counts warnings and errors until the counters are
 * reset. A second constructor takes the log folder from the current instance's registry key and
 * the level from GlobalSettings. Each test logs into its own temporary folder, which Dispose
 * deletes.
 */
using System;
using System.IO;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class ServerLoggingTests : IDisposable
    {
        private readonly string _dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));

        public void Dispose()
        {
            if (Directory.Exists(_dir)) Directory.Delete(_dir, true);
        }

        [Fact]
        public void MessagesAtTheLevelWrittenToTheLogFileAndCounted()
        {
            string logFile = Path.Combine(_dir, "server.log");
            // The level is Info, so Debug messages are dropped.
            var log = new ServerLogging(logFile, LogLevel.Info, 1, 2, false, false, false, "QUANODOR");

            ServerLogging.LogInfo("database Vendors loaded", log);
            ServerLogging.LogDebug("below the level", log);
            ServerLogging.LogWarn("import slow", log);
            ServerLogging.LogError("import failed", log);
            // The exception is logged as an error under its message text.
            ServerLogging.LogExceptionAsErrorWithStackTraceAndInnerException(new Exception("disk full"), log);

            string written = File.ReadAllText(logFile);
            // The level name is padded to five characters, so 'INFO  - ' and 'ERROR - ' line up.
            Assert.Contains("INFO  - database Vendors loaded", written);
            Assert.Contains("ERROR - disk full", written);
            Assert.DoesNotContain("below the level", written);
            // Four messages pass the Info level: info, warning, error and exception.
            Assert.Equal(4, log.GetRecentLogMessages().Count);
            // The error list holds the warning, the error and the exception. The exception also
            // counts as an error, which gives an ErrorCounter of 2.
            Assert.Equal(3, log.GetRecentErrorLogMessages().Count);
            CounterReport counters = log.GetCounterReport();
            Assert.Equal(1, counters.WarningCounter);
            Assert.Equal(2, counters.ErrorCounter);

            log.ResetCounterReport();
            Assert.Equal(0, log.GetCounterReport().ErrorCounter);
        }

        // The server's logger takes its folder from the registry of its instance where the start names none,
        // and its level from the start.
        [Fact]
        public void ServerLogWrittenWhereTheInstanceRegistrySaysAtTheStartsLevel()
        {
            string instance = "test" + Guid.NewGuid().ToString("N");
            string key = QuanodorRegistryKeyReader.GetCurrentRootRegistryWithVersion() + instance;
            using (Microsoft.Win32.RegistryKey settings = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key))
            {
                settings.SetValue("LogfilePath", _dir);
            }
            // GlobalSettings is static, so the finally block below restores the default instance
            // and the Warn level for other tests.
            GlobalSettings.CurrentInstanceName = instance;
            GlobalSettings.LogLevel = LogLevel.Error;
            try
            {
                // Only a file name is given; the folder comes from the LogfilePath value written
                // above.
                var log = new ServerLogging("QUANODOR-Server.log", Global.eServerType.StandaloneServer, false);
                ServerLogging.LogWarn("not at the level", log);
                ServerLogging.LogError("index corrupt", log);
            }
            finally
            {
                GlobalSettings.CurrentInstanceName = GlobalSettings.DefaultInstanceName;
                GlobalSettings.LogLevel = LogLevel.Warn;
                // Without the false flag, DeleteSubKeyTree throws if the key is already gone.
                Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(key);
            }

            string written = File.ReadAllText(Path.Combine(_dir, "QUANODOR-Server.log"));
            Assert.Contains("index corrupt", written);
            Assert.DoesNotContain("not at the level", written);
        }

        [Fact]
        public void LoggerWithoutFileIsRefused()
        {
            // An empty path throws exactly ArgumentNullException.
            Assert.Throws<ArgumentNullException>(() => new ServerLogging("", LogLevel.Info, 1, 2, false, false, false, "QUANODOR"));
        }
    }
}
