using System;
using System.IO;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.QUANODOR.Service.Tests
{
    public class ServiceLogLevelTests
    {
        /// <summary>
        /// Started as the service's OnStart starts it, with the settings of its config file, which names no LogLevel, the
        /// server logs at the level of its instance's registry key.
        /// </summary>
        [Fact]
        public void AsAServiceWithoutALogLevel_TheLogTakesTheLevelOfTheInstancesRegistryKey()
        {
            string instance = "Inst" + Guid.NewGuid().ToString("N");
            string folder = Path.Combine(Path.GetTempPath(), "quanodor-service-" + Guid.NewGuid().ToString("N"));
            string key = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\" + instance;
            Directory.CreateDirectory(folder);
            using (RegistryKey settings = Registry.LocalMachine.CreateSubKey(key))
            {
                settings.SetValue("LogLevel", "DEBUG");
                settings.SetValue("LogfilePath", folder);
                settings.Flush();
            }
            try
            {
                using (var port = new ReservedPort())
                {
                    // The service's config file, in a domain of its own beside the service (not unloaded: Mono aborts when
                    // the thread pool runs on after a domain whose server ran is unloaded).
                    string config = Path.Combine(folder, "Galtarix.QUANODOR.Service.exe.config");
                    File.WriteAllText(config, "<configuration><appSettings>" +
                        "<add key=\"InstanceName\" value=\"" + instance + "\"/><add key=\"Port\" value=\"" + port.Port + "\"/>" +
                        "<add key=\"DataRootDirectory\" value=\"" + Path.Combine(folder, "Data") + "\"/></appSettings></configuration>");
                    AppDomain domain = AppDomain.CreateDomain("055", null, new AppDomainSetup { ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, ConfigurationFile = config });
                    var service = (QuanodorService)domain.CreateInstanceAndUnwrap("Galtarix.QUANODOR.Service", typeof(QuanodorService).FullName);
                    Assert.True(service.CreateServiceHost(null));
                    service.Stop();
                    service.Dispose();
                }
                // Written at the start, at DEBUG only.
                Assert.Contains("InitPerfromanceCounter Start", File.ReadAllText(Path.Combine(folder, "QUANODOR.log")));
            }
            finally
            {
                Registry.LocalMachine.DeleteSubKeyTree(key);
                Directory.Delete(folder, true);
            }
        }
    }
}
