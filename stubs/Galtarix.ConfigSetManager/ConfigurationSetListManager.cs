// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
using System.Collections.Generic;
using System.Linq;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// The configuration sets of a product. The default set holds the product's own settings; other sets hold only
    /// the values they override.
    /// </summary>
    public class ConfigurationSetListManager
    {
        public const string DefaultConfigSetName = "Default";

        public ConfigurationSetListManager(IConfigSetProduct product, IEnumerable<ConfigSetFile> configurations)
        {
            Product = product;
            Configurations = configurations.ToList();
        }

        public IConfigSetProduct Product { get; private set; }

        public List<ConfigSetFile> Configurations { get; set; }
    }
}
