// Stand-in for Infragistics.Win.UltraWinToolbars.OptionSet: a named group of state buttons of which one is
// checked; kept as set.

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
