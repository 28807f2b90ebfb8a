/*
 * Describes one chained package from a WixPackageProperties element and keeps every attribute as
 * its raw string, sizes and flags included. Only IsPermanentPackage interprets a value.
 */
using System;
using System.Diagnostics;
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    /// <summary>
    /// The debugger shows the display name and package type instead of the type name.
    /// </summary>
    [DebuggerDisplay("{DisplayName}, Type={PackageType}")]
    public class ManifestPackage
    {
        [XmlAttribute("Package")]
        public string Package { get; set; }

        [XmlAttribute("Vital")]
        public string Vital { get; set; }

        [XmlAttribute("DisplayName")]
        public string DisplayName { get; set; }

        [XmlAttribute("Description")]
        public string Description { get; set; }

        [XmlAttribute("DownloadSize")]
        public string DownloadSize { get; set; }

        [XmlAttribute("PackageSize")]
        public string PackageSize { get; set; }

        [XmlAttribute("InstalledSize")]
        public string InstalledSize { get; set; }

        [XmlAttribute("PackageType")]
        public string PackageType { get; set; }

        [XmlAttribute("Permanent")]
        public string Permanent { get; set; }

        [XmlAttribute("LogPathVariable")]
        public string LogPathVariable { get; set; }

        [XmlAttribute("RollbackLogPathVariable")]
        public string RollbackLogPathVariable { get; set; }

        [XmlAttribute("Compressed")]
        public string Compressed { get; set; }

        [XmlAttribute("DisplayInternalUI")]
        public string DisplayInternalUI { get; set; }

        [XmlAttribute("ProductCode")]
        public string ProductCode { get; set; }

        [XmlAttribute("UpgradeCode")]
        public string UpgradeCode { get; set; }

        /// <summary>
        /// Stored as text with no Version parsing, so whatever format the manifest holds is kept.
        /// </summary>
        [XmlAttribute("Version")]
        public string Version { get; set; }

        [XmlAttribute("Cache")]
        public string Cache { get; set; }

        /// <summary>
        /// True only for "yes" in any letter case; "true", "1" and "no" all give false. If the
        /// attribute is missing, Permanent stays null and the Equals call throws.
        /// </summary>
        public bool IsPermanentPackage()
        {
            return Permanent.Equals("yes", StringComparison.InvariantCultureIgnoreCase);
        }
    }
}
