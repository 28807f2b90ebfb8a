// Stand-in for Infragistics.Win.UltraWinListView.AutoFitColumns: whether the columns of the details view fill the list.

namespace Infragistics.Win.UltraWinListView
{
    public enum AutoFitColumns
    {
        None,
        ResizeAllColumns
    }
}
