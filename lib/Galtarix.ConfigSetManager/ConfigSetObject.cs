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
