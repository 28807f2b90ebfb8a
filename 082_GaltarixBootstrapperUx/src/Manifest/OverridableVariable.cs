/*
 * Holds the name of one WixStdbaOverridableVariable entry in the manifest.
 */
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class OverridableVariable
    {
        [XmlAttribute("Name")]
        public string Name { get; set; }
    }
}
