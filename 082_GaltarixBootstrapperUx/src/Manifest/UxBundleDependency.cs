/*
 * Names a bundle this bundle depends on. Required is true only for the text "true" in any case,
 * and a missing attribute makes it throw.
 */
using System;
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class UxBundleDependency
    {
        [XmlAttribute("BundleId")]
        public string BundleId { get; set; }

        [XmlAttribute("Required")]
        public string RequiredXmlValue { get; set; }

        [XmlIgnore]
        public bool Required
        {
            get
            {
                return RequiredXmlValue.Equals("true", StringComparison.InvariantCultureIgnoreCase);
            }
        }
    }
}
