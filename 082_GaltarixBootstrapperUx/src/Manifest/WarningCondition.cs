/*
 * Pairs a condition from the UxWarningConditions element with its warning message text.
 */
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class WarningCondition
    {
        [XmlAttribute("Condition")]
        public string Condition { get; set; }

        [XmlAttribute("WarningMessage")]
        public string WarningMessage { get; set; }
    }
}
