using System.Collections.Generic;

namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// A settings group of a configuration set: either named objects, each with its properties, or properties of
    /// the group itself.
    /// </summary>
    public class ConfigSetGroup
    {
        public string Name { get; set; }
        public string LocalizedName { get; set; }
        public List<ConfigSetObject> Objects { get; set; }
        public List<ConfigSetProperty> Properties { get; set; }
    }
}
