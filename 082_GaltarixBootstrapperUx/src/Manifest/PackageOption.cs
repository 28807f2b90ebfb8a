/*
 * Describes a user-selectable group of packages and the Burn variable that records the choice,
 * parsing the raw XML strings on demand.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class PackageOption
    {
        [XmlAttribute("PackageIds")]
        public string PackageIdsXmlValue { get; set; }

        /// <summary>
        /// Splits once on ';' and drops empty entries, so "A;;B;" becomes A and B. The list is
        /// cached, so later changes to PackageIdsXmlValue are not seen.
        /// </summary>
        [XmlIgnore]
        public List<string> PackageIds
        {
            get
            {
                if (_packages == null)
                {
                    _packages = new List<string>();
                    _packages.AddRange(PackageIdsXmlValue.Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries));
                }

                return _packages;
            }
        }

        [XmlAttribute("BurnVariableName")]
        public string BurnVariableName { get; set; }

        [XmlAttribute("DisplayName")]
        public string DisplayName { get; set; }

        [XmlAttribute("Description")]
        public string Description { get; set; }

        [XmlAttribute("InstallDefault")]
        public string InstallDefaultXmlValue { get; set; }

        /// <summary>
        /// True only for "true" in any case; a missing attribute makes this throw.
        /// </summary>
        [XmlIgnore]
        public bool InstallDefault
        {
            get
            {
                return InstallDefaultXmlValue.Equals("true", StringComparison.InvariantCultureIgnoreCase);
            }
        }

        /// <summary>
        /// Not mapped to an XML attribute; it stays null until code sets it.
        /// </summary>
        public bool? InstallationRequestedByCommandLine { get; set; }

        private List<string> _packages;
    }
}
