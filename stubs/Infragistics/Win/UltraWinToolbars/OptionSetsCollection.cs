// Stand-in for Infragistics.Win.UltraWinToolbars.OptionSetsCollection: the option sets of a toolbars manager.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinToolbars
{
    public class OptionSetsCollection
    {
        private readonly List<OptionSet> sets = new List<OptionSet>();

        public void Add(OptionSet optionSet) => sets.Add(optionSet);

        /// <summary>The set of the key, or null.</summary>
        public OptionSet this[string key] => sets.Find(s => s.Key == key);
    }
}
