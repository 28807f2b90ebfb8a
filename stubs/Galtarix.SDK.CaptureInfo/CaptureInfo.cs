// Stand-in for Galtarix.SDK.CaptureInfo.CaptureInfo of the capture host's SDK: the installation's site, paths and
// locale. The host is not installed here; the values come from the host's registry key (HKLM SOFTWARE\Galtarix Image
// Products\Ascent Capture\3.0, or its Wow6432Node twin), which an installation of the stand-in fills: ServerPath (where
// the stand-in keeps its batch classes, batches and Config folder), LocalPath, ExePath, and optionally SiteID, SiteName
// and LocaleName.
using System;
using System.Globalization;
using Microsoft.Win32;

namespace Galtarix.SDK.CaptureInfo
{
    public class CaptureInfo
    {
        public const string RegistryKey = @"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0";
        public const string RegistryKeyX64 = @"SOFTWARE\Wow6432Node\Galtarix Image Products\Ascent Capture\3.0";

        public CaptureInfo()
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(RegistryKey) ?? Registry.LocalMachine.OpenSubKey(RegistryKeyX64))
            {
                if (key == null)
                    throw new InvalidOperationException(@"The capture host is not installed (HKLM\" + RegistryKey + " is missing).");
                ServerPath = (string)key.GetValue("ServerPath", string.Empty);
                LocalPath = (string)key.GetValue("LocalPath", string.Empty);
                ExePath = (string)key.GetValue("ExePath", string.Empty);
                SiteID = Convert.ToString(key.GetValue("SiteID", "1"), CultureInfo.InvariantCulture);
                SiteName = (string)key.GetValue("SiteName", Environment.MachineName);
                LocaleName = (string)key.GetValue("LocaleName", CultureInfo.CurrentUICulture.Name);
            }
        }

        public string SiteID { get; }
        public string SiteName { get; }
        public string ExePath { get; }
        public string LocaleName { get; }
        public string LocalPath { get; }
        public string ServerPath { get; }
    }
}
