// Stand-in for Infragistics.Win.UltraWinGrid.ButtonDisplayStyle: when a cell shows its drop-down button (OnCellActivate: only while it is edited).

namespace Infragistics.Win.UltraWinGrid
{
    public enum ButtonDisplayStyle
    {
        Default,
        OnCellActivate,
        Always,
        OnMouseEnter,
        OnRowActivate
    }
}
