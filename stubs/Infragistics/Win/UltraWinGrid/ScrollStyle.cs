// Stand-in for Infragistics.Win.UltraWinGrid.ScrollStyle: whether the grid scrolls while the thumb is dragged.

namespace Infragistics.Win.UltraWinGrid
{
    public enum ScrollStyle
    {
        Default,
        Immediate,
        Deferred
    }
}
