// Stand-in for the maker's configuration-set library Galtarix.ConfigSetManager (not in this tree), which 092 and 108
// import: the list of sets with their groups, objects and property values, and the running view of a set.
namespace Galtarix.ConfigSetManager
{
    /// <summary>
    /// The help topics that the configuration set screens open through the product.
    /// </summary>
    public enum HelpTopicIds
    {
        EditConfigurationSetList
    }
}
