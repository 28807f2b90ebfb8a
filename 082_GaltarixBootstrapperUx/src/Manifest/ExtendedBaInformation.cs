/*
 * Reads the license file name from the WixExtbaInformation manifest element.
 */
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class ExtendedBaInformation
    {
        [XmlAttribute("LicenseFile")]
        public string LicenseFile { get; set; }
    }
}
