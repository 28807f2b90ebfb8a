/*
 * Loads ProductInfo.xml from the launcher's folder into a ProductInfoEntity, then
 * SetupProductInfoData publishes it as the run's shared AgilityCommon.ProductInfo and logs it.
 * ReadProductInfoXML comes first, and InstallManager and PatchManager read that shared value
 * afterwards.
 */
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Galtarix.TaldeRo.Install.Common;

namespace Galtarix.TaldeRo.Install
{
    /// <summary>
    /// Reads the product information that lies beside the launcher.
    /// </summary>
    public class ConfigurationManager
    {
        public const string ProductInfoFileName = "ProductInfo.xml";

        public ProductInfoEntity ReadProductInfoXML(string startupPath)
        {
            XElement root = XDocument.Load(Path.Combine(startupPath, ProductInfoFileName)).Root;
            // A missing element leaves its property null, because casting a null XElement to
            // string gives null.
            var entity = new ProductInfoEntity
            {
                ProductName = (string)root.Element("ProductName"),
                Version = (string)root.Element("Version"),
                RegistryKey = (string)root.Element("RegistryKey"),
                PatchFile = (string)root.Element("PatchFile")
            };
            foreach (XElement package in root.Elements("Package"))
            {
                // Each Package file is keyed by its Mode attribute; MsiexecArguments looks it up
                // by the install mode's name, e.g. "ClientOrServer".
                entity.Packages[(string)package.Attribute("Mode")] = package.Value;
            }
            return entity;
        }

        public void SetupProductInfoData(ProductInfoEntity productInfoEntity)
        {
            AgilityCommon.ProductInfo = productInfoEntity;
            InstallCommon.Log("Product " + productInfoEntity.ProductName + " " + productInfoEntity.Version
                + ", packages: " + string.Join(", ", productInfoEntity.Packages.Select(p => p.Key + "=" + p.Value)));
        }
    }
}
