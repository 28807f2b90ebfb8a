// Stand-in for Infragistics.Win.UltraWinGrid.RowSizing: how rows are sized.

namespace Infragistics.Win.UltraWinGrid
{
    public enum RowSizing
    {
        Default, Fixed, Free, Sychronized, AutoFixed, AutoFree
    }
}
