// Stand-in for Infragistics.Win.UltraWinToolbars.OptionSet: a group of state buttons of which one is checked; with
// AllowAllUp false, clicking the checked one keeps it checked.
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
