/*
 * Describes one payload file from a WixPayloadProperties element. Package links it to a
 * ManifestPackage by id, and sizes and flags stay raw strings.
 */
using System.Diagnostics;
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    /// <summary>
    /// Only the payload Name is shown when inspecting it in the debugger.
    /// </summary>
    [DebuggerDisplay("{Name}")]
    public class ManifestPayload
    {
        [XmlAttribute("Payload")]
        public string Payload { get; set; }

        [XmlAttribute("Package")]
        public string Package { get; set; }

        [XmlAttribute("Name")]
        public string Name { get; set; }

        [XmlAttribute("DownloadUrl")]
        public string DownloadUrl { get; set; }

        [XmlAttribute("Size")]
        public string Size { get; set; }

        [XmlAttribute("LayoutOnly")]
        public string LayoutOnly { get; set; }

        [XmlAttribute("Container")]
        public string Container { get; set; }
    }
}
