// Stand-in for Infragistics.Win.UltraWinGrid.EmptyRowStyle: how the room below the last row is drawn.

namespace Infragistics.Win.UltraWinGrid
{
    public enum EmptyRowStyle
    {
        Default, AlignWithDataRows, PrefixWithEmptyCell, HideRowSelector, ExtendFirstCell, ExtendRowSelector, FillWithDataCell
    }
}
