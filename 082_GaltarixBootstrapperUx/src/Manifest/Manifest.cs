/*
 * Root object that XmlSerializer fills from BootstrapperApplicationData.xml, with one property per
 * manifest element. Each Collection property is marked with XmlElement and has no wrapper element,
 * so repeated sibling elements of that name are gathered into it in document order.
 */
using System.Collections.ObjectModel;
using System.Xml.Serialization;

namespace Galtarix.Bootstrapper.Ux.Manifest
{
    /// <summary>
    /// The root name and namespace must match the file exactly; otherwise deserialization fails
    /// before any element is read.
    /// </summary>
    [XmlRoot("BootstrapperApplicationData", Namespace = "http://schemas.microsoft.com/wix/2010/BootstrapperApplicationData", IsNullable = false)]
    public class Manifest
    {
        [XmlElement("WixBundleProperties", typeof(ManifestBundle))]
        public ManifestBundle Bundle { get; set; }

        [XmlElement("WixExtbaInformation", typeof(ExtendedBaInformation))]
        public ExtendedBaInformation BundleInformation { get; set; }

        [XmlElement("WixPackageProperties", typeof(ManifestPackage))]
        public Collection<ManifestPackage> Packages { get; set; }

        [XmlElement("WixPayloadProperties", typeof(ManifestPayload))]
        public Collection<ManifestPayload> ManifestPayloads { get; set; }

        [XmlElement("WixStdbaOverridableVariable", typeof(OverridableVariable))]
        public Collection<OverridableVariable> ManifestVariables { get; set; }

        [XmlElement("WixMbaPrereqInformation", typeof(ManifestPrerequisite))]
        public Collection<ManifestPrerequisite> Prerequisites { get; set; }

        [XmlElement("UxPackageOption", typeof(PackageOption))]
        public Collection<PackageOption> PackageOptions { get; set; }

        /// <summary>
        /// InstallBlockedByVersion reads IsPatchBundle from this element to decide which version
        /// rules apply.
        /// </summary>
        [XmlElement("UxBundleInfo", typeof(UxBundleInfo))]
        public UxBundleInfo UxBundleInfo { get; set; }

        [XmlElement("UxMutex", typeof(UxMutex))]
        public UxMutex UxMutex { get; set; }

        [XmlElement("UxWarningConditions", typeof(WarningCondition))]
        public Collection<WarningCondition> WarningConditions { get; set; }

        [XmlElement("WixBalCondition", typeof(BalCondition))]
        public Collection<BalCondition> BalConditions { get; set; }

        [XmlElement("UxBundleDependencies", typeof(UxBundleDependency))]
        public Collection<UxBundleDependency> UxBundleDependencies { get; set; }
    }
}
