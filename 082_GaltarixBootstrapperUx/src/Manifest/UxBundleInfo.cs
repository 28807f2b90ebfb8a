/*
 * Holds the product titles, the RTM bundle upgrade code and the incremental and patch flags from
 * the UxBundleInfo element, mostly as raw text.
 */
using System.Xml.Serialization;
using Galtarix.Bootstrapper.Ux.Converter;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    public class UxBundleInfo
    {
        [XmlAttribute("Title")]
        public string Title { get; set; }

        [XmlAttribute("ProductTitle")]
        public string ProductTitle { get; set; }

        [XmlAttribute("ShortProductTitle")]
        public string ShortProductTitle { get; set; }

        [XmlAttribute("RtmBundleUpgradeCode")]
        public string RtmBundleUpgradeCode { get; set; }

        [XmlAttribute("IncrementalServicePacks")]
        public string IncrementalServicePacks { get; set; }

        [XmlAttribute("IncrementalFixPacks")]
        public string IncrementalFixPacks { get; set; }

        [XmlAttribute("IsPatchBundle")]
        public string IsPatchBundleXmlValue { get; set; }

        /// <summary>
        /// Converts the raw text with BoolValueConverter. A null result counts as false, so the
        /// bundle is then treated as a main bundle and InstallBlockedByVersion skips its uninstall
        /// blocks.
        /// </summary>
        public bool IsPatchBundle
        {
            get
            {
                var isPatchBundle = BoolValueConverter.IsTrueValue(IsPatchBundleXmlValue);
                return isPatchBundle.GetValueOrDefault();
            }
        }
    }
}
