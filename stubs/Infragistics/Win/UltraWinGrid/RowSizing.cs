// Stand-in for Infragistics.Win.UltraWinGrid.RowSizing: how rows of a grid may be sized; kept as set.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RowSizing
    {
        Default,
        Fixed,
        Free,
        Sychronized,
        AutoFixed,
        AutoFree
    }
}
