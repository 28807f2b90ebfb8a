// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// Names one setting of the product: its group, the named object within the group (null for the group's own
    /// properties), the property and the index of its copy.
    /// </summary>
    public class ConfigSetSetting
    {
        public string GroupName { get; set; }
        public string ObjectName { get; set; }
        public string LocalizedName { get; set; }
        public string PropertyName { get; set; }
        public int Index { get; set; }
    }
}
