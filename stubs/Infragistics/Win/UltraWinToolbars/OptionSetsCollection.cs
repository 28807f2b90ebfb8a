// Stand-in for Infragistics.Win.UltraWinToolbars.OptionSetsCollection: the option sets of a toolbars manager.
using System.Collections.Generic;

namespace Infragistics.Win.UltraWinToolbars
{
    public class OptionSetsCollection
    {
        private readonly List<OptionSet> optionSets = new List<OptionSet>();

        public int Count
        {
            get { return optionSets.Count; }
        }

        public void Add(OptionSet optionSet)
        {
            optionSets.Add(optionSet);
        }
    }
}
