/*
 * Holds one WixBalCondition entry from the bundle manifest: a condition expression and its
 * message.
 */
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class BalCondition
    {
        [XmlAttribute("Condition")]
        public string Condition { get; set; }

        [XmlAttribute("Message")]
        public string Message { get; set; }
    }
}
