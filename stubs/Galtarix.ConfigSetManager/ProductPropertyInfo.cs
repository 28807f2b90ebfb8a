// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// A property that the product offers in a settings group: its key, display name, whether it is hidden, and the
    /// property whose override it follows.
    /// </summary>
    public class ProductPropertyInfo
    {
        public string Key { get; set; }
        public string Name { get; set; }
        public bool Hidden { get; set; }
        public string DependentProperty { get; set; }
    }
}
