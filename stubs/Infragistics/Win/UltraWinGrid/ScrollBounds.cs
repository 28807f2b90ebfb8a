// Stand-in for Infragistics.Win.UltraWinGrid.ScrollBounds: how far the grid scrolls.

namespace Infragistics.Win.UltraWinGrid
{
    public enum ScrollBounds
    {
        Default,
        ScrollToFill,
        ScrollToLastItem
    }
}
