using System;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Galtarix.TaldeRo.Install.Common;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// The IIS configuration of this machine (%windir%\System32\inetsrv\config\applicationHost.config).
    /// </summary>
    public class WebManager
    {
        private readonly ConfigurationEntity _configurationEntity;

        public WebManager(ConfigurationEntity configurationEntity)
        {
            _configurationEntity = configurationEntity;
        }

        /// <summary>
        /// Whether a site of IIS has an HTTPS binding; throws when IIS's configuration cannot be read.
        /// </summary>
        public bool HttpsConfigured()
        {
            string windows = Environment.GetEnvironmentVariable("windir");
            string applicationHost = Path.Combine(windows, "System32", "inetsrv", "config", "applicationHost.config");
            bool https = XDocument.Load(applicationHost).Descendants("binding")
                .Any(binding => string.Equals((string)binding.Attribute("protocol"), "https", StringComparison.OrdinalIgnoreCase));
            InstallCommon.Log("HTTPS binding in IIS: " + https + (_configurationEntity.SslEnabled ? " (SSL asked)" : ""));
            return https;
        }
    }
}
