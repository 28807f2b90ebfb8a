/*
 * Tests reading per-instance server settings and writing the user's recent-servers list. Each test
 * class instance works under its own randomly named instance key below the versioned root under
 * HKEY_LOCAL_MACHINE, and Dispose deletes that tree again. The tests therefore need write access
 * to that hive.
 */
using System;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.QUANODOR.Shared.Tests
{
    public class RegistryTests : IDisposable
    {
        /// <summary>
        /// The random suffix keeps concurrent runs and any leftover keys from meeting.
        /// </summary>
        private readonly string _instance = "test" + Guid.NewGuid().ToString("N");

        /// <summary>
        /// The root and the instance name are joined with no separator added here.
        /// </summary>
        private string InstanceKey => QuanodorRegistryKeyReader.GetCurrentRootRegistryWithVersion() + _instance;

        /// <summary>
        /// With false, DeleteSubKeyTree does not throw when a test never created the key.
        /// </summary>
        public void Dispose() => Registry.LocalMachine.DeleteSubKeyTree(InstanceKey, false);

        [Fact]
        public void InstanceSettingsReadFromTheRegistry()
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstanceKey))
            {
                key.SetValue("CommunicationPort", 22100, RegistryValueKind.DWord);
                key.SetValue("LogLevel", "debug");
                key.SetValue("LogMutexInfo", "yes");
            }

            // The port is stored as a DWord, 'debug' is read as LogLevel.Debug and 'yes' as true.
            Assert.Equal(22100, QuanodorRegistryKeyReader.Port(_instance));
            Assert.Equal(LogLevel.Debug, QuanodorRegistryKeyReader.LogLevel(_instance));
            Assert.True(QuanodorRegistryKeyReader.LogMutexInfo(_instance));
            // RegistryKeyPorts lists every instance with its port, including this test's one.
            Assert.Contains(new System.Collections.Generic.KeyValuePair<string, int>(_instance, 22100), QuanodorRegistryKeyReader.RegistryKeyPorts());
        }

        [Fact]
        public void MissingOrUnreadableRegistryValuesAreRefused()
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(InstanceKey))
            {
                key.SetValue("LogLevel", "loud");
                key.SetValue("RollingLogfileCount", "ten");
            }

            // No port value is stored, and neither 'loud' nor 'ten' parses, so each read throws
            // exactly Exception.
            Assert.Throws<Exception>(() => QuanodorRegistryKeyReader.Port(_instance));
            Assert.Throws<Exception>(() => QuanodorRegistryKeyReader.LogLevel(_instance));
            Assert.Throws<Exception>(() => QuanodorRegistryKeyReader.RollingFileCount(_instance));
        }

        [Fact]
        public void RecentServersWrittenForTheUserAndReadBack()
        {
            string previous = null;
            // The user's current list is kept so that it can be restored below; a failing read
            // leaves previous null, and an empty list is then written back.
            try { previous = QuanodorRegistryKeyHandler.RecentServers(); } catch (Exception) { }

            QuanodorRegistryKeyHandler.SetRecentServers("srv1:22000:Default;srv2:22000:Main");
            Assert.Equal("srv1:22000:Default;srv2:22000:Main", QuanodorRegistryKeyHandler.RecentServers());

            QuanodorRegistryKeyHandler.SetRecentServers(previous ?? "");
        }
    }
}
