// Stand-in for Infragistics.Win.UltraWinGrid.TipStyle: whether a grid shows tool tips for cut-off texts; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum TipStyle
    {
        Default,
        Show,
        Hide
    }
}
