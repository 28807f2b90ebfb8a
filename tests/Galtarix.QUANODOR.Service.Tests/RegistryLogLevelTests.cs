using System;
using System.IO;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.QUANODOR.Service.Tests
{
    public class RegistryLogLevelTests
    {
        /// <summary>Started without /ll and /logfilepath, the server logs at the level and into the folder of its instance's registry key.</summary>
        [Fact]
        public void WithoutTheSwitches_TheLogTakesTheLevelAndFolderOfTheInstancesRegistryKey()
        {
            string instance = "Inst" + Guid.NewGuid().ToString("N");
            string folder = Path.Combine(Path.GetTempPath(), "quanodor-log-" + Guid.NewGuid().ToString("N"));
            string key = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\" + instance;
            using (RegistryKey settings = Registry.LocalMachine.CreateSubKey(key))
            {
                settings.SetValue("LogLevel", "DEBUG");
                settings.SetValue("LogfilePath", folder);
            }
            try
            {
                using (new ServerHost("/i=" + instance))
                {
                }
                string log = File.ReadAllText(Path.Combine(folder, "QUANODOR.log"));
                // Written at the start, at DEBUG only.
                Assert.Contains("InitPerfromanceCounter Start", log);
            }
            finally
            {
                Registry.LocalMachine.DeleteSubKeyTree(key);
                if (Directory.Exists(folder)) Directory.Delete(folder, true);
            }
        }
    }
}
