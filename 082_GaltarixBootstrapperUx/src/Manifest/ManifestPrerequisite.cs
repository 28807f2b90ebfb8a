/*
 * Pairs a prerequisite package id with its license URL, read from a WixMbaPrereqInformation
 * element.
 */
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class ManifestPrerequisite
    {
        [XmlAttribute("PackageId")]
        public string PackageId { get; set; }

        [XmlAttribute("LicenseUrl")]
        public string LicenseUrl { get; set; }
    }
}
