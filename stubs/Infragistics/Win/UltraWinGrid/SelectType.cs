// Stand-in for Infragistics.Win.UltraWinGrid.SelectType: how many cells, columns or rows may be selected at once.

namespace Infragistics.Win.UltraWinGrid
{
    public enum SelectType
    {
        Default,
        None,
        Single,
        Extended
    }
}
