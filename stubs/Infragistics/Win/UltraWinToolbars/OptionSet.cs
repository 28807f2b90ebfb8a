// Stand-in for Infragistics.Win.UltraWinToolbars.OptionSet: a group of state buttons (those whose OptionSetKey is its
// Key) of which one at most is checked.

namespace Infragistics.Win.UltraWinToolbars
{
    public class OptionSet
    {
        public OptionSet(string key)
        {
            Key = key;
        }

        public string Key { get; }

        public bool AllowAllUp { get; set; } = true;
    }
}
