// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
using System.Collections.Generic;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// A named object of a settings group with its properties.
    /// </summary>
    public class ConfigSetObject
    {
        public string Name { get; set; }
        public string LocalizedName { get; set; }
        public List<ConfigSetProperty> Properties { get; set; }
    }
}
