using System.Collections.Generic;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// The product on the installer media, as ProductInfo.xml describes it.
    /// </summary>
    public class ProductInfoEntity
    {
        public string ProductName { get; set; }

        public string Version { get; set; }

        /// <summary>
        /// HKLM key under which each install mode keeps its installed version.
        /// </summary>
        public string RegistryKey { get; set; }

        /// <summary>
        /// The installer package (.msi) of each install mode.
        /// </summary>
        public Dictionary<string, string> Packages { get; } = new Dictionary<string, string>();

        /// <summary>
        /// The hotfix (.msp) on the media; empty on a full install media.
        /// </summary>
        public string PatchFile { get; set; }
    }
}
