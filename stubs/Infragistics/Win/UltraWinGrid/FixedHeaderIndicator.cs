// Stand-in for Infragistics.Win.UltraWinGrid.FixedHeaderIndicator: how a header shows that its column can be fixed; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum FixedHeaderIndicator
    {
        Default,
        Button,
        None,
        InSwapDropDown
    }
}
