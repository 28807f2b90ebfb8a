// Stand-in for Infragistics.Win.UltraWinGrid.RowSizing: how row heights are set; kept as set (rows keep one height).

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
