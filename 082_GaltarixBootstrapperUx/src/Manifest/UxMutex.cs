/*
 * Carries the mutex name given by the UxMutex manifest element.
 */
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class UxMutex
    {
        [XmlAttribute("Name")]
        public string Name { get; set; }
    }
}
