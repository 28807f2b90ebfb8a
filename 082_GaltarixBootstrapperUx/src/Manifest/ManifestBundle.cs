/*
 * Holds the WixBundleProperties attributes as raw strings; flags such as Compressed and PerMachine
 * are not parsed here.
 */
using System;
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class ManifestBundle
    {
        [XmlAttribute("DisplayName")]
        public string DisplayName { get; set; }

        [XmlAttribute("LogPathVariable")]
        public string LogPathVariable { get; set; }

        [XmlAttribute("Compressed")]
        public string Compressed { get; set; }

        [XmlAttribute("Id")]
        public string Id { get; set; }

        [XmlAttribute("UpgradeCode")]
        public string UpgradeCode { get; set; }

        [XmlAttribute("PerMachine")]
        public string PerMachine { get; set; }

        /// <summary>
        /// Has no XmlAttribute mapping, so it is not read from a bundle attribute.
        /// InstallBlockedByVersion reads its Build and Revision, so it needs a four-part value.
        /// </summary>
        public Version Version { get; set; }
    }
}
